' Handles the function keys of a slip entry form and carries out the save, change or delete of a
' slip. CntFP_cntFkey_Down dispatches each key. It switches genmMode, recolours the form through
' sub処理区分画面設定 and re-applies the mblnFkeyUse flags through subFkey_Function. F検索 loads an existing
' slip into gobjSITZ, plus any linked transfer slip into gobjIDOTZ. F実行 passes the current
' genmMode to fnc実行処理, which validates the screen and builds the data before writing through those
' two objects. mblnDoubleAction is raised inside fnc実行処理 and cleared only by the F実行 branch, so a
' second press while a run is in progress is ignored.
Option Strict Off
Option Explicit On
Imports GrapeCity.Win.MultiRow
Imports System.Xml
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Imports System
Imports System.Text


Imports Oracle.DataAccess.Client

Imports H1210MT


Imports Frm商品仕入履歴


Partial Public Class frmH0302MT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the key code raised by CntFP and runs exactly one branch of the Select Case; most
    ''' branches end by calling subSetFocus_KeyControl so input returns to the key fields.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        Select Case e

            Case F終了
                Me.Close()

            Case F中止
                ' Cancel resets the screen with False, then clears the status text and redraws
                ' area 5 of CntFP so the emptied message is shown.
                sub画面初期化(False)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                subSetFocus_KeyControl()

            Case Fフリー
                Dim genmModeBack As 処理Mode
                ' The mode is saved here and written back after the modal dialog returns, so the
                ' mode in effect afterwards is the one that was in effect before, whatever happens
                ' while the dialog is open.
                genmModeBack = genmMode

                With My.Forms.frmH0301MT
                    ' Copies the printer label and CntHP name slots 8 and 9 to the other form;
                    ' subTANTO_OK fills slot 8 with the staff code and slot 9 with the staff name.
                    .lblPrinter.Text = lblPrinter.Text
                    .CntHP.mcntHP_NAME(8) = CntHP.mcntHP_NAME(8)
                    .CntHP.mcntHP_NAME(9) = CntHP.mcntHP_NAME(9)
                End With

                My.Forms.frmH0301MT.ShowDialog()
                genmMode = genmModeBack

                subSetFocus_KeyControl()

                chk原価変更.Checked = False

            Case F新規
                ' New mode: reinitialises the key controls, sets the colours and clears the slip
                ' number; the cost-change period runs from the txtSDate text to today, formatted
                ' yyyy/MM/dd.
                Call subInit_KeyControl(True)

                genmMode = 処理Mode.新規
                sub処理区分画面設定(genmMode)
                txtDenp.Text = ""

                lbl原価DateStart.Text = txtSDate.Text
                lbl原価DateEnd.Text = Today.ToString("yyyy/MM/dd")

                ' There is no existing slip to look up in new mode, so search is disabled before
                ' subFkey_Function applies the flags.
                mblnFkeyUse(F検索) = False

                subFkey_Function()

                subSetFocus_KeyControl()

            Case F変更
                Dim frmPass As FrmPassWard.frmPassW = Nothing
                ' A password dialog appears only when the change-password setting is above 0; with
                ' the setting at 0, OrElse stops frmPass (still Nothing) from being read.
                If 0 < gintIni伝票変更Pass Then
                    frmPass = New FrmPassWard.frmPassW
                    frmPass.ShowDialog()
                End If

                If 0 = gintIni伝票変更Pass OrElse frmPass.DialogResult = Windows.Forms.DialogResult.Yes Then
                    genmMode = 処理Mode.変更
                    sub処理区分画面設定(genmMode)
                    ' Search is enabled so the slip to be changed can be looked up.
                    mblnFkeyUse(F検索) = True

                    subFkey_Function()
                    subSetFocus_KeyControl()
                End If

            Case F削除
                Dim frmPass As FrmPassWard.frmPassW = Nothing
                ' Follows the same password rule as change mode, but uses the delete-password
                ' setting; delete mode also unchecks the cost-change box.
                If 0 < gintIni伝票削除Pass Then
                    frmPass = New FrmPassWard.frmPassW
                    frmPass.ShowDialog()
                End If
                If 0 = gintIni伝票削除Pass OrElse frmPass.DialogResult = Windows.Forms.DialogResult.Yes Then
                    genmMode = 処理Mode.削除
                    sub処理区分画面設定(genmMode)
                    mblnFkeyUse(F検索) = True

                    subFkey_Function()
                    subSetFocus_KeyControl()

                    chk原価変更.Checked = False
                End If

            Case Fモニター, F印刷
                ' The combo index is 0-based, so intKUBN becomes the 1-based kind number.
                Dim intKUBN As Integer = cboKUBUN.SelectedIndex + 1
                Dim blnMonitor As Boolean = False
                ' F4 (モニター) sets the monitor flag and F9 (伝票印刷) leaves it off. The flag goes to
                ' both SQL builders and to fncPrint.
                If e = Fモニター Then
                    blnMonitor = True
                End If

                ' Kinds above 4 are shifted by 6 so that intKUBN matches the slip kind codes:
                ' index 1 gives 2, and index 5 gives 6 + 6 = 12.
                If 4 < intKUBN Then
                    intKUBN = intKUBN + 6     '帳票振り分け
                End If

                Dim strSQL As String
                ' New mode prints by store from txtTenpo; the other modes print only the slip
                ' currently shown in mrsMeisai, and stop with a message if nothing has been
                ' loaded.
                If genmMode = 処理Mode.新規 Then
                    strSQL = fncMakePrintSQL(fncCheck_CInt(txtTenpo.Text), blnMonitor)
                Else
                    If mrsMeisai.RowCount < 1 Then
                        Dim strM As String
                        strM = "印刷する伝票データを検索、選択し、 表示してから行います。"
                        MessageBox.Show(strM, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        strSQL = fncMakeNowSQL(blnMonitor)
                    End If
                End If

                Me.Cursor = Cursors.WaitCursor

                Dim blnPrint As Boolean = fncPrint(CntFP, strSQL, intKUBN, blnMonitor)

                ' Only a successful print in new mode calls fncUpdatePrintFlg; judging by the
                ' F印刷ｸﾘｱ messages, that call updates the printed flag.
                If blnPrint And genmMode = 処理Mode.新規 Then
                    fncUpdatePrintFlg(CntFP)
                End If

                Me.Cursor = Cursors.Default

                ' Resets progress-bar slot 0 and clears the status message whether or not the
                ' print succeeded.
                CntFP.mcntFPintPbar(0) = 0
                CntFP.cntsubFP_Disp(6)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                subSetFocus_KeyControl()

            Case F商品
                ' mblnFlagMT1210 stays True only while the product dialog is open; the dialog gets
                ' the current store and mlngLostJan.
                mblnFlagMT1210 = True
                CntFP.cntsubFP_Focus(10)

                Dim frm1210 As FrmH1210MT = New FrmH1210MT(gobjCommDB, gstrPGMID)

                frm1210.gintInTenpo = fncCheck_CInt(txtTenpo.Text)
                frm1210.glngInJan = mlngLostJan
                frm1210.ShowDialog()

                Me.Refresh()
                mblnFlagMT1210 = False
                Me.ActiveControl = mrsMeisai

            Case F検索
                ' Search acts only in change or delete mode; the slip header and its details must
                ' both load before anything is shown.
                If genmMode = 処理Mode.変更 Or genmMode = 処理Mode.削除 Then
                    If fnc検索_FrmDENP_GET() = True Then
                        If gobjSITZ.FncSITZ_DATA_Get() = True Then
                            ' A SEQ of 0 means no linked transfer slip; fnc実行処理 tests SEQ > 0 to
                            ' decide whether to update a transfer.
                            gobjIDOTZ.mudtKey.intSEQ = 0

                            ' intEXDATE holds the SEQ of the linked transfer slip, which fnc実行処理
                            ' stores there when it inserts one.
                            If gobjSITZ.mudtT.intEXDATE > 0 Then
                                '移動伝票情報を取得する
                                gobjIDOTZ.mintKaisya = gintIni会社
                                With gobjIDOTZ

                                    .mudtKey.intKAISYA = gintIni会社
                                    .mudtKey.intS_DATE = gobjSITZ.mudtKey.intS_DATE
                                    ' The transfer key uses the slip's store + 800 as the store
                                    ' and the original store as ATEN; for example, store 12 gives
                                    ' 812 with ATEN 12.
                                    .mudtKey.intTENPO = gobjSITZ.mudtKey.intTENPO + 800
                                    .mudtKey.intKUBN = 1
                                    .mudtKey.intATEN = gobjSITZ.mudtKey.intTENPO
                                    .mudtKey.intSEQ = gobjSITZ.mudtT.intEXDATE
                                    .mudtKey.intDDATE = gobjSITZ.mudtKey.intDDATE
                                    .mudtKey.intDENP = gobjSITZ.mudtKey.intDENP

                                End With
                                ' If the transfer cannot be read, SEQ goes back to 0 so the slip
                                ' is treated as having no transfer.
                                If gobjIDOTZ.FncIdotz_DATA_Get() = False Then
                                    '移動Dataが取得出来ない場合
                                    gobjIDOTZ.mudtKey.intSEQ = 0
                                End If
                            End If

                            Call sub表示_1仕入伝票()
                        End If
                    End If
                End If

            Case F実行
                ' mblnDoubleAction is set True inside fnc実行処理 and cleared below after it returns,
                ' so a repeated F実行 during a run exits here.
                If mblnDoubleAction Then
                    Exit Sub
                End If
                '合計をブラックする
                lblTDkei.ForeColor = Color.Black
                lblTDkei.Refresh()

                ' After a successful run, new mode also clears the slip number before the screen
                ' is reinitialised.
                If fnc実行処理(genmMode) Then
                    If genmMode = 処理Mode.新規 Then
                        txtDenp.Text = ""
                        txtDenp.Refresh()
                    End If

                    Call sub画面初期化(False)

                    gblnFlgGuidMsg残す = True
                    subSetFocus_KeyControl()
                End If
                mblnDoubleAction = False

            Case F担当
                mblnChk_Cancel = False
                ' Reopens the master lookup with -14, the same call subTANTO_Get makes after a
                ' failed staff check.
                fnc検索ByMasterGet(-14, Nothing)
                CntFP.cntsubFP_Disp(1)

                subSetFocus_KeyControl()

            Case F印刷ｸﾘｱ
                Dim strMsg As String
                Dim R As DialogResult

                strMsg = "伝票印刷対象となっているデータを" & vbNewLine & "　　印刷対象外に変更します。よろしいですか？"
                ' The default button is No (Button2); the result of the flag update is reported in
                ' the status area.
                R = MessageBox.Show(strMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                       MessageBoxDefaultButton.Button2)
                If R = DialogResult.Yes Then
                    If fncUpdatePrintFlg(CntFP) Then
                        CntFP.mcntFPstrMsg = " 伝票印刷対象データを対象外に変更しました"
                    Else
                        CntFP.mcntFPstrMsg = " 印刷済フラグの更新処理に失敗しました"
                    End If

                    CntFP.cntsubFP_Disp(5)
                    CntFP.Refresh()
                End If
                CntFP.cntsubFP_Disp(1)

            Case F設定
                Dim frmSET As frmH0302MT_設定 = New frmH0302MT_設定
                frmSET.ShowDialog()

                ' On Yes, the item definitions are saved to the XML file first, then read back,
                ' mapped to item data and applied to the screen, in that order so the reload sees
                ' what was just written.
                If frmSET.DialogResult = DialogResult.Yes Then
                    subSaveMyXML()

                    subXml_画面定義_Read()

                    subXml_to_項目Data()

                    sub画面項目セット処理()

                    Call sub画面初期化(True)
                End If

                frmSET = Nothing
                CntFP.cntsubFP_Disp(1)
                subSetFocus_KeyControl()

            Case F履歴
                CntFP.cntsubFP_Focus(7)

                '仕入履歴表示
                Dim frmA As New Frm商品仕入履歴.mFrm商品仕入履歴

                With frmA
                    .CommDB = gobjCommDB
                    .intTenpo = fncCheck_CInt(txtTenpo.Text)
                    .lngJAN = mlngLostJan
                    .intSyohnTenpoLock = gintSyohnTenpoLock
                    .intSyoriTenpo = gintIni処理店舗
                    .intMyTenpo = fncCheck_CInt(txtTenpo.Text)
                End With
                frmA.ShowDialog()
                Me.Refresh()
                CntFP.cntsubFP_Disp(1)
                Me.ActiveControl = mrsMeisai
        End Select

    End Sub


    ''' <summary>
    ''' Overwrites the file (append False) with the system default encoding. Twelve item definitions
    ''' from gudt項目Data0302 are flattened by fncMake1Line into mXml画面定義, and then the whole object
    ''' is serialised; other members such as XmlTANTO are written with their current values.
    ''' </summary>
    Private Sub subSaveMyXML()
        Dim strFileName As String = gstrAPL_PATH & C_FILE_MyXML  'XMLに保存するファイル

        '新規のMyXMLファイルを作る
        Dim writingFile As New System.IO.StreamWriter(strFileName, False, Encoding.Default)

        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(frmH0302MT.XmlData))

        mXml画面定義.Xml区分 = fncMake1Line(gudt項目Data0302(KeyCtrl.区分))
        mXml画面定義.Xml委託仕入 = fncMake1Line(gudt項目Data0302(KeyCtrl.委託仕入))
        mXml画面定義.Xml特売仕入 = fncMake1Line(gudt項目Data0302(KeyCtrl.特売仕入))
        mXml画面定義.Xml伝票印刷 = fncMake1Line(gudt項目Data0302(KeyCtrl.伝票印刷))
        mXml画面定義.Xml店舗 = fncMake1Line(gudt項目Data0302(KeyCtrl.店舗))
        mXml画面定義.Xml仕入先 = fncMake1Line(gudt項目Data0302(KeyCtrl.仕入先))
        mXml画面定義.Xml担当者 = fncMake1Line(gudt項目Data0302(KeyCtrl.担当者))
        mXml画面定義.Xml備考 = fncMake1Line(gudt項目Data0302(KeyCtrl.備考))
        mXml画面定義.Xml帳合先 = fncMake1Line(gudt項目Data0302(KeyCtrl.帳合先))
        mXml画面定義.Xml処理日付 = fncMake1Line(gudt項目Data0302(KeyCtrl.処理日付))
        mXml画面定義.Xml伝票日付 = fncMake1Line(gudt項目Data0302(KeyCtrl.伝票日付))
        mXml画面定義.Xml伝票番号 = fncMake1Line(gudt項目Data0302(KeyCtrl.伝票番号))

        serializer.Serialize(writingFile, mXml画面定義)
        writingFile.Close()

    End Sub
    ''' <summary>
    ''' Sets the form, key-panel and tail-panel colours and the mode label for the given mode; the
    ''' detail grid is read-only only in delete mode.
    ''' </summary>
    Private Sub sub処理区分画面設定(ByVal enmMode As 処理Mode)

        Select Case enmMode
            Case 処理Mode.新規
                Me.BackColor = gcolB新規
                pnlKey.BackColor = gcolB新規
                pnlTAIL.BackColor = gcolB新規
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF新規
                lbl処理区分.Text = gstr新規処理
                mrsMeisai.ReadOnly = False

            Case 処理Mode.変更
                Me.BackColor = gcolB変更
                pnlKey.BackColor = gcolB変更
                pnlTAIL.BackColor = gcolB変更
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF変更
                lbl処理区分.Text = gstr変更処理
                mrsMeisai.ReadOnly = False
                '印刷チェック
                chkPrint.Checked = CBool(gudt項目Data0302(KeyCtrl.伝票印刷).strNewSet) And chkPrint.Visible

            Case 処理Mode.削除
                Me.BackColor = gcolB削除
                pnlKey.BackColor = gcolB削除
                pnlTAIL.BackColor = gcolB削除
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF削除
                lbl処理区分.Text = gstr削除処理
                mrsMeisai.ReadOnly = True

        End Select


    End Sub
    ''' <summary>
    ''' Fills mblnFkeyUse for the mode and applies it through subFkey_Function. New mode leaves only
    ''' cancel and execute enabled among the keys set here, and does not touch Fモニター.
    ''' </summary>
    Private Sub sub処理区分Fkey設定(ByVal enmMode As 処理Mode)

        Select Case enmMode
            Case 処理Mode.新規
                mblnFkeyUse(F終了) = False
                mblnFkeyUse(F中止) = True
                mblnFkeyUse(Fフリー) = False
                mblnFkeyUse(F新規) = False
                mblnFkeyUse(F変更) = False
                mblnFkeyUse(F削除) = False
                mblnFkeyUse(F印刷) = False
                mblnFkeyUse(F検索) = False
                mblnFkeyUse(F実行) = True
                mblnFkeyUse(F担当) = False
                mblnFkeyUse(F設定) = False

            Case 処理Mode.変更, 処理Mode.削除
                mblnFkeyUse(F終了) = False
                mblnFkeyUse(F中止) = True
                ' Indexes 1 and 5 are the transfer kinds, for which the monitor key is off.
                If cboKUBUN.SelectedIndex = 1 Or cboKUBUN.SelectedIndex = 5 Then
                    mblnFkeyUse(Fモニター) = False
                Else
                    mblnFkeyUse(Fモニター) = True
                End If

                mblnFkeyUse(Fフリー) = False
                mblnFkeyUse(F新規) = False
                mblnFkeyUse(F変更) = False
                mblnFkeyUse(F削除) = False
                mblnFkeyUse(F印刷) = True
                mblnFkeyUse(F検索) = False
                mblnFkeyUse(F実行) = True
                mblnFkeyUse(F担当) = False
                mblnFkeyUse(F設定) = False

        End Select

        ' When gint返品DDATE is 1, kinds at index 1, 2, 3 and 5 lose both monitor and print,
        ' overriding the mode settings above.
        If gint返品DDATE = 1 AndAlso (cboKUBUN.SelectedIndex = 1 _
                                    Or cboKUBUN.SelectedIndex = 2 _
                                    Or cboKUBUN.SelectedIndex = 3 _
                                    Or cboKUBUN.SelectedIndex = 5) Then

            mblnFkeyUse(Fモニター) = False
            mblnFkeyUse(F印刷) = False
        End If

        subFkey_Function()

    End Sub

    ''' <summary>
    ''' mblnERR_On starts True, and only subTANTO_OK clears it. The staff code is read from CntHP
    ''' slot 8 with CLng, so that slot must hold numeric text.
    ''' </summary>
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)
        Dim lngTANTO As Long

        mblnERR_On = True
        If mblnChk_Cancel = False Then
            lngTANTO = CLng(CntHP.mcntHP_NAME(8))
            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = lngTANTO
            If gobjTanto.fncTANTO_Check = True Then
                ' blnCheck False accepts the staff member without a password, as does a stored
                ' password of 0; otherwise the entered password must match.
                If blnCheck = False Then
                    Call subTANTO_OK(lngTANTO)
                ElseIf gobjTanto.mintPassWord = 0 Then
                    Call subTANTO_OK(lngTANTO)
                Else
                    gobjPassWord.ShowDialog()
                    If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then

                        Call subTANTO_OK(lngTANTO)

                    Else
                        Dim strM As String
                        strM = "パスワードが違います。" & mXml画面定義.XmlTANTO & "入力できません"
                        MessageBox.Show(strM, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        mblnERR_On = True
                        fnc検索ByMasterGet(-14, Nothing)

                    End If
                End If
            Else
                ' An unknown code writes the not-registered text into the name slot and reopens
                ' the lookup.
                CntHP.mcntHP_NAME(9) = mXml画面定義.XmlTANTO & "未登録"
                mblnERR_On = True

                fnc検索ByMasterGet(-14, Nothing)
            End If
        End If

        '担当者画面表示
        CntHP.mcntHP_Disp()

        ' Resetting the cancel flag means a cancel suppresses only one check.
        mblnChk_Cancel = False
    End Sub
    Private Sub subTANTO_OK(ByVal lngTANTO As Long)
        ' Pads the code to five digits (42 becomes "00042") and copies the name, the global staff
        ' code and the level.
        CntHP.mcntHP_NAME(8) = Format((lngTANTO), "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel
        mblnERR_On = False

    End Sub

    ''' <summary>
    ''' Runs the checks in order and returns False (the default) at the first one that fails,
    ''' leaving mblnDoubleAction for the caller to clear. It then builds the slip data and writes it
    ''' either through the transfer path or the ordinary path; the cost change runs only when the
    ''' ordinary path succeeds.
    ''' </summary>
    Private Function fnc実行処理(ByVal enmMode As 処理Mode) As Boolean
        Dim strMsg As String = ""
        Dim strKind As String = ""
        Dim R As DialogResult
        Dim intKey_UPDATE As Integer
        Dim intZaiko As Integer
        Dim lngGT As Long           '合計額

        lngGT = fncCheck_CLng(txtGoukei.Text)

        mblnDoubleAction = True

        ' The grid's last row is not counted as detail (see mintM_udt_Max = RowCount - 1), so a
        ' count of 1 means no detail lines were entered.
        If mrsMeisai.RowCount = 1 Then
            strMsg = "データが完全に入力されていません。 処理を中止します。"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        End If

        If enmMode <> 処理Mode.削除 Then
            ' Delete mode skips the header key check.
            If fncCheck_HeddaKeyValue() = False Then
                Exit Function
            End If
        End If

        '伝票合計額による確認を行う
        If gintIni合計検証 Then
            If lngGT <> mlng総合計額 Then
                strMsg = "伝票合計額が計算額と異なります。" & vbNewLine _
                        & "      処理を中止します。"
                MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtGoukei.Focus()
                Exit Function
            End If
        End If

        If enmMode = 処理Mode.新規 Then
            ' A new slip must not match any existing one.
            If fncGetDenpCount(True) > 0 Then
                strMsg = "既にこの伝票はあります。 処理を中止します。"
                MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
        End If

        If enmMode = 処理Mode.変更 Then
            If gblnUpdateHedda = True Then
                ' When the header has changed, the slip being edited counts once, so only a count
                ' above 1 means a clash.
                If fncGetDenpCount(True) > 1 Then
                    strMsg = "既にこの伝票はあります。 処理を中止します。"
                    MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
        End If

        '原価変更の処理
        If (gint原価変更 = 1 AndAlso chk原価変更.Checked) And (genmMode <> 処理Mode.削除) Then
            ' Both cost-period dates must parse as dates before a cost change is attempted.
            If Not IsDate(lbl原価DateStart.Text) Or Not IsDate(lbl原価DateEnd.Text) Then
                strMsg = "原価適用日付の値が正しくありません。 処理を中止します。"
                MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
        End If

        ' strKind stays empty when no confirmation is configured, so the status text then reads
        ' only " 実行中・・・".
        If gblnIni実行chk Then
            Select Case enmMode
                Case 処理Mode.新規
                    strKind = "　新規登録処理　"

                Case 処理Mode.変更
                    strKind = "　変更登録処理　"

                Case 処理Mode.削除
                    strKind = "　削除処理　"
            End Select

            strMsg = strKind & "を実行してもいよろしいですか？　"
            R = MessageBox.Show(strMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If R = DialogResult.No Then
                Exit Function
            End If
        End If
        CntFP.mcntFPstrMsg = strKind & " 実行中・・・"
        CntFP.cntsubFP_Disp(5)

        CntFP.Refresh()

        'Data作成
        If fncMake仕入Data(genmMode) < 0 Then
            strMsg = "実行時のデータチェックで失敗しました。 処理を中止します。"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
            Exit Function
        End If

        Dim blnOK As Boolean
        Dim blnIdouDenp As Boolean
        Dim blnHacyu As Boolean
        Dim udtKey As clsSITZ.ClsSITZ.Data_Key

        With gobjSITZ
            .mintTNMTNO = gintIni端末
            ' With Option Strict Off, the staff text converts implicitly to the numeric field.
            .mlngTANTO = txtTanto.Text
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID
            .mintM_udt_Max = mrsMeisai.RowCount - 1
            .mintMB_udt_Max = .mudtMB.Length - 1
            .mintM_Raed_Max = gintReadMax
            .mudtT = gudtGoukei
        End With

        ' Indexes 1 (02 返品) and 5 (12 現金返品) are transfer kinds.
        blnIdouDenp = cboKUBUN.SelectedIndex = 1 Or cboKUBUN.SelectedIndex = 5

        Dim intTenpo As Integer = fncCheck_CInt(txtTenpo.Text)
        ' The transfer path is taken only for a transfer kind entered in new mode at a store in
        ' the 800s.
        If (blnIdouDenp = True AndAlso intTenpo \ 100 = 8) And genmMode = 処理Mode.新規 Then

            blnHacyu = False
            intZaiko = 0
            Dim intIdoTenpo As Integer
            intIdoTenpo = intTenpo + 800       '店数追加
            ' Inside this block the store is always in the 800s, so the Mod 100 branch applies:
            ' 812 gives 12.
            If intTenpo \ 100 = 8 Then
                intIdoTenpo = intTenpo Mod 100
            End If

            ' Make移動Data returns an error text; any non-empty text aborts the run.
            strMsg = Make移動Data(intIdoTenpo, enmMode, intZaiko)
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                Exit Function
            End If

            Select Case enmMode
                Case 処理Mode.新規
                    If blnHacyu Then
                    Else
                        ' The transfer is inserted first so that its SEQ can be stored in the
                        ' slip's intEXDATE, which F検索 later uses to find the transfer.
                        blnOK = gobjIDOTZ.FncIdotz_Insert_Syori()
                        If blnOK Then
                            gobjSITZ.mudtT.intEXDATE = gobjIDOTZ.mudtKey.intSEQ
                            blnOK = gobjSITZ.FncSITZ_Insert_Syori()
                        End If
                    End If
                    strMsg = "伝票番号 :   " & txtDenp.Text & " を新規登録しました。"

                Case 処理Mode.変更
                    blnOK = gobjIDOTZ.FncIdotz_Update_Syori()
                    If blnOK Then
                        If blnHacyu Then
                            blnOK = gobjHACY.FncHACYU_Update_Syori()
                        Else
                            blnOK = gobjSITZ.FncSITZ_Update_Syori()
                        End If
                    End If
                    strMsg = "伝票番号 :   " & txtDenp.Text & " を変更登録しました。"

                Case 処理Mode.削除
                    blnOK = gobjIDOTZ.FncIdotz_Delete_Syori()

                    If blnHacyu Then
                        blnOK = gobjHACY.FncHACYU_Delete_Syori()
                    Else
                        blnOK = gobjSITZ.FncSITZ_Delete_Syori()
                    End If
                    strMsg = "伝票番号 :   " & txtDenp.Text & " を削除しました。"
            End Select

            ' Return blnOK skips the ordinary path, UpdateSyohn_H and the cost change.
            If blnOK Then
                CntFP.mcntFPstrMsg = strMsg
                CntFP.cntsubFP_Disp(5)
            Else
                strMsg = "伝票番号 :   " & txtDenp.Text & " の登録(削除)に失敗しました。"
                MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
            End If
            Return blnOK
        End If

        Select Case enmMode
            Case 処理Mode.新規
                '新規追加する -INSERT
                blnOK = gobjSITZ.FncSITZ_Insert_Syori()
                strMsg = "伝票番号 :   " & txtDenp.Text & " を新規登録しました。"

            Case 処理Mode.変更
                ' When the header key has changed, Check_JanBumon returns the first row whose
                ' product or department code is missing, or 0 if none is.
                If gblnUpdateHedda Then
                    intKey_UPDATE = Check_JanBumon()
                    udtKey = gobjSITZ.mudtKey
                    If intKey_UPDATE > 0 Then
                        blnOK = False
                        strMsg = intKey_UPDATE.ToString & " 行目の 商品コード 又は 部門コードが マスターに在りません。"
                        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        '更新時
                        gobjCommDB.pfcGetSirtzSEQ_999()
                        Dim lngsirtz999 As Integer = gobjCommDB.mintSirtzSEQ_999

                        'せりでは全部消してから、Insert
                        gobjSITZ.mudtKey = mudtReadKey
                        gobjSITZ.mintM_udt_Max = gintReadMax

                        blnOK = gobjSITZ.FncSITZ_Delete_Syori(False)
                        If blnOK Then
                            gobjSITZ.mudtKey = udtKey
                            gobjSITZ.mintM_udt_Max = mrsMeisai.RowCount - 1
                            blnOK = gobjSITZ.FncSITZ_Insert_NonCmmit(lngsirtz999)

                        End If

                        If blnOK Then
                            gobjSITZ.mtrnOracle.Commit()
                        End If

                    End If
                Else
                    blnOK = gobjSITZ.FncSITZ_Update_Syori()

                    ' A linked transfer (SEQ > 0 from F検索) is rebuilt and updated after the slip
                    ' update.
                    If blnOK And gobjIDOTZ.mudtKey.intSEQ > 0 Then
                        Make移動Data(0, enmMode, 0)
                        gobjIDOTZ.FncIdotz_Update_Syori()
                    End If
                End If
                ' fncUpdateHacyu0302 runs only while lblHDenpNM is visible.
                If lblHDenpNM.Visible Then
                    fncUpdateHacyu0302(enmMode)
                End If
                strMsg = "伝票番号 :   " & txtDenp.Text & " を変更登録しました。"

            Case 処理Mode.削除
                blnOK = gobjSITZ.FncSITZ_Delete_Syori()
                strMsg = "伝票番号 :   " & txtDenp.Text & " を削除しました。"

                If lblHDenpNM.Visible Then
                    fncUpdateHacyu0302(enmMode)
                End If
        End Select

        ' UpdateSyohn_H runs only for a successful new slip whose key kind is 1.
        If blnOK And enmMode = 処理Mode.新規 And gobjSITZ.mudtKey.intKUBN = 1 Then
            UpdateSyohn_H()
        End If

        If blnOK Then
            If (gint原価変更 = 1 AndAlso chk原価変更.Checked = True) _
                And genmMode <> 処理Mode.削除 Then

                Dim objDkin As New clsDKIN_UPDATE.MclsDkin_UpDate

                objDkin.mcnnMate = gobjCommDB.mcnnMate
                '商品データの転送
                ReDim objDkin.gSYOHN_Data(mlstDKIN.Count)
                mlstDKIN.CopyTo(objDkin.gSYOHN_Data, 1)

                With objDkin

                    .gintSyohn_Max = objDkin.gSYOHN_Data.Length - 1
                    .gblnHACYU = False
                    .gblnSIIRE = False
                    .gblnIDO = True
                    .gblnURIAGE = True
                    .gblnTORIOKI = True
                    .gblnTANA = True
                    .gblnZAIKO = True
                    .gblnSYOHN = False
                    .gintIni会社 = gintIni会社
                    .glng担当者 = glngIni担当者
                    .gintIni端末 = gintIni端末
                    .gstrPGMID = gstrPGMID

                End With

                ' A failed cost update only shows a message; the slip result in blnOK stays True.
                If objDkin.FncDKIN_Update_Main() <> True Then
                    strMsg = "原価の適用処理に失敗しました。"
                    MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                objDkin = Nothing
            End If

            CntFP.mcntFPstrMsg = strMsg
            CntFP.cntsubFP_Disp(5)
        Else

            strMsg = "伝票番号 :   " & txtDenp.Text & " の登録(削除)に失敗しました。"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)

        End If

        fnc実行処理 = blnOK
    End Function

    Private Sub txtUnsou_GotFocus(sender As Object, e As EventArgs) Handles txtUnsou.GotFocus
        ' Shows a prompt in the status area while the freight field has focus.
        CntFP.mcntFPstrMsg = "運送費を入力してください"
        CntFP.cntsubFP_Disp(5)

    End Sub


End Class
