' Runs the purchase slip entry screen: it shows input prompts on the function-key panel and
' recomputes totals when amount boxes change. It also updates purchase-order records row by row,
' prints or previews slips, and loads screen field definitions from an XML file. The XML loader
' fills mXml画面定義 and gudt項目Data0302, which later decide which controls are visible and their tab
' order. The header panel reads mXml画面定義 too, so the XML must be read before subInit_HeadPanel.
' Controls are tagged with KeyCtrl values and registered in mctrlKey, so code can go from a
' control to its index and from an index to its control.
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.Win.MultiRow

Partial Public Class frmH0302MT
    Inherits System.Windows.Forms.Form

#Region "KeyDown Eventｺﾝﾄﾛｰﾙ群"
    ''' <summary>
    ''' Each GotFocus prompt handler works the same way: it puts a message into the function-key
    ''' panel and redraws it with cntsubFP_Disp(5).
    ''' </summary>
    Private Sub txtNEBIK_GotFocus(sender As Object, e As EventArgs) Handles txtNEBIK.GotFocus
        CntFP.mcntFPstrMsg = "値引額を入力してください"
        CntFP.cntsubFP_Disp(5)
    End Sub

    Private Sub txtTAX_GotFocus(sender As Object, e As EventArgs) Handles txtTAX.GotFocus
        CntFP.mcntFPstrMsg = "消費税額を入力してください"
        CntFP.cntsubFP_Disp(5)
    End Sub
    ''' <summary>
    ''' The prompt differs by state: a read-only total box says the slip total cannot be entered,
    ''' and an editable one asks for it.
    ''' </summary>
    Private Sub txtGoukei_GotFocus(sender As Object, e As EventArgs) Handles txtGoukei.GotFocus
        If txtGoukei.ReadOnly = True Then
            CntFP.mcntFPstrMsg = "伝票合計額の入力は出来ません"
        Else
            CntFP.mcntFPstrMsg = "伝票合計額を入力してください"
        End If
        CntFP.cntsubFP_Disp(5)
    End Sub
    Private Sub txtGoukei_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGoukei.KeyDown
        ' A read-only total box ignores keys, so Enter moves focus with cntsubFP_Focus(12) only
        ' while the box is editable.
        If txtGoukei.ReadOnly Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            CntFP.cntsubFP_Focus(12)
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all three amount boxes, so the totals are rebuilt by subTotal_ALL as soon
    ''' as any of these values passes validation and focus leaves.
    ''' </summary>
    Private Sub subTotal_Validated(sender As Object, e As EventArgs) Handles txtTAX.Validated, txtUnsou.Validated, txtNEBIK.Validated
        Call subTotal_ALL()
    End Sub
#End Region

    ''' <summary>
    ''' Builds one comma-separated line in the same field order that sub各項目定義変換処理 reads by index 0
    ''' to 8. Level, init, index and tab stop are padded to four digits and focus to five. For
    ''' example intLevel 3 gives "0003" and intFocus 12 gives "00012". strNewSet is right-aligned in
    ''' eight characters, and the memo fields are written as they are.
    ''' </summary>
    Private Function fncMake1Line(ByVal udt項目Data As modH0302NZ.項目) As String
        Dim strReadData As String

        strReadData = udt項目Data.strName
        strReadData += "," & Format(udt項目Data.intLevel, "0000")
        strReadData += "," & Format(udt項目Data.intInit, "0000")
        strReadData += "," & Format(udt項目Data.intIndex, "0000")
        strReadData += "," & Format(udt項目Data.intTabStop, "0000")
        strReadData += "," & Format(udt項目Data.intFocus, "00000")
        strReadData += "," & udt項目Data.strNewSet.PadLeft(8)
        strReadData += "," & udt項目Data.strMemo1
        strReadData += "," & udt項目Data.strMemo2
        fncMake1Line = strReadData

    End Function


    Private Sub chk原価変更_CheckedChanged(sender As Object, e As EventArgs) Handles chk原価変更.CheckedChanged
        ' Checking the box opens the date dialog starting from the processing date, and unchecking
        ' it only hides the panel. The label values stay, so a later click on btnDateIn starts
        ' from them.
        If chk原価変更.Checked Then
            Call ShowDateIn(txtSDate.Text)
        Else
            pnl原価Date.Visible = False
        End If
        pnl原価Date.Refresh()
    End Sub

    Private Sub btnDateIn_Click(sender As Object, e As EventArgs) Handles btnDateIn.Click
        ' Reopens the dialog from the start date already shown, and does nothing while the box is
        ' unchecked.
        If chk原価変更.Checked Then
            Call ShowDateIn(lbl原価DateStart.Text)
        End If

    End Sub

    ''' <summary>
    ''' The range goes to frmDateIn and comes back through the globals gstr原価DateStart and
    ''' gstr原価DateEnd. The labels and the panel are updated with whatever the globals hold once the
    ''' modal dialog closes.
    ''' </summary>
    Private Sub ShowDateIn(ByVal strDateStart As String)
        gstr原価DateStart = strDateStart
        gstr原価DateEnd = lbl原価DateEnd.Text
        ' An empty or non-date end label, as on first use, falls back to today in yyyy/MM/dd form.
        If IsDate(gstr原価DateEnd) = False Then
            gstr原価DateEnd = Today.ToString("yyyy/MM/dd")
        End If
        My.Forms.frmDateIn.ShowDialog()

        lbl原価DateStart.Text = gstr原価DateStart
        lbl原価DateEnd.Text = gstr原価DateEnd
        pnl原価Date.Visible = True

    End Sub

    'ADD 2014/01/07 start
    '------------------------------------------------------------------------------------------------
    '　関数名：　Private Function fncUpdateHacyu0302()
    '　機能：　　仕入マスター更新
    '　戻値：　　取り込み処理 True/False
    '------------------------------------------------------------------------------------------------
    Private Function fncUpdateHacyu0302(ByVal enmMode As 処理Mode) As Boolean
        ' Each qualifying detail row is sent through gobjHACY as its own one-record update:
        ' mintM_udt_Max is 1 and only slot 1 of the two-slot array is filled.
        Dim intI As Integer


        Rem 仕入マスター更新の為 INIT()
        gobjHACY.mudtM = New clsHACY.ClsHACY.Data_M(1) {}

        ' Rows with a zero slip number or line number have no linked order record and are skipped.
        For intI = 1 To gintReadMax
            '-----------------------------------------------------
            '仕入実績、入荷実績更新 金額・数量・仕入額
            '-----------------------------------------------------
            If gudtHACY_Key(intI).intDENP = 0 Or gudtHACY_M(intI).intGYO = 0 Then
                Continue For
            End If
            ' In change mode, a row whose quantity equals its old quantity has no net change and
            ' is skipped. For example 5 and 5 with intchkDelete 0 is skipped, but the same row
            ' with intchkDelete 1 is processed as a removal.
            If enmMode = 処理Mode.変更 Then
                If gudtMeisai(intI).decKOSU = gudtMeisai(intI).decZKOSU_Old Then
                    If gudtMeisai(intI).intchkDelete = 0 Then
                        Continue For
                    End If
                End If
            End If

            Rem 仕入マスター更新
            gobjHACY.mudtKey = gudtHACY_Key(intI)
            gobjHACY.mudtM(1) = gudtHACY_M(intI)

            With gobjHACY.mudtM(1)
                .lngTANTO = txtTanto.Text
                ' The processing date text is turned into the stored integer date through
                ' fncCheck_CInt.
                .intSIDATE = fncCheck_CInt(txtSDate.Text)
                '返品の場合は、引く
                If enmMode = 処理Mode.削除 Or gudtMeisai(intI).intchkDelete = 1 Then
                    ' Deletion reverses the earlier receipt: received 10 with old quantity 4
                    ' becomes 6. Otherwise only the difference is added, so new 7 and old 4 adds
                    ' 3.
                    .decSIKOSU += (0 - gudtMeisai(intI).decZKOSU_Old)
                Else
                    .decSIKOSU += (gudtMeisai(intI).decKOSU - gudtMeisai(intI).decZKOSU_Old)
                End If
                .intSIDENP = txtDenp.Text
                .intchkDelete = 0
                ' Once the received total reaches the ordered quantity, the completion date
                ' becomes the processing date. For example ordered 10 and received 10 sets it,
                ' while 9 clears it back to 0.
                If .decKOSU <= .decSIKOSU Then
                    .intSIENDDATE = .intSIDATE
                Else
                    .intSIENDDATE = 0
                End If


                ' Company, record count, program ID and staff are set again before every
                ' single-record update call.
                gobjHACY.mintKaisya = gintIni会社
                gobjHACY.mintM_udt_Max = 1
                gobjHACY.mstrPGMID = gstrPGMID
                gobjHACY.mlngTANTO = txtTanto.Text

                ' The first failed update stops the loop and returns False. Earlier rows have
                ' already been passed to the update, and later rows are not attempted.
                If gobjHACY.FncHACYU_Update_Syori = False Then
                    Return False
                End If
            End With
        Next

        ' Also returns True when no row qualified for an update.
        Return True
    End Function
#Region "通常伝票印字"
    ''' <summary>
    ''' Collects slip rows into a global DataTable, picks a report, runs it into frmView and returns
    ''' True only when the viewer closes with Yes. It returns False when there is no data, on a
    ''' negative row count, or when a transfer slip is asked for in monitor form.
    ''' </summary>
    Public Function fncPrint(ByVal CntFP As cntFkeyPanel.cntFkeyPanel, _
                                              ByVal strSQL As String, _
                                              ByVal intKUBN As Integer, _
                                              ByVal blnMonitor As Boolean
                                                ) As Boolean
        Dim intREC As Integer = -1
        Dim udt As System.Windows.Forms.DialogResult
        Dim rpt As GrapeCity.ActiveReports.SectionReport
        Dim strMsg As String = ""
        Dim intTenpo As Integer
        Dim blnNohin As Boolean

        intTenpo = fncCheck_CInt(txtTenpo.Text)
        ' Integer division makes this true for store codes 100 to 899. For example 812\100 = 8 and
        ' 350 is in range, so both are true, while 50 and 900 are false.
        blnNohin = (intTenpo \ 100 = 8 Or (intTenpo >= 100 And intTenpo < 800))

        CntFP.mcntFPstrMsg = " 印刷データ収集中・・・"
        CntFP.cntsubFP_Disp(5)
        ' DoEvents lets the status message paint before the possibly long data query.
        Application.DoEvents()

        ' Progress element 0 is set to 100 and element 1 starts at 0, then moves to 30 and 100 as
        ' the work proceeds.
        CntFP.mcntFPintPbar(0) = 100
        CntFP.mcntFPintPbar(1) = 0
        '移動納品伝票印刷(12:発注指定外など,2:納品,)
        If (intKUBN = 2 Or intKUBN = 12) And blnNohin = False Then
            If blnMonitor = True Then
                strMsg = "モニター形式は対象外です。"
                MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, _
                                             MessageBoxIcon.Information)
                Return False
            End If
            ' The tables are created once and then reused across calls, refilled in place by the
            ' query functions.
            If gdtbPrint Is Nothing Then
                gdtbPrint = New DataTable()
            End If
            ' Transfer slips are loaded by Get_移動Print, and strSQL is ignored on this path.
            intREC = Get_移動Print(gdtbPrint)
        Else
            If blnMonitor = True Then
                If gdtbMonitor Is Nothing Then
                    gdtbMonitor = New DataTable()
                End If
                intREC = gobjSITZ.FncSQL_DataTable_EXEC(strSQL, gdtbMonitor)
            Else
                If gdtbPrint Is Nothing Then
                    gdtbPrint = New DataTable()
                End If
                intREC = gobjSITZ.FncSQL_DataTable_EXEC(strSQL, gdtbPrint)
            End If
        End If

        ' Zero rows shows a notice, while a negative count returns False without any message.
        If intREC = 0 Then
            strMsg = "印刷する伝票はありません。"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf intREC < 0 Then
            Return False
        End If

        If blnMonitor = False Then
            If gdtbPrint.Columns.Contains(gcFD_KOSU) = False Then   'ADD ADD 2015/04/20 仕入先入力伝票保存後、Openすると印字出来ない
                ' And binds tighter than Or, so this is new mode or, outside new mode, section 3
                ' or 4. Before subSetKOSU adds the quantity column, every column is made writable.
                If (genmMode = 処理Mode.新規) Or (genmMode <> 処理Mode.新規) And _
                    (intKUBN = 3 Or intKUBN = 4) Then
                    For Each column As DataColumn In gdtbPrint.Columns
                        column.ReadOnly = False
                    Next
                    Call subSetKOSU(gdtbPrint)
                End If
            End If
        End If
        CntFP.mcntFPintPbar(1) = 30
        CntFP.cntsubFP_Disp(6)
        Application.DoEvents()

        If blnMonitor = True Then
            rpt = New rptMonitor
        Else
            ' gint返品DDATE = 1 selects rptISIMARU and any other value selects rptSITZ. The monitor
            ' report is not given a DataSource here.
            If gint返品DDATE = 1 Then
                rpt = New rptISIMARU
            Else
                rpt = New rptSITZ
            End If
            rpt.DataSource = gdtbPrint
        End If
        rpt.Document.Printer.Landscape = True
        ' The document is attached to the viewer before Run, so the preview shows the pages as
        ' they are generated.
        My.Forms.frmView.Viewer1.Document = rpt.Document

        rpt.Run()
        CntFP.mcntFPintPbar(1) = 100
        CntFP.cntsubFP_Disp(6)

        udt = My.Forms.frmView.ShowDialog()
        If udt = Windows.Forms.DialogResult.Yes Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

    Private Sub subInit_HeadPanel()
        ' Header slots 0 to 8 get the title, program ID, version, store, terminal and staff, with
        ' captions taken from the loaded XML definitions.
        With Me.CntHP
            .mcntHP_Init()
            .mcntHP_NAME(0) = mXml画面定義.XmlTitle
            .mcntHP_NAME(1) = gstrPGMID
            .mcntHP_NAME(2) = gstrVER
            .mcntHP_NAME(3) = mXml画面定義.XmlTENPO & "番号:"
            .mcntHP_NAME(4) = gintIni店舗.ToString
            .mcntHP_NAME(5) = "端末番号:"
            .mcntHP_NAME(6) = gintIni端末.ToString
            .mcntHP_NAME(7) = mXml画面定義.XmlTANTO & ":"
            .mcntHP_NAME(8) = glngIni担当者.ToString
        End With

        With Me
            .MaximizeBox = False
            .MinimizeBox = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterScreen
            ' KeyPreview lets the form see key presses before the focused control does, so
            ' form-level key handling can take precedence.
            .KeyPreview = True
            .Text = " "
            .lblPrnTitle.BorderStyle = BorderStyle.None
            .lblPrinter.BorderStyle = BorderStyle.None
            .lbl処理区分.BorderStyle = BorderStyle.None
        End With

        With Me
            ' Each Tag holds the control's KeyCtrl index, and mctrlKey below holds the reverse
            ' mapping from index to control.
            .cboKUBUN.Tag = KeyCtrl.区分
            .chkItaku.Tag = KeyCtrl.委託仕入
            .chkTOKUBAI.Tag = KeyCtrl.特売仕入                  'ADD 2015/01/31
            .chkPrint.Tag = KeyCtrl.伝票印刷

            .txtTenpo.Tag = KeyCtrl.店舗
            .txtSiire.Tag = KeyCtrl.仕入先
            .txtTanto.Tag = KeyCtrl.担当者
            .txtBiko.Tag = KeyCtrl.備考
            .txtTyouai.Tag = KeyCtrl.帳合先
            .txtSDate.Tag = KeyCtrl.処理日付
            .txtDDate.Tag = KeyCtrl.伝票日付
            .txtDenp.Tag = KeyCtrl.伝票番号

            mctrlKey(KeyCtrl.区分) = .cboKUBUN
            mctrlKey(KeyCtrl.委託仕入) = .chkItaku
            mctrlKey(KeyCtrl.特売仕入) = .chkTOKUBAI
            mctrlKey(KeyCtrl.伝票印刷) = .chkPrint

            mctrlKey(KeyCtrl.店舗) = .txtTenpo
            mctrlKey(KeyCtrl.仕入先) = .txtSiire
            mctrlKey(KeyCtrl.担当者) = .txtTanto
            mctrlKey(KeyCtrl.備考) = .txtBiko
            mctrlKey(KeyCtrl.帳合先) = .txtTyouai
            mctrlKey(KeyCtrl.処理日付) = .txtSDate
            mctrlKey(KeyCtrl.伝票日付) = .txtDDate
            mctrlKey(KeyCtrl.伝票番号) = .txtDenp
        End With
    End Sub

    ''' <summary>
    ''' Every function key gets a label, caption, colors and an enabled flag. Only index 0, F終了,
    ''' F担当, F印刷ｸﾘｱ, F設定 and F履歴 start enabled. The flags for keys 1 to C_MAX_Fkey are copied into
    ''' the caller's array.
    ''' </summary>
    Private Sub subInit_FuncPanel(ByRef blnFkeyUse() As Boolean)
        Dim intI As Integer
        Dim strF1Name As String = "終了"
        ' The F1 caption reads "戻る" instead of "終了" when the program ID is H0301MT.
        If gstrPGMID = "H0301MT" Then
            strF1Name = "戻る"
        End If
        With Me.CntFP
            .mcntFP_Init()
            .mcntFPintF_FUNC(0) = True
            .mcntFPintF_FUNC(F終了) = True
            .mcntFPstrL_NAME(F終了) = "F1"
            .mcntFPstrB_NAME(F終了) = strF1Name
            .mcntFPcolBColor(F終了) = Color.LightCoral
            .mcntFPcolFColor(F終了) = Color.Black

            .mcntFPintF_FUNC(F中止) = False
            .mcntFPstrL_NAME(F中止) = "F3"
            .mcntFPstrB_NAME(F中止) = "中止"
            .mcntFPcolBColor(F中止) = Color.LightPink
            .mcntFPcolFColor(F中止) = Color.Red

            .mcntFPintF_FUNC(Fモニター) = False
            .mcntFPstrL_NAME(Fモニター) = "F4 "
            .mcntFPstrB_NAME(Fモニター) = "モニター"
            .mcntFPcolBColor(Fモニター) = gcolB印字
            .mcntFPcolFColor(Fモニター) = gcolF印字

            .mcntFPintF_FUNC(Fフリー) = False
            .mcntFPstrL_NAME(Fフリー) = "F5"
            .mcntFPstrB_NAME(Fフリー) = "ＥＯＳ"
            .mcntFPcolBColor(Fフリー) = gcolBフリー
            .mcntFPcolFColor(Fフリー) = gcolFフリー

            .mcntFPintF_FUNC(F新規) = False
            .mcntFPstrL_NAME(F新規) = "F6"
            .mcntFPstrB_NAME(F新規) = "新規"
            .mcntFPcolBColor(F新規) = gcolB新規
            .mcntFPcolFColor(F新規) = gcolF新規

            .mcntFPintF_FUNC(F変更) = False
            .mcntFPstrL_NAME(F変更) = "F7"
            .mcntFPstrB_NAME(F変更) = "変更"
            .mcntFPcolBColor(F変更) = gcolB変更
            .mcntFPcolFColor(F変更) = gcolF変更

            .mcntFPintF_FUNC(F削除) = False
            .mcntFPstrL_NAME(F削除) = "F8"
            .mcntFPstrB_NAME(F削除) = "削除"
            .mcntFPcolBColor(F削除) = gcolB削除
            .mcntFPcolFColor(F削除) = gcolF削除

            .mcntFPintF_FUNC(F印刷) = False
            .mcntFPstrL_NAME(F印刷) = "F9"
            .mcntFPstrB_NAME(F印刷) = "伝票印刷"
            .mcntFPcolBColor(F印刷) = gcolB印字
            .mcntFPcolFColor(F印刷) = gcolF印字

            .mcntFPintF_FUNC(F商品) = False
            .mcntFPstrL_NAME(F商品) = "F10"
            .mcntFPstrB_NAME(F商品) = mXml画面定義.XmlSYOHN & "登録"
            .mcntFPcolBColor(F商品) = Color.LightPink
            .mcntFPcolFColor(F商品) = Color.Black

            .mcntFPintF_FUNC(F検索) = False
            .mcntFPstrL_NAME(F検索) = "F11"
            .mcntFPstrB_NAME(F検索) = "検索"
            .mcntFPcolBColor(F検索) = Color.LightGray
            .mcntFPcolFColor(F検索) = Color.Black

            .mcntFPintF_FUNC(F実行) = False
            .mcntFPstrL_NAME(F実行) = "F12"
            .mcntFPstrB_NAME(F実行) = "実行"
            .mcntFPcolBColor(F実行) = Color.WhiteSmoke
            .mcntFPcolFColor(F実行) = Color.DarkGreen

            .mcntFPintF_FUNC(F担当) = True
            .mcntFPstrL_NAME(F担当) = "F1 "
            .mcntFPstrB_NAME(F担当) = mXml画面定義.XmlTANTO & ""
            .mcntFPcolBColor(F担当) = Color.LightGray
            .mcntFPcolFColor(F担当) = Color.Black

            .mcntFPintF_FUNC(F印刷ｸﾘｱ) = True
            .mcntFPstrL_NAME(F印刷ｸﾘｱ) = "F3 "
            .mcntFPstrB_NAME(F印刷ｸﾘｱ) = "印刷ｸﾘｱ"
            .mcntFPcolBColor(F印刷ｸﾘｱ) = Color.LightPink
            .mcntFPcolFColor(F印刷ｸﾘｱ) = Color.Red

            .mcntFPintF_FUNC(F設定) = True
            .mcntFPstrL_NAME(F設定) = "F5 "
            .mcntFPstrB_NAME(F設定) = "設定"
            .mcntFPcolBColor(F設定) = Color.LightGray
            .mcntFPcolFColor(F設定) = Color.Black

            .mcntFPintF_FUNC(F履歴) = True
            .mcntFPstrL_NAME(F履歴) = "F7 "
            .mcntFPstrB_NAME(F履歴) = "仕入履歴"
            .mcntFPcolBColor(F履歴) = gcolB変更
            .mcntFPcolFColor(F履歴) = gcolF変更

            ' Index 0 is not copied, so the caller's array needs at least C_MAX_Fkey + 1 elements.
            For intI = 1 To C_MAX_Fkey
                blnFkeyUse(intI) = .mcntFPintF_FUNC(intI)
            Next
        End With
    End Sub


    Private Sub subSet_MrsPropaty()

        With mrsMeisai
            ' Both gradient colors are the same, so alternating rows show a flat light cyan.
            .AlternatingRowsDefaultCellStyle.GradientColors() = _
                    New System.Drawing.Color() { _
                        System.Drawing.Color.FromArgb(192, 255, 255), _
                        System.Drawing.Color.FromArgb(192, 255, 255)}
            .AlternatingRowsDefaultCellStyle.GradientDirection = GrapeCity.Win.MultiRow.GradientDirection.Center
            .AlternatingRowsDefaultCellStyle.GradientStyle = GrapeCity.Win.MultiRow.GradientStyle.Vertical

            ' Enterキーの設定
            .ShortcutKeyManager.Register(GrapeCity.Win.MultiRow.SelectionActions.MoveToNextCell, Keys.Enter)
            ' Editing starts on a keystroke or shortcut, and Enter was registered above to move to
            ' the next cell instead of committing in place.
            .EditMode = GrapeCity.Win.MultiRow.EditMode.EditOnKeystrokeOrShortcutKey
            'MOD 2013/03/05
            .AllowUserToAddRows = False

        End With
    End Sub

    Private Sub subXml_画面定義_Read()
        '----------------------------------------------------------------------------------
        '画面項目定義のディシリアライズ処理
        '----------------------------------------------------------------------------------
        Dim strFileName As String
        Dim reader As System.IO.StreamReader
        Dim serializer As System.Xml.Serialization.XmlSerializer

        ' The definition file is read from the application path with the system default encoding.
        strFileName = gstrAPL_PATH & C_FILE_MyXML

        serializer = New System.Xml.Serialization.XmlSerializer(GetType(XmlData))
        '読み込み
        Try
            reader = New System.IO.StreamReader(strFileName, System.Text.Encoding.Default)
            mXml画面定義 = CType(serializer.Deserialize(reader), XmlData)
            reader.Close()

            ' Both conversion steps are inside the Try, so a short field list or a non-numeric
            ' value also ends up in the Catch.
            Call subXml_to_項目Data()
            Call sub画面項目セット処理()

        Catch ex As Exception
            ' reader is Nothing when the StreamReader constructor itself threw, for example when
            ' the file is missing. The failure message is followed by End, which terminates the
            ' application.
            If reader IsNot Nothing Then reader.Close()

            Dim strMSG As String
            strMSG = "運用設定情報の取得エラー" & vbCrLf _
                   & "プログラムを終了します"
            MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End Try
    End Sub

    Private Sub subXml_to_項目Data()

        ' Slots 0 and 1 keep only a name, the title and the printer. Every other slot is parsed
        ' from a comma list of at least nine fields.
        gudt項目Data0302(0).strName = mXml画面定義.XmlTitle
        gudt項目Data0302(1).strName = mXml画面定義.XmlMyPrinter

        Dim strData() As String

        strData = Split(mXml画面定義.Xml区分, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.区分)

        strData = Split(mXml画面定義.Xml委託仕入, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.委託仕入)

        strData = Split(mXml画面定義.Xml特売仕入, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.特売仕入)

        strData = Split(mXml画面定義.Xml伝票印刷, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.伝票印刷)

        strData = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.店舗)

        strData = Split(mXml画面定義.Xml仕入先, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.仕入先)

        strData = Split(mXml画面定義.Xml担当者, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.担当者)

        strData = Split(mXml画面定義.Xml備考, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.備考)

        strData = Split(mXml画面定義.Xml帳合先, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.帳合先)

        strData = Split(mXml画面定義.Xml処理日付, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.処理日付)

        strData = Split(mXml画面定義.Xml伝票日付, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.伝票日付)

        strData = Split(mXml画面定義.Xml伝票番号, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.伝票番号)

    End Sub

    ''' <summary>
    ''' Numeric fields are assigned straight from strings, so text such as "X,1,0,3,1,12,A,B,C"
    ''' gives level 1, init 0, index 3, tab stop 1 and focus 12. A non-numeric value throws to the
    ''' caller. strNewSet and strMemo1 are trimmed on both sides, while strMemo2 only loses trailing
    ''' spaces.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudt項目Data0302(intI)
            .strName = strData(0)
            .intLevel = strData(1)
            .intInit = strData(2)
            .intIndex = strData(3)
            .intTabStop = strData(4)
            .intFocus = strData(5)
            .strNewSet = strData(6).Trim
            .strMemo1 = strData(7).Trim.TrimEnd
            .strMemo2 = strData(8).TrimEnd
        End With
    End Sub

    Private Sub sub画面項目セット処理()
        With Me
            subSet画面項目属性(KeyCtrl.区分, .lbl区分, .cboKUBUN)
            subSet画面項目属性(KeyCtrl.委託仕入, Nothing, .chkItaku)
            subSet画面項目属性(KeyCtrl.特売仕入, Nothing, .chkTOKUBAI)
            subSet画面項目属性(KeyCtrl.伝票印刷, Nothing, .chkPrint)
            subSet画面項目属性(KeyCtrl.店舗, .lblTenpoCD, .txtTenpo, .lblTenpoNM)
            subSet画面項目属性(KeyCtrl.仕入先, .lblSiireCD, .txtSiire, .lblSiireNM)
            subSet画面項目属性(KeyCtrl.担当者, .lblTantoCD, .txtTanto, .lblTantoNM)
            subSet画面項目属性(KeyCtrl.備考, .lblBiko, .txtBiko)
            subSet画面項目属性(KeyCtrl.帳合先, .lblTyouaiCD, .txtTyouai, .lblTyouaiNM)
            subSet画面項目属性(KeyCtrl.処理日付, .lblSDate, .txtSDate)
            subSet画面項目属性(KeyCtrl.伝票日付, .lblDDate, .txtDDate)
            subSet画面項目属性(KeyCtrl.伝票番号, .lblDenp, .txtDenp)
            ' The combo box shows for any nonzero level, negatives included, while subSet画面項目属性
            ' shows controls only for levels above zero.
            .cboTyouai.Visible = (gudt項目Data0302(KeyCtrl.帳合先).intLevel <> 0)
        End With
    End Sub

    ''' <summary>
    ''' Everything is hidden first and shown again only for a level above zero, so level 0 or a
    ''' negative level leaves the field hidden with its TabIndex unchanged. The caption label and
    ''' comment label are optional, and a nonzero intTabStop enables tab stop.
    ''' </summary>
    Private Sub subSet画面項目属性(ByVal intI As Integer, _
                              ByVal lbl項目名 As System.Windows.Forms.Label, _
                              ByVal NnsTxt As System.Windows.Forms.Control, _
                              Optional ByVal lblコメント As System.Windows.Forms.Label = Nothing _
                                  )
        If Not lbl項目名 Is Nothing Then
            lbl項目名.Visible = False
        End If
        NnsTxt.Visible = False
        If Not lblコメント Is Nothing Then
            lblコメント.Visible = False
        End If

        With gudt項目Data0302(intI)
            If .intLevel > 0 Then
                If Not lbl項目名 Is Nothing Then
                    lbl項目名.Visible = True
                End If
                NnsTxt.Visible = True
                If Not lbl項目名 Is Nothing Then
                    lbl項目名.Text = Trim(.strName)
                End If
                NnsTxt.TabIndex = .intIndex
                NnsTxt.TabStop = (.intTabStop <> 0)
                If Not lblコメント Is Nothing Then
                    lblコメント.Visible = True
                End If
                ' The supplier field also reveals lblSOUGAKU.
                If intI = KeyCtrl.仕入先 Then
                    lblSOUGAKU.Visible = True
                End If
            End If
        End With
    End Sub

    Private Sub Disp移動先店舗()
        ' Only for selected index 1 or 5, and only with a store code in the 800s, the label shows
        ' the target store as code mod 100. For example 812 shows "店舗 12 へ移動", and every other
        ' case hides the label.
        If cboKUBUN.SelectedIndex = 1 Or cboKUBUN.SelectedIndex = 5 Then
            Dim intTenpo As Integer
            intTenpo = fncCheck_CInt(txtTenpo.Text)
            If intTenpo \ 100 = 8 Then
                lbl移動先店舗.Text = "店舗 " & (intTenpo Mod 100).ToString() & " へ移動"
                lbl移動先店舗.Visible = True
            Else
                lbl移動先店舗.Visible = False
            End If
        Else
            lbl移動先店舗.Visible = False
        End If
    End Sub
End Class
