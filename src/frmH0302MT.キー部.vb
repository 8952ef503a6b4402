' Header (key) area of the purchase slip entry form: it shows field guidance on focus, looks up
' and validates store, supplier, staff and account codes, and checks dates against a lock date and
' an allowed window. Enter on the slip number runs fncCheck_HeddaKeyValue, then either locks the
' keys for a new slip or loads an existing one for change or delete. fncGetSiireInfo copies the
' supplier's tax, ordering and rounding settings into shared globals that later entry uses. The
' module flag mblnChk_Cancel is raised while code sets or focuses fields, so the validation
' handlers and fncGetNM skip their checks during that time. The type selector relabels the detail
' grid columns for cost or selling-price discounts.
Imports NnsTextBox
Imports clsSIIRE
Imports clsBUMON
Imports clsSYOHN
Imports clsSYCATA
Imports clsEOSCD
Imports clsCommDB
Imports clsTANTO
Imports clsHACY
Imports clsIDOT
Imports clsSETMF
Imports clsSITZ
Imports clsTAXMF
Imports clsTENPO
Imports clsDKIN_UPDATE
Imports GrapeCity.Win.MultiRow
Partial Public Class frmH0302MT
    Inherits Form

#Region " HeddaControl_GotFocus "
    Private Sub HeddaControl_GotFocus(sender As Object, e As System.EventArgs) _
                                    Handles txtDenp.GotFocus,
                                            txtDDate.GotFocus, txtSDate.GotFocus, txtTenpo.GotFocus, txtTanto.GotFocus,
                                            txtTyouai.GotFocus, txtBiko.GotFocus,
                                            txtSiire.GotFocus, chkTOKUBAI.GotFocus,
                                            chkItaku.GotFocus, chkPrint.GotFocus, cboKUBUN.GotFocus

        Dim intIndex As Integer

        ' The guidance-message flag is consumed by a single focus event. That event keeps the
        ' current message, and the next focus event shows its own guidance again.
        If gblnFlgGuidMsg残す = True Then
            gblnFlgGuidMsg残す = False
            Return
        End If

        ' Each header control's Tag holds its index into gudt項目Data0302. A control without a
        ' numeric Tag would fail this conversion.
        intIndex = CInt(CType(sender, Control).Tag)

        CntFP.mcntFPstrMsg = gudt項目Data0302(intIndex).strMemo1
        CntFP.cntsubFP_Disp(5)

        ' Only check boxes are highlighted here. Nothing in this handler resets the orange colour.
        If CType(sender, Control).GetType Is GetType(CheckBox) Then
            CType(sender, Control).BackColor = Color.Orange
        End If
    End Sub
#End Region


    '********************************************************
    '*　処理概要：Rowﾍｯﾀﾞｰ上での Enter_KEY　処理
    '********************************************************
#Region "Rowﾍｯﾀﾞｰ上での Enter_KEY　処理"
    Private Sub subNextCtrl_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
                                         Handles chkItaku.KeyDown, chkPrint.KeyDown, cboKUBUN.KeyDown, chkTOKUBAI.KeyDown

        If (e.KeyCode = Keys.Enter) Then
            ' This moves forward in tab order, counting only tab stops, looking into nested
            ' containers and wrapping at the end, so Enter acts like Tab on these controls.
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub

#End Region

#Region " txtDenp_KeyDown "
    Private Sub txtDenp_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
                                            Handles txtDenp.KeyDown

        Dim strMsg As String = ""
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' A blank slip number is filled with the sequence value that gobjCommDB fetches, so the
        ' required-field check below sees a number.
        If txtDenp.Text = "" Then
            gobjCommDB.pfcGetSirtzSEQ_999()
            txtDenp.Text = gobjCommDB.mintSirtzSEQ_999.ToString
            txtDenp.Refresh()
        End If
        '必須入力項目をチェックする
        If Not fncCheck_HeddaKeyValue() Then Exit Sub

        'チェックコードの元になる情報を取得する
        If genmMode = 処理Mode.新規 Then

            ' In new mode, an existing slip with the same key aborts the entry. The argument tells
            ' the count to include the processing date unless gblnNonCheckS_DATE is set.
            If 0 < fncGetDenpCount(Not gblnNonCheckS_DATE) Then
                strMsg = "既にこの伝票はあります。 処理を中止します。"
                MessageBox.Show(strMsg, "確認",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                Exit Sub
            End If

        End If

        txtUnsou.Enabled = True
        txtNEBIK.Enabled = True

        ' Manual tax entry is allowed only when the supplier has a tax class and is not
        ' tax-inclusive. lblSOUGAKU holds the tax-inclusive marker set by fncGetSiireInfo.
        If gintTAXKUBN > 0 And lblSOUGAKU.Text = "" Then
            txtTAX.Enabled = True
        Else
            txtTAX.Enabled = False
        End If
        '各処理モード別処理
        Select Case genmMode
            Case 処理Mode.新規
                sub処理区分Fkey設定(genmMode)
                'Key [区分]、NonEnableにする
                cboKUBUN.Enabled = False
                ' Once a new slip is started, store, supplier and consignment are locked, because
                ' the detail lines depend on them.
                Me.txtTenpo.Enabled = False
                Me.cboTenpo.Enabled = False
                Me.txtSiire.Enabled = False
                Me.cboSiire.Enabled = False
                Me.chkItaku.Enabled = False

                '行の初期化
                If mrsMeisai.RowCount = 0 Then
                    ' An empty grid gets one row and the cursor is placed on its first tab-order
                    ' cell, so entry can begin at once.
                    mrsMeisai.RowCount = 1
                    SelectionActions.MoveToFirstCellByTabOrder.Execute(mrsMeisai)
                End If
                mrsMeisai.Focus()

                '*******************************************************************************************
            Case 処理Mode.変更, 処理Mode.削除
                ' In change or delete mode the slip is loaded only when the grid is empty. A
                ' second Enter just returns focus to the details.
                If mrsMeisai.RowCount = 0 Then
                    If fncGet_1仕入伝票(False) Then
                        'すでに移動ずみの伝票は全て削除させない.--.02.18
                        gobjIDOTZ.mudtKey.intSEQ = 0
                        If gobjSITZ.mudtT.intEXDATE > 0 Then
                            gobjIDOTZ.mintKaisya = gintIni会社
                            With gobjIDOTZ
                                .mudtKey.intKAISYA = gintIni会社
                                .mudtKey.intS_DATE = gobjSITZ.mudtKey.intS_DATE
                                ' The transfer key uses the store code plus 800 as its store and
                                ' the original store as its destination. For store 12 this gives
                                ' 812 with destination 12, and the slip's intEXDATE is used as the
                                ' sequence.
                                .mudtKey.intTENPO = gobjSITZ.mudtKey.intTENPO + 800
                                .mudtKey.intKUBN = 1
                                .mudtKey.intATEN = gobjSITZ.mudtKey.intTENPO
                                .mudtKey.intSEQ = gobjSITZ.mudtT.intEXDATE
                                .mudtKey.intDDATE = gobjSITZ.mudtKey.intDDATE
                                .mudtKey.intDENP = gobjSITZ.mudtKey.intDENP

                                ' A failed lookup resets the sequence to 0, so the form treats the
                                ' slip as having no linked transfer.
                                If gobjIDOTZ.FncIdotz_DATA_Get() = False Then
                                    gobjIDOTZ.mudtKey.intSEQ = 0
                                End If
                            End With
                        End If
                        Call sub表示_1仕入伝票()
                    End If
                Else
                    mrsMeisai.Focus()
                End If
        End Select

    End Sub
#End Region


#Region " txtTenpo_Validated "
    Private Sub txtTenpo_Validated(sender As Object, e As System.EventArgs) Handles _
                                                      txtTenpo.Validated
        lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
        lblTenpoNM.Refresh()
        ' The transfer-destination display depends on the store, so it is refreshed after every
        ' store change.
        Call Disp移動先店舗()
    End Sub
#End Region

#Region " txtSiire_Validated "
    Private Sub txtSiire_Validated(sender As Object, e As System.EventArgs) Handles _
                                            txtSiire.Validated
        ' fncGetSiireInfo leaves the labels alone when the supplier is not found, so this handler
        ' marks it unregistered and clears the tax-inclusive marker.
        If fncGetSiireInfo(fncCheck_CInt(txtSiire.Text)) = False Then
            lblSiireNM.Text = "未登録"
            lblSOUGAKU.Text = ""
        End If
    End Sub
#End Region

#Region " txtTanto_Validated "
    Private Sub txtTanto_Validated(sender As Object, e As System.EventArgs) Handles _
                                            txtTanto.Validated
        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
        lblTantoNM.Refresh()
    End Sub
#End Region

#Region " txtTyouai_Validated "
    Private Sub txtTyouai_Validated(sender As Object, e As System.EventArgs) Handles _
                                            txtTyouai.Validated
        lblTyouaiNM.Text = fncGetNM_MyTable(gdtbTYOUAI, fncCheck_CInt(txtTyouai.Text))
        lblTyouaiNM.Refresh()
        ' Code 0 means no account, so only a nonzero code that is not found turns the label red.
        If txtTyouai.Text <> "0" And lblTyouaiNM.Text = "未登録" Then
            lblTyouaiNM.BackColor = Color.Red
        Else
            ' When an account that was red becomes valid on an existing slip with rows, the detail
            ' error check runs again. It runs only if store and supplier are also registered. The
            ' colour test must come before the reset below.
            If genmMode = 処理Mode.変更 And 0 < mrsMeisai.RowCount And lblTyouaiNM.BackColor = Color.Red Then
                If lblTenpoNM.Text <> "未登録" And lblSiireNM.Text <> "未登録" Then
                    Call subCheckUpdateMeisaiErr()
                End If
            End If
            lblTyouaiNM.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
        End If

    End Sub
#End Region

#Region " txtSDATE_Validated "
    Private Sub txtSDate_Validated(sender As Object, e As System.EventArgs) Handles _
                                            txtSDate.Validated
        Dim strMsg As String
        Dim dtmStart As DateTime
        Dim dtmEnd As DateTime
        Dim dtmData As DateTime


        'EnableLockDateが設定されており、Fkey F9ではない場合
        If gblnEnableLockDate_SDate And
                0 < gintLockDate AndAlso
                fncCheck_CInt(txtSDate.Text) <= gintLockDate _
                AndAlso mblnChk_Cancel = False Then
            strMsg = "仕入ロック日 " & Format(gintLockDate, "0000/00/00") & " 以前は入力出来ません"
            MessageBox.Show(strMsg, "確認",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
            txtSDate.Focus()
        End If

        ' gintCheckS_DATE is a month count. With 2, a date more than two months before or after
        ' today raises a warning. A value of 0 turns the check off, and text that is not a date
        ' skips it.
        If 0 < gintCheckS_DATE Then
            If IsDate(txtSDate.Text) Then
                dtmStart = Today.AddMonths(-1 * gintCheckS_DATE)
                dtmEnd = Today.AddMonths(gintCheckS_DATE)
                dtmData = txtSDate.Text
                If dtmData < dtmStart Or dtmEnd < dtmData Then
                    strMsg = "入力の処理日付が本日より " + StrConv(gintCheckS_DATE.ToString, VbStrConv.Wide) _
                                    + "ヶ月以上違います" _
                                    + vbNewLine + vbNewLine + "                ご確認ください"
                    MessageBox.Show(strMsg, "確認",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
                    txtSDate.Focus()
                End If
            End If
        End If
    End Sub
#End Region

#Region " txtDDATE_Validated "
    Private Sub txtDDate_Validated(sender As Object, e As System.EventArgs) Handles _
                                            txtDDate.Validated
        Dim strMsg As String
        Dim dtmStart As DateTime
        Dim dtmEnd As DateTime
        Dim dtmData As DateTime

        'EnableLockDateが設定されており、Fkey F9ではない場合
        If gblnEnableLockDate_DDate And
            0 < gintLockDate AndAlso
            fncCheck_CInt(txtDDate.Text) <= gintLockDate AndAlso
            mblnChk_Cancel = False Then
            strMsg = "仕入ロック日 " & Format(gintLockDate, "0000/00/00") & " 以前は入力出来ません"
            MessageBox.Show(strMsg, "確認",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
            txtDDate.Focus()
        End If

        If 0 < gintCheckDDATE Then
            If IsDate(txtDDate.Text) Then
                dtmStart = Today.AddMonths(-1 * gintCheckDDATE)
                dtmEnd = Today.AddMonths(gintCheckDDATE)
                dtmData = txtDDate.Text
                If dtmData < dtmStart Or dtmEnd < dtmData Then
                    strMsg = "入力の伝票日付が本日より " + StrConv(gintCheckDDATE.ToString, VbStrConv.Wide) _
                                    + "ヶ月以上違います" _
                                    + vbNewLine + vbNewLine + "                ご確認ください"

                    MessageBox.Show(strMsg, "確認",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
                    txtDDate.Focus()
                End If
            End If
        End If
    End Sub
#End Region


#Region " fncGetSiireInfo "
    Private Function fncGetSiireInfo(ByVal intSiire As Integer) As Boolean
        Dim blnFind As Boolean = False

        ' The supplier buffer is cut to a single element holding the company and code key.
        ' fnc仕入先_get reports whether it was found and fills that element.
        ReDim gobjSiire.mudtSIIRE(0)
        gobjSiire.mudtSIIRE(0).mintKAISYA = gintIni会社
        gobjSiire.mudtSIIRE(0).mintCD = intSiire
        blnFind = gobjSiire.fnc仕入先_get()
        If blnFind = True Then
            lblSiireNM.Text = gobjSiire.mudtSIIRE(0).mstrNM.TrimEnd
            lblSOUGAKU.Text = ""
            ' A value of 1 in mintSOUGAKU marks the supplier as tax-inclusive. The text "内税" is
            ' what the tax-entry checks compare against an empty label.
            If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 1 Then
                lblSOUGAKU.Text = "内税"
            End If
            ' These globals carry the supplier's tax class, tax rounding, ordering class and
            ' method, and cost and selling-price rounding into later calculations. They keep the
            ' previous supplier's values when the lookup fails.
            gintTAXKUBN = gobjSiire.mudtSIIRE(0).mintTAXKUBN
            gintTAXCOMP = gobjSiire.mudtSIIRE(0).mintTAXCOMP
            gint発注区分 = gobjSiire.mudtSIIRE(0).mintHAKUBN
            gint発注方法 = gobjSiire.mudtSIIRE(0).mintHAHOU
            gintRound原価 = gobjSiire.mudtSIIRE(0).mintDKEI_COMP
            gintRound売価 = gobjSiire.mudtSIIRE(0).mintUKEI_COMP

            txtTyouai.Text = gobjSiire.mudtSIIRE(0).mintCYOUAI.ToString
            lblTyouaiNM.Text = fncGetNM_MyTable(gdtbTYOUAI, gobjSiire.mudtSIIRE(0).mintCYOUAI)
            ' The account code comes from the supplier, and the account handler is called directly
            ' so its red marking and detail recheck run. It gets Nothing as the event argument.
            Call txtTyouai_Validated(txtTyouai, Nothing)

            lblSiireNM.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End If
        ' Freight and discount are enabled, and the tax box is re-evaluated whether or not the
        ' supplier was found.
        txtUnsou.Enabled = True
        txtNEBIK.Enabled = True

        If gintTAXKUBN > 0 And lblSOUGAKU.Text = "" Then
            txtTAX.Enabled = True
        Else
            txtTAX.Enabled = False
        End If

        lblSiireNM.Refresh()
        lblSOUGAKU.Refresh()
        Return blnFind
    End Function
#End Region

#Region " fncGetNM "
    Private Function fncGetNM(ByVal bln未登録_許可 As Boolean,
                              ByVal sender As Object, ByRef strNM As String, ByVal dtb As DataTable) As Integer

        'Return RTN
        '-1 : キー値未登録
        ' 0 : キー値エラー
        ' 1 : 正常

        Dim RTN As Integer
        ' fncGetNM returns the status code, writes the found name into strNM and sets mblnERR_On
        ' for the caller.
        Dim objKey As Object
        Dim strFindNM As String
        Dim txt As NnsTextBox.NnsTextBox

        txt = CType(sender, NnsTextBox.NnsTextBox)
        strFindNM = ""
        RTN = 0
        ' The error flag starts raised and stays raised for an empty field. When a cancel is
        ' pending or the text box already reports an error, the check is skipped with a result of
        ' 0.
        mblnERR_On = True
        If Not (mblnChk_Cancel Or txt.NnsErrValue) Then

            If txt.Text = "" Then
                txt.Focus()
                mblnERR_On = True
            Else
                objKey = txt.Text
                strFindNM = fncGetNM_MyTable(dtb, objKey)
                ' The name table returns the text "未登録" for an unknown key. strNM is changed only
                ' on success.
                If strFindNM <> "未登録" Then
                    txt.Text = objKey.ToString
                    mblnERR_On = False
                    strNM = strFindNM
                    RTN = 1
                Else
                    RTN = -1 'キー値未登録
                    ' An unregistered key gives -1 either way. The caller decides whether that
                    ' counts as an error, and otherwise the text is selected and refocused.
                    If bln未登録_許可 Then
                        mblnERR_On = False
                    Else
                        txt.SelectAll()
                        txt.Focus()
                        mblnERR_On = True
                    End If
                End If
            End If
        End If

        ' The cancel flag is always cleared, so one cancel suppresses only one check.
        mblnChk_Cancel = False

        Return RTN
    End Function
#End Region

#Region " subInit_KeyControl "
    ''' <summary>
    ''' Resets header fields to their configured defaults. A field is reset when intInit is
    ''' positive, or every field when bln初期化 is True. This relies on the KeyCtrl values from 区分 to
    ''' 伝票番号 being contiguous indexes into mctrlKey and gudt項目Data0302.
    ''' </summary>
    Private Sub subInit_KeyControl(ByVal bln初期化 As Boolean)
        Dim intI As Integer

        '各処理初期化
        For intI = KeyCtrl.区分 To KeyCtrl.伝票番号
            If 0 < gudt項目Data0302(intI).intInit Or bln初期化 Then
                ' Raising the cancel flag keeps the lock-date checks and fncGetNM from reacting to
                ' values set here.
                mblnChk_Cancel = True
                Select Case intI
                    Case KeyCtrl.区分
                        cboKUBUN.SelectedIndex = CInt(gudt項目Data0302(intI).strNewSet)
                    Case KeyCtrl.委託仕入
                        ' A hidden check box is never left checked, whatever the configured
                        ' default is.
                        chkItaku.Checked = (CBool(gudt項目Data0302(intI).strNewSet) And chkItaku.Visible)
                    Case KeyCtrl.特売仕入
                        chkTOKUBAI.Checked = (CBool(gudt項目Data0302(intI).strNewSet) And chkTOKUBAI.Visible)
                    Case KeyCtrl.伝票印刷
                        chkPrint.Checked = (CBool(gudt項目Data0302(intI).strNewSet) And chkPrint.Visible)
                    Case KeyCtrl.店舗
                        ' A normal store uses its own processing store. The head-office store
                        ' falls back to gintIni店舗.
                        If gintIni処理店舗 <> C_本部店舗 Then
                            mctrlKey(intI).Text = gintIni処理店舗.ToString
                            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
                        Else
                            mctrlKey(intI).Text = gintIni店舗.ToString
                            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
                        End If

                    Case KeyCtrl.仕入先
                        mctrlKey(intI).Text = gudt項目Data0302(intI).strNewSet
                        lblSiireNM.Text = ""
                        lblSOUGAKU.Text = ""
                    Case KeyCtrl.担当者
                        mctrlKey(intI).Text = glngIni担当者.ToString
                        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, glngIni担当者)
                    Case KeyCtrl.帳合先
                        mctrlKey(intI).Text = gudt項目Data0302(intI).strNewSet

                        ' A hidden account field is forced to "0", which the header check treats
                        ' as having no account.
                        If mctrlKey(intI).Visible = False Then mctrlKey(intI).Text = "0"

                        lblTyouaiNM.Text = ""

                    Case KeyCtrl.処理日付, KeyCtrl.伝票日付
                        ' For the dates, a configured default of 0 leaves the field blank, and any
                        ' other value fills in today's date.
                        If 0 = fncCheck_CInt(gudt項目Data0302(intI).strNewSet) Then
                            mctrlKey(intI).Text = ""
                        Else
                            mctrlKey(intI).Text = Format(Today, "yyyy/MM/dd")
                        End If
                    Case Else
                        mctrlKey(intI).Text = gudt項目Data0302(intI).strNewSet
                End Select
            End If
        Next
        mblnChk_Cancel = False
    End Sub
#End Region

#Region " subSetFocus_KeyControl "
    ''' <summary>
    ''' Focuses the first header control whose intFocus is positive, or the type selector if none
    ''' is. The cancel flag is raised during the focus change so that leaving the previous control
    ''' triggers no checks.
    ''' </summary>
    Private Sub subSetFocus_KeyControl()
        Dim intI As Integer
        mblnChk_Cancel = True
        For intI = KeyCtrl.区分 To KeyCtrl.伝票番号
            If 0 < gudt項目Data0302(intI).intFocus Then
                mctrlKey(intI).Focus()
                mblnChk_Cancel = False
                Exit Sub

            End If
        Next
        mctrlKey(KeyCtrl.区分).Focus()
        mblnChk_Cancel = False


    End Sub
#End Region

#Region " fncCheck_HeddaKeyValue "
    Private Function fncCheck_HeddaKeyValue() As Boolean

        Dim strMsg As String = ""
        Dim intGamen As Integer

        ' Blank fields are checked in enum order from store to slip number, skipping the remarks
        ' field. The first blank one stops the scan and names the control to focus.
        For intGamen = KeyCtrl.店舗 To KeyCtrl.伝票番号

            If intGamen <> KeyCtrl.備考 Then
                If mctrlKey(intGamen).Text = "" Then
                    Select Case intGamen
                        Case KeyCtrl.店舗
                            strMsg = mXml画面定義.XmlTENPO & "番号の入力がありません"
                        Case KeyCtrl.仕入先
                            strMsg = mXml画面定義.XmlSIIRE & "の入力がありません"
                        Case KeyCtrl.担当者
                            strMsg = mXml画面定義.XmlTANTO & "の入力がありません"
                        Case KeyCtrl.帳合先
                            ' A hidden account field ends the scan with no message, so any fields
                            ' after it are not checked for blanks.
                            If txtTyouai.Visible = False Then Exit For
                            strMsg = "帳合先の入力がありません"
                        Case KeyCtrl.処理日付
                            strMsg = "処理日の入力がありません"
                        Case KeyCtrl.伝票日付
                            strMsg = "伝票日付の入力がありません"
                        Case KeyCtrl.伝票番号
                            strMsg = "伝票番号の入力がありません"
                    End Select
                    Exit For
                End If
            End If
        Next

        If strMsg = "" Then
            ' The master-table checks run in a fixed order: store, supplier, staff, then account.
            ' The first failure sets both the message and the control to focus.
            If "未登録" = fncGetNM_MyTable(gdtbTENPO, CInt(txtTenpo.Text)) Then

                strMsg = mXml画面定義.XmlTENPO & "番号の登録がありません"
                intGamen = KeyCtrl.店舗
            End If
        End If

        If strMsg = "" Then
            If "未登録" = fncGetNM_MyTable(gdtbSIIRE, CInt(txtSiire.Text)) Then
                strMsg = mXml画面定義.XmlSIIRE & "の登録がありません"
                intGamen = KeyCtrl.仕入先
            End If
        End If

        If strMsg = "" Then
            If "未登録" = fncGetNM_MyTable(gdtbTANTO, CInt(txtTanto.Text)) Then
                strMsg = mXml画面定義.XmlTANTO & "番号の登録がありません"
                intGamen = KeyCtrl.担当者
            End If
        End If


        If strMsg = "" Then
            ' The account is checked only when it is nonzero and visible, matching how the account
            ' handler treats 0.
            If txtTyouai.Text <> "0" Then
                If txtTyouai.Visible Then
                    If "未登録" = fncGetNM_MyTable(gdtbTYOUAI, CInt(txtTyouai.Text)) Then
                        strMsg = "正しい帳合先ではりません"
                        intGamen = KeyCtrl.帳合先
                    End If
                End If
            End If
        End If

        If strMsg <> "" Then
            MessageBox.Show(strMsg, "確認",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
            mctrlKey(intGamen).Focus()
            Return False
        End If

        '伝票No空白の場合

        If CInt(mctrlKey(KeyCtrl.伝票番号).Text.Trim) = 0 Then
            Return False

        End If
        Return True

    End Function
#End Region

#Region " fncErrRed "
    ''' <summary>
    ''' Returns False when any of the store, supplier or account labels other than the one passed in
    ''' is red. This lets a caller ask whether some other header field is still in error.
    ''' </summary>
    Private Function fncCheckHeddaRed(ByVal lbl As Label) As Boolean
        ''店舗
        If lbl.Name <> "lblTenpoNM" And lblTenpoNM.BackColor = Color.Red Then Return False
        ''仕入先 
        If lbl.Name <> "lblSiireNM" And lblSiireNM.BackColor = Color.Red Then Return False
        ''帳合先 
        If lbl.Name <> "lblTyouaiNM" And lblTyouaiNM.BackColor = Color.Red Then Return False
        Return True
    End Function
#End Region

    Private Sub cboKUBUN_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboKUBUN.SelectedIndexChanged

        ' Indexes 1, 2, 3 and 5 are the return and discount types, which are shown in white on
        ' red.
        If cboKUBUN.SelectedIndex = 1 Or cboKUBUN.SelectedIndex = 2 _
                                     Or cboKUBUN.SelectedIndex = 3 Or cboKUBUN.SelectedIndex = 5 Then

            '返品・値引の場合 文字を白・背景を赤に
            cboKUBUN.ForeColor = Color.White
            cboKUBUN.BackColor = Color.Red

            ' When gint返品DDATE is 1 and a new slip is being entered, types 1 and 5 get the fixed
            ' slip date literal. The else branch clears that same literal again.
            If gint返品DDATE = 1 And genmMode = 処理Mode.新規 Then
                If cboKUBUN.SelectedIndex = 1 Or cboKUBUN.SelectedIndex = 5 Then
                    txtDDate.Text = "2099/12/31"
                End If
            End If

            If gint返品DDATE = 1 Then
                mblnFkeyUse(F印刷) = False
                Call subFkey_Function()
            End If
            ' This block sets the final F-key state. In new mode monitor and print are off. In
            ' other modes print ends up enabled even after the gint返品DDATE step above.
            If genmMode = 処理Mode.新規 Then
                mblnFkeyUse(Fモニター) = False
                mblnFkeyUse(F印刷) = False
            Else
                mblnFkeyUse(Fモニター) = False
                mblnFkeyUse(F印刷) = True
            End If

            Call subFkey_Function()

        Else
            cboKUBUN.ForeColor = Color.Black
            cboKUBUN.BackColor = Color.White
            ' Going back to a normal type clears the fixed slip date that a return was given.
            If txtDDate.Text = "2099/12/31" Then txtDDate.Text = ""
            ' The F keys are restored only if print had been turned off, so a normal-to-normal
            ' change leaves them as they are.
            If mblnFkeyUse(F印刷) = False Then
                '各汎用Fkey設定
                '登録　クリア
                mblnFkeyUse(Fモニター) = True
                mblnFkeyUse(F印刷) = True
                Call subFkey_Function()
            End If
        End If
        Call Disp移動先店舗()

        ' While the key panel is disabled the grid headers are left alone. The type is fixed once
        ' details are being entered.
        If pnlKey.Enabled = False Then Exit Sub

        Dim tmplMeisai As Template_F0302 = CType(mrsMeisai.Template, Template_F0302)
        With tmplMeisai
            ' Type 2 is a cost discount: the cost columns become discount amounts shown in yellow,
            ' and the selling-price unit cell cannot be selected. Type 3 does the reverse for
            ' selling price.
            If cboKUBUN.SelectedIndex = 2 Then
                .ColumnHeader_DKIN.Value = "原単価 値引額"
                .ColumnHeader_DKEI.Value = "原価 値引額"
                .ColumnHeader_UKIN.Value = "売単価"
                .ColumnHeader_UKEI.Value = "売価金額"

                .ColumnHeader_DKIN.Style.ForeColor = Color.Yellow
                .ColumnHeader_DKEI.Style.ForeColor = Color.Yellow
                .ColumnHeader_UKIN.Style.ForeColor = Color.White
                .ColumnHeader_UKEI.Style.ForeColor = Color.White

                .DKIN.Selectable = True
                .UKIN.Selectable = False
                lblDKEI.Text = "原価 値引計"
                lblUKEI.Text = "売価計"
            ElseIf cboKUBUN.SelectedIndex = 3 Then

                .ColumnHeader_DKIN.Value = "原単価"
                .ColumnHeader_DKEI.Value = "原価金額"
                .ColumnHeader_UKIN.Value = "売単価 値引額"
                .ColumnHeader_UKEI.Value = "売価 値引額"

                .ColumnHeader_DKIN.Style.ForeColor = Color.White
                .ColumnHeader_DKEI.Style.ForeColor = Color.White
                .ColumnHeader_UKIN.Style.ForeColor = Color.Yellow
                .ColumnHeader_UKEI.Style.ForeColor = Color.Yellow

                .DKIN.Selectable = False
                .UKIN.Selectable = True
                lblDKEI.Text = "原価計"
                lblUKEI.Text = "売価 値引計"
            Else
                .ColumnHeader_DKIN.Value = "原単価"
                .ColumnHeader_DKEI.Value = "原価金額"
                .ColumnHeader_UKIN.Value = "売単価"
                .ColumnHeader_UKEI.Value = "売価金額"

                .ColumnHeader_DKIN.Style.ForeColor = Color.White
                .ColumnHeader_DKEI.Style.ForeColor = Color.White
                .ColumnHeader_UKIN.Style.ForeColor = Color.White
                .ColumnHeader_UKEI.Style.ForeColor = Color.White

                .DKIN.Selectable = True
                .UKIN.Selectable = True

                lblDKEI.Text = "原価計"
                lblUKEI.Text = "売価計"
            End If

            With tmplMeisai

                ' The product and department headers take their wording from the screen
                ' definition, and the asterisk marks required columns.
                .ColumnHeader_JAN.Value = mXml画面定義.XmlSYOHN & "コード" & "*"
                .ColumnHeader_JAN_NM.Value = mXml画面定義.XmlSYOHN & "名称"
                .ColumnHeader_BUMON.Value = mXml画面定義.XmlBUMON & "*"
                .ColumnHeader_BUMON_NM.Value = mXml画面定義.XmlBUMON & "名称"


            End With
        End With
        ' Assigning the template back applies the edited headers and selectable settings to the
        ' grid.
        mrsMeisai.Template = tmplMeisai

    End Sub

End Class
