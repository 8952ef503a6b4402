''' <summary>
''' 保存した伝票の変更（F7）・削除（F8）・検索（F11）。
''' </summary>
Public Class ChangeDeleteTest

    ''' <summary>仕入先 2 の商品 4900000000023 を intKosu 個の伝票を新規で保存し、その画面と伝票番号を返す</summary>
    Friend Shared Function fncSaveSlip(ByVal intKosu As Integer, ByRef intDenp As Integer) As frmH0302MT
        ' The slip number is read from txtDenp before any key is sent, so intDenp is the number
        ' the form offers for the new slip; every test then finds the saved rows in SITZT and
        ' SITZM by this number.
        Dim frm As frmH0302MT = NewSlipTest.fncStartSlip("2")
        intDenp = CInt(frm.txtDenp.Text)
        ' After the JAN and the quantity, three more Enters step past the remaining cells and F12
        ' saves, so with intKosu = 3 the saved KOSU is 3, which the first test checks again after
        ' reloading.
        subKeys(frm, "t:4900000000023", "Return", "t:" & intKosu, "Return", "Return", "Return", "F12")
        Return frm
    End Function

    ''' <summary>F7/F8 の後、仕入先 2 と伝票番号を打って Enter で読み込む</summary>
    Friend Shared Sub subLoad(ByVal frm As frmH0302MT, ByVal strFkey As String, ByVal intDenp As Integer)
        subKeys(frm, strFkey)
        ' Focus is set on each box directly, so loading does not depend on where F7 or F8 leave
        ' the cursor; ctrl+a replaces whatever supplier is already shown.
        frm.txtSiire.Focus()
        subKeys(frm, "ctrl+a", "t:2", "Return")
        frm.txtDenp.Focus()
        ' Enter on the number is what reads the slip; a message shown here must already be
        ' registered with ModalAnswer before subLoad is called.
        subKeys(frm, "t:" & intDenp, "Return")
    End Sub

    <Fact>
    Public Sub 伝票を番号で読み伝票日付と数量を変えて保存し削除する()
        Dim intDenp As Integer
        Dim frm As frmH0302MT = fncSaveSlip(3, intDenp)
        ' Shared tail for the queries on the saved detail row in SITZM (company 1, BGYO 0, this
        ' slip); each check puts its own SELECT column in front.
        Dim strLine As String = " FROM SITZM WHERE KAISYA = 1 AND BGYO = 0 AND DENP = " & intDenp
        Dim dtmDDate As Date = Today.AddDays(-1)

        subLoad(frm, "F7", intDenp)
        Assert.Equal(3D, CDec(frm.mrsMeisai(0, "KOSU").Value))
        ' Clicks inside the date box at 10,5 to give it focus, then selects all and types the new
        ' date over the old one.
        subKeys(frm, $"c:{frm.txtDDate.Handle.ToInt64()} 10 5", "ctrl+a", "t:" & Format(dtmDDate, "yyyy/MM/dd"), "Return")
        frm.mrsMeisai.Focus()
        frm.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(0, "KOSU")
        subKeys(frm, "t:5", "Return", "F12")
        Assert.Equal(5D, CDec(NewSlipTest.fncScalar("SELECT KOSU" & strLine)))
        ' The header total TKOSU must follow the changed detail quantity, not keep the saved 3.
        Assert.Equal(5D, CDec(NewSlipTest.fncScalar("SELECT TKOSU FROM SITZT WHERE KAISYA = 1 AND DENP = " & intDenp)))
        ' DDATE is stored as a yyyyMMdd integer, e.g. 2026/12/01 becomes 20261201, and it must
        ' change in both the header (SITZT) and the detail (SITZM).
        Dim intDDate As Integer = CInt(Format(dtmDDate, "yyyyMMdd"))
        Assert.Equal(intDDate, CInt(NewSlipTest.fncScalar("SELECT DDATE FROM SITZT WHERE KAISYA = 1 AND DENP = " & intDenp)))
        Assert.Equal(intDDate, CInt(NewSlipTest.fncScalar("SELECT DDATE" & strLine)))

        subLoad(frm, "F8", intDenp)
        Assert.Equal(5D, CDec(frm.mrsMeisai(0, "KOSU").Value))
        subKeys(frm, "F12")
        ' After F8 and F12 the header row is still there with a non-zero DELDATE, so deletion
        ' marks the row instead of removing it.
        Assert.NotEqual(0, CInt(NewSlipTest.fncScalar("SELECT DELDATE FROM SITZT WHERE KAISYA = 1 AND DENP = " & intDenp)))

        Dim lstMsg As New List(Of String)
        ' Registered before the load so that the one message shown on reading a deleted slip is
        ' answered OK and recorded; the grid then stays empty.
        ModalAnswer.Message(DialogResult.OK, lstMsg)
        subLoad(frm, "F7", intDenp)
        Assert.Single(lstMsg)
        Assert.Equal(0, frm.mrsMeisai.RowCount)
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    <Fact>
    Public Sub F11の一覧で選んだ伝票が読まれる()
        Dim intDenp As Integer
        Dim frm As frmH0302MT = fncSaveSlip(4, intDenp)
        subKeys(frm, "F7")
        ' The pick is registered before F11 opens the frmDENP_GET list, so the row whose DENP is
        ' intDenp is chosen and the slip is read straight into the form.
        ModalAnswer.Pick(Of frmDENP_GET.mFrmDENP_GET)("DENP", intDenp)
        subKeys(frm, "F11")
        Assert.Equal(intDenp.ToString, frm.txtDenp.Text)
        Assert.Equal(4D, CDec(frm.mrsMeisai(0, "KOSU").Value))
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    <Fact>
    Public Sub 同じ番号が複数あれば読まずにF11を促す()
        Dim intDenp As Integer
        Dim frm As frmH0302MT = fncSaveSlip(1, intDenp)
        ' Copies the header rows with S_DATE one lower and SEQ raised by 90000, so two headers
        ' share the same DENP; loading by number must then refuse with a message and read nothing.
        NewSlipTest.fncScalar("INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DDATE, DENP, SEQ) " &
                              "SELECT KAISYA, S_DATE - 1, TENPO, KUBN, SIIRE, DDATE, DENP, SEQ + 90000 FROM SITZT WHERE KAISYA = 1 AND DENP = " & intDenp)
        Dim lstMsg As New List(Of String)
        ModalAnswer.Message(DialogResult.OK, lstMsg)
        subLoad(frm, "F7", intDenp)
        Assert.Contains("複数あります", lstMsg.Single())
        Assert.Equal(0, frm.mrsMeisai.RowCount)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ヘッダー更新の設定では古い伝票を消して新しく入れ直す()
        Dim intDenp As Integer
        Dim frm As frmH0302MT = fncSaveSlip(2, intDenp)
        Dim strKey As String = " FROM SITZT WHERE KAISYA = 1 AND DENP = " & intDenp
        ' The SEQ of the original header, used to find that row again after the re-save.
        Dim intSeq As Integer = CInt(NewSlipTest.fncScalar("SELECT SEQ" & strKey))
        ' gblnUpdateHedda is a shared flag, so Finally puts it back to False even when a step
        ' fails, keeping it from leaking into other tests.
        gblnUpdateHedda = True
        Try
            subLoad(frm, "F7", intDenp)
            frm.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(0, "KOSU")
            subKeys(frm, "t:7", "Return", "F12")
        Finally
            gblnUpdateHedda = False
        End Try
        ' With the flag on, the result is exactly one live header with the new TKOSU 7, while the
        ' header with the old SEQ gets a DELDATE: the old slip is deleted and a new one inserted.
        Assert.Equal(1, CInt(NewSlipTest.fncScalar("SELECT COUNT(*)" & strKey & " AND DELDATE = 0")))
        Assert.Equal(7D, CDec(NewSlipTest.fncScalar("SELECT TKOSU" & strKey & " AND DELDATE = 0")))
        Assert.NotEqual(0, CInt(NewSlipTest.fncScalar("SELECT DELDATE" & strKey & " AND SEQ = " & intSeq)))
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

End Class
