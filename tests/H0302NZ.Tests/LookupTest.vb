''' <summary>
''' 検索：マスター一覧（Home）、担当者変更（Shift+F1）、カレンダー、商品検索、品番（End）、カタログ番号、コンボ。
''' </summary>
Public Class LookupTest

    ''' <summary>
    ''' Show is followed by DoEvents so the form's load work is done before any key is sent.
    ''' </summary>
    Private Shared Function fncOpen() As frmH0302MT
        Dim frm As New frmH0302MT()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>名称マスター（999）のオプションを変える</summary>
    Friend Shared Sub subOption(ByVal lngSub As Long, ByVal intValue As Integer)
        Dim frm As frmH0302MT = fncOpen()
        ' Writes VALUE1 of the SNAME row with MAIN 999 and SUB lngSub; callers set 1 and put 0
        ' back in a Finally.
        NewSlipTest.fncScalar("UPDATE SNAME SET VALUE1 = " & intValue & " WHERE KAISYA = 1 AND MAIN = 999 AND SUB = " & lngSub)
        frm.Close()
    End Sub

    <Fact>
    Public Sub 店舗はHomeの一覧で選べる()
        Dim frm As frmH0302MT = fncOpen()
        frm.txtTenpo.Focus()
        ' Registered before Home, which opens the master list; the row with CD 2 is chosen and
        ' both the code and the shop name are filled in.
        ModalAnswer.Pick(Of frmMASTER_GET.mfrmMASTER_GET)("CD", 2)
        subKeys(frm, "Home")
        Assert.Equal("2", frm.txtTenpo.Text)
        Assert.Equal(fncGetNM_MyTable(gdtbTENPO, 2), frm.lblTenpoNM.Text)
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    <Fact>
    Public Sub 担当者変更はパスワードの後ヘッダーに出る()
        '終わると担当者が初期設定に書き戻されるので、元に戻す
        Dim strIni As String = IO.Path.Combine(Application.StartupPath, "INI", "初期設定.xml")
        ' The whole settings file is kept as text and written back after the form is closed.
        Dim strBack As String = IO.File.ReadAllText(strIni)
        Dim frm As frmH0302MT = fncOpen()
        ' Answers are taken in order: the list opened by shift+F1 comes first (person 2), then the
        ' password dialog, which gets "1234" in its first text box and OK.
        ModalAnswer.Pick(Of frmMASTER_GET.mfrmMASTER_GET)("CD", 2)
        ModalAnswer.Answer(Of cls共通.mFrmPassWord)(Sub(f)
                                                       f.Controls.OfType(Of TextBox)().First().Text = "1234"
                                                       f.DialogResult = DialogResult.OK
                                                   End Sub)
        subKeys(frm, "shift+F1")
        ' The header shows the code padded to five digits, "00002", and the name of person 2.
        Assert.Equal("00002", frm.CntHP.mcntHP_NAME(8))
        Assert.Equal(fncGetNM_MyTable(gdtbTANTO, 2), frm.CntHP.mcntHP_NAME(9))
        frm.Close()
        IO.File.WriteAllText(strIni, strBack)
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    <Fact>
    Public Sub 日付はカレンダーで選べる()
        Dim frm As frmH0302MT = fncOpen()
        frm.txtSDate.Focus()
        ' Answer(Of Form) matches any modal form, so the calendar must be the next modal to open;
        ' it sets the date and sends Return to that window through xdotool.
        ModalAnswer.Answer(Of Form)(Sub(f)
                                        f.Controls.OfType(Of MonthCalendar)().Single().SetDate(#12/1/2026#)
                                        Process.Start("xdotool", $"windowfocus {f.Handle.ToInt64()} key Return")
                                    End Sub)
        subKeys(frm, "Home")
        Assert.Equal("2026/12/01", frm.txtSDate.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub 商品はJANのHomeの一覧と品番のEndで入る()
        Dim frm As frmH0302MT = NewSlipTest.fncStartSlip("1")
        ' Home on the JAN cell opens the product list, and the row with CD 4900000000016 is
        ' chosen.
        ModalAnswer.Pick(Of frmSYOHN_SELECT.mFrmSYOHN_SELECT)("CD", 4900000000016)
        subKeys(frm, "Home")
        Assert.Equal("見本 緑茶 500ml", frm.mrsMeisai(0, "JAN_NM").Value)

        ' After row 0 is filled, the part number N-10 typed into row 1 and End looks up JAN
        ' 4900000000078.
        subKeys(frm, "t:1", "Return", "Return", "Return", "t:N-10", "End")
        Assert.Equal("4900000000078", CStr(frm.mrsMeisai(1, "JAN").Value))
        Assert.Equal("見本 のり 10枚", frm.mrsMeisai(1, "JAN_NM").Value)
        ' In the department cell 1, End, 0 must leave 10, so End only moves the caret there and
        ' looks nothing up.
        subKeys(frm, "t:1", "Return", "Return", "Return", "t:0", "Return", "t:1", "End", "t:0", "Return")  '部門の欄の End
        Assert.Equal(10, CInt(frm.mrsMeisai(2, "BUMON").Value))
        subKeys(frm, "F3")
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    <Fact>
    Public Sub カタログ番号が一つならそのJANになり断った番号は次も確かめる()
        ' Option 432 turns on catalog-number entry; it is set back to 0 in Finally.
        subOption(432, 1)
        Try
            Dim frm As frmH0302MT = NewSlipTest.fncStartSlip("1")
            frm.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(0, "CATALOG")
            ' C-100 matches one product, so its JAN and name are filled in.
            subKeys(frm, "t:C-100", "Return")
            Assert.Equal("4900000000016", CStr(frm.mrsMeisai(0, "JAN").Value))
            Assert.Equal("見本 緑茶 500ml", frm.mrsMeisai(0, "JAN_NM").Value)

            subKeys(frm, "F3")
            frm.Close()

            Dim lstMsg As New List(Of String)
            ' With supplier 2 the C-100 product belongs to another supplier, so a confirmation is
            ' shown; both are answered No.
            frm = NewSlipTest.fncStartSlip("2")                            '仕入先の違う商品を「いいえ」で断る
            frm.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(0, "CATALOG")
            ModalAnswer.Message(DialogResult.No, lstMsg)
            ModalAnswer.Message(DialogResult.No, lstMsg)
            subKeys(frm, "t:C-100", "Return", "Return")                     '同じ番号の二度目も尋ねる
            ' Two messages for two Enters show that a number once refused is checked again instead
            ' of being remembered.
            Assert.Equal(2, lstMsg.Count)
            subKeys(frm, "F3")
            frm.Close()
        Finally
            subOption(432, 0)
        End Try
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    ''' <summary>コンボの矢印を押し、一覧の intIndex 番目（0 から）を押す</summary>
    Private Shared Sub subPick(ByVal frm As frmH0302MT, ByVal cbo As ComboBox, ByVal intIndex As Integer)
        Dim lngCbo As Long = cbo.Handle.ToInt64()
        ' First click hits the arrow (8 pixels in from the right, mid height); the second hits the
        ' middle of item intIndex in the list below the box, e.g. Height 24, ItemHeight 16, index
        ' 1 gives y = 24 + 16 + 8 = 48.
        subKeys(frm, $"c:{lngCbo} {cbo.Width - 8} {cbo.Height \ 2}", $"c:{lngCbo} 40 {cbo.Height + cbo.ItemHeight * intIndex + cbo.ItemHeight \ 2}")
    End Sub

    <Fact>
    Public Sub コンボで選んだ店舗と仕入先と担当者がヘッダーに入り二度目も選べる()
        Dim frm As frmH0302MT = fncOpen()
        ' The width is noted so that each pick can be checked not to resize any combo.
        Dim intWidth As Integer = frm.cboTanto.Width
        subPick(frm, frm.cboSiire, 1)                  '二つ目の仕入先
        Assert.Equal(1, frm.cboSiire.SelectedIndex)
        ' Row 1 of gdtbSIIRE is expected to be the same entry as combo index 1.
        Dim row As DataRow = gdtbSIIRE.Rows(1)
        Assert.Equal(row("CD").ToString, frm.txtSiire.Text)
        Assert.Equal(row("NM").ToString, frm.lblSiireNM.Text)
        Assert.Equal(intWidth, frm.cboTanto.Width)     '仕入先の選択は担当者のコンボを変えない

        ' Picking index 1 and then 0 proves a combo can be chosen again after a first selection.
        For Each intIndex As Integer In {1, 0}
            subPick(frm, frm.cboTenpo, intIndex)
            Assert.Equal(gdtbTENPO.Rows(intIndex)("CD").ToString, frm.txtTenpo.Text)
            subPick(frm, frm.cboTanto, intIndex)
            Assert.Equal(gdtbTANTO.Rows(intIndex)("CD").ToString, frm.txtTanto.Text)
        Next
        Assert.Equal(intWidth, frm.cboTenpo.Width)
        Assert.Equal(intWidth, frm.cboTanto.Width)
        frm.Close()
    End Sub

    <Fact>
    Public Sub 部門をHomeの一覧で選ぶと続けて打った数量が入る()
        Dim frm As frmH0302MT = NewSlipTest.fncStartSlip("1")
        ' Home in the department cell opens the master list, and CD 30 is chosen.
        ModalAnswer.Pick(Of frmMASTER_GET.mfrmMASTER_GET)("CD", 30)
        subKeys(frm, "t:0", "Return", "Home")
        Assert.Equal(30, CInt(frm.mrsMeisai(0, "BUMON").Value))
        ' The quantity typed right after the pick lands in KOSU, so focus has moved on from BUMON.
        subKeys(frm, "t:3", "Return")
        Assert.Equal(3D, CDec(frm.mrsMeisai(0, "KOSU").Value))
        subKeys(frm, "F3")
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

End Class
