' Handles the user events of an entry form with header fields for destination store, supplier and
' staff, their code combos, two date boxes and a MultiRow detail grid. Header text boxes open a
' master search on Home, double-click or a caption click, write the returned code back and then
' resolve the name label. The combos copy code and name from shared data tables by selected index
' and widen while their list is open. The grid handlers keep row state in gudtMeisai (offset by
' one from the grid row index), cap the row count, apply a one-shot next-focus request, show
' per-cell guidance, and validate each cell through fncCheckSet_MrsValue before committing and
' re-totalling. When mblnFlagMT1210 is true, validation is skipped and only the current row's JAN
' is captured into mlngLostJan.
Option Explicit On

Imports GrapeCity.Win.MultiRow
Imports GrapeCity.ActiveReports            ' サードパーティ製品用追加 2014/02/12

Partial Public Class frmH0302MT
    Inherits System.Windows.Forms.Form

    '　↓2010/01/15障害管理票№160 追加フラグ
    '　↑2010/01/15障害管理票№160 追加フラグ

    '　↓2014/02/12 画面定義変更用-----------------------------------------------------------
    ' 画面定義保管用構造体
    '　↑2014/02/12 画面定義変更用-----------------------------------------------------------


    '↓↓2015/11/27 ADD BEGIN 追加フラグ
    ' H1210_F1210より呼び出された場合、true
    '↑↑2015/11/27 ADD BEGIN

    '↓↓2015/11/27 ADD BEGIN ネクストフォーカス
    ' 次のフォーカス
    '↑↑2015/11/27 ADD BEGIN

    '↓↓2016/01/27 ADD BEGIN EOSの時、true　決定後、1行伝票行を空ける	JAN
    '↑↑2016/01/27 ADD BEGIN

    '↓↓2016/02/02 ADD BEGIN ロストフォーカス時のJAN値
    ' ロストフォーカス時のJAN値
    '↑↑2016/02/02 ADD BEGIN

#Region "イベント"

    '''<summary>
    '''全てのチェックボックスのリーブイベント
    '''</summary>
    Private Sub chk_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrint.Leave, chkTOKUBAI.Leave, chkItaku.Leave
        'チェックボックスのバックカラーをデフォルトにする。
        CType(sender, Control).BackColor = System.Drawing.Color.Transparent
    End Sub

    '--------------------------------------------------
    '親コントロール：移動先店舗
    '--------------------------------------------------
#Region "親コントロール：移動先店舗"
    ''' <summary>
    ''' Home opens the master search with search kind 3. A result above -1 is taken as the chosen
    ''' store code and written into the box. Otherwise the name label is looked up again in
    ''' gdtbTENPO from the code already typed. Disp移動先店舗 runs after either outcome, but only when
    ''' Home was pressed.
    ''' </summary>
    Private Sub txtTenpo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTenpo.KeyDown
        Dim lngRtn As Long
        Dim intSearchKBN As Integer         '検索区分
        '-----------------------------------------------------

        If e.KeyCode = Keys.Home Then
            '-----------------------------------------------------
            '　検索区分設定
            '-----------------------------------------------------
            intSearchKBN = 3
            '-----------------------------------------------------

            '検索後、戻り値が店舗CD
            lngRtn = fnc検索ByMasterGet(intSearchKBN, lblTenpoNM)

            ' -1 or less means nothing was picked, while 0 is still accepted as a code and written
            ' to the box.
            If lngRtn > -1 Then
                txtTenpo.Text = lngRtn.ToString

            Else
                '登録がない場合は空白にする
                lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
            End If

            '移動先店舗情報
            Disp移動先店舗()

        End If

        ' This refresh sits outside the If, so the name label repaints on every key pressed in the
        ' box, not only on Home.
        lblTenpoNM.Refresh()

    End Sub

    ''' <summary>
    ''' Also bound to the code caption's Click, so clicking the caption acts like double-clicking
    ''' the box. Nothing happens while the box is disabled.
    ''' </summary>
    Private Sub txtTenpo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo.DoubleClick, lblTenpoCD.Click
        Dim lngRtn As Long
        Dim intSearchKBN As Integer         '検索区分
        '-----------------------------------------------------

        If txtTenpo.Enabled = True Then
            '-----------------------------------------------------
            '　検索区分設定
            '-----------------------------------------------------
            intSearchKBN = 3
            '-----------------------------------------------------

            '検索後、戻り値が店舗CD
            lngRtn = fnc検索ByMasterGet(intSearchKBN, lblTenpoNM)

            If lngRtn > -1 Then
                txtTenpo.Text = lngRtn.ToString

                ' After a successful pick focus moves on to the supplier box. After a failed one,
                ' focus goes back to the store box so the code can be corrected.
                txtSiire.Focus()

            Else
                '登録がない場合は空白にする
                lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
                txtTenpo.Focus()

            End If
            lblTenpoNM.Refresh()

            '移動先店舗情報
            Disp移動先店舗()

        End If

    End Sub
#End Region

    '--------------------------------------------------
    '親コントロール：仕入先
    '--------------------------------------------------
#Region "親コントロール：仕入先"
    ''' <summary>
    ''' Uses search kind 8. Unlike the store handler, fncGetSiireInfo runs after the search whether
    ''' or not a code was picked. Pressing Home and cancelling therefore still rechecks whatever
    ''' code is already in the box.
    ''' </summary>
    Private Sub txtSiire_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSiire.KeyDown
        Dim lngRtn As Long
        Dim intSearchKBN As Integer         '検索区分

        '----------------------------------------------------
        If e.KeyCode = Keys.Home Then
            '-----------------------------------------------------
            '   ＨＯＭＥキーが入力された時の処理を定義します
            '-----------------------------------------------------
            '　検索区分設定
            '-----------------------------------------------------
            intSearchKBN = 8
            '-----------------------------------------------------

            '検索後、戻り値が仕入先CD
            lngRtn = fnc検索ByMasterGet(intSearchKBN, lblSiireNM)

            If lngRtn > -1 Then
                txtSiire.Text = lngRtn.ToString
            End If

            ' fncCheck_CInt turns the box text into an integer for the lookup. When the lookup
            ' returns False, the name shows 未登録 and lblSOUGAKU is cleared. On True both labels are
            ' left untouched here.
            If fncGetSiireInfo(fncCheck_CInt(txtSiire.Text)) = False Then

                lblSiireNM.Text = "未登録"
                lblSOUGAKU.Text = ""
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same lookup flow as the Home key, with focus added: to the staff box when fncGetSiireInfo
    ''' succeeds, back to the supplier box when it fails.
    ''' </summary>
    Private Sub txtSiire_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSiire.DoubleClick, lblSiireCD.Click
        Dim lngRtn As Long
        Dim intSearchKBN As Integer         '検索区分

        '----------------------------------------------------
        If txtSiire.Enabled = True Then
            '-----------------------------------------------------
            '　検索区分設定
            '-----------------------------------------------------
            intSearchKBN = 8
            '-----------------------------------------------------
            '検索後、戻り値が仕入先CD
            lngRtn = fnc検索ByMasterGet(intSearchKBN, lblSiireNM)

            If lngRtn > -1 Then
                txtSiire.Text = lngRtn.ToString
            End If

            If fncGetSiireInfo(fncCheck_CInt(txtSiire.Text)) = False Then

                lblSiireNM.Text = "未登録"
                lblSOUGAKU.Text = ""
                txtSiire.Focus()
            Else
                txtTanto.Focus()
            End If

        End If

    End Sub
#End Region

    '--------------------------------------------------
    '親コントロール：担当者
    '--------------------------------------------------
#Region "親コントロール：担当者"
    ''' <summary>
    ''' Search kind 14 for staff. Mirrors the store handler, but has no follow-up display routine,
    ''' and the label refresh here runs only inside the Home branch.
    ''' </summary>
    Private Sub txtTanto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanto.KeyDown
        Dim lngRtn As Long
        Dim intSearchKBN As Integer         '検索区分

        '----------------------------------------------------
        If e.KeyCode = Keys.Home Then
            '　検索区分設定
            intSearchKBN = 14
            '-----------------------------------------------------

            '検索後、戻り値が担当者CD
            lngRtn = fnc検索ByMasterGet(intSearchKBN, lblTantoNM)

            If lngRtn > -1 Then
                txtTanto.Text = lngRtn.ToString
            Else
                '登録がない場合は空白にする
                lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
            End If
            lblTantoNM.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Runs on double-click or on a click of the staff caption. Focus goes to the remarks box after
    ''' a pick and back to the staff box otherwise.
    ''' </summary>
    Private Sub txtTanto_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTanto.DoubleClick, lblTantoCD.Click
        Dim lngRtn As Long
        Dim intSearchKBN As Integer         '検索区分

        '----------------------------------------------------
        If txtTanto.Enabled = True Then
            '-----------------------------------------------------
            '　検索区分設定
            intSearchKBN = 14
            '-----------------------------------------------------

            '検索後、戻り値が担当者CD
            lngRtn = fnc検索ByMasterGet(intSearchKBN, lblTantoNM)

            If lngRtn > -1 Then
                txtTanto.Text = lngRtn.ToString

                txtBiko.Focus()
            Else
                '登録がない場合は空白にする
                lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))

                txtTanto.Focus()
            End If
            lblTantoNM.Refresh()

        End If

    End Sub
#End Region

    '--------------------------------------------------
    '親コントロール：移動先店舗
    '--------------------------------------------------
#Region "親コントロール：移動先店舗"
    ''' <summary>
    ''' Widens the combo by the width of its name label while the list is open, and DropDownClosed
    ''' subtracts the same amount. For example, an 80-pixel combo beside a 200-pixel label is 280
    ''' while open and 80 again after closing. This holds only if the label width does not change in
    ''' between, because both handlers read it fresh.
    ''' </summary>
    Private Sub cboTenpo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.DropDown

        Dim lngDisplayName As Long

        lngDisplayName = lblTenpoNM.Width

        cboTenpo.Width = cboTenpo.Width + lngDisplayName

    End Sub

    ''' <summary>
    ''' Restores the width, then always moves focus to the supplier box, whether or not an item was
    ''' chosen.
    ''' </summary>
    Private Sub cboTenpo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.DropDownClosed

        Dim lngDisplayName As Long

        lngDisplayName = lblTenpoNM.Width

        cboTenpo.Width = cboTenpo.Width - lngDisplayName
        txtSiire.Focus()

    End Sub

    ''' <summary>
    ''' Reads gdtbTENPO by the combo's SelectedIndex, so the combo items must match the table rows
    ''' in order and count. SelectedIndex 2 takes CD and NM from the third row.
    ''' </summary>
    Private Sub cboTenpo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.SelectionChangeCommitted

        txtTenpo.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex)("CD").ToString()

        lblTenpoNM.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex)("NM").ToString()

    End Sub
#End Region

    '--------------------------------------------------
    '親コントロール：仕入先
    '--------------------------------------------------
#Region "親コントロール：仕入先"
    ''' <summary>
    ''' Same widen-while-open pattern as the store combo, using the supplier name label's width.
    ''' </summary>
    Private Sub cboSiire_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSiire.DropDown

        Dim lngDisplayName As Long

        lngDisplayName = lblSiireNM.Width

        cboSiire.Width = cboSiire.Width + lngDisplayName

    End Sub

    ''' <summary>
    ''' Shrinks the combo back by the label width and moves focus to the staff box.
    ''' </summary>
    Private Sub cboSiire_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSiire.DropDownClosed

        Dim lngDisplayName As Long

        lngDisplayName = lblSiireNM.Width

        cboSiire.Width = cboSiire.Width - lngDisplayName

        txtTanto.Focus()

    End Sub

    ''' <summary>
    ''' After the code and name are copied from gdtbSIIRE, fncGetSiireInfo checks the supplier
    ''' again. On False, the name just copied is overwritten with 未登録 and the amount label is
    ''' cleared.
    ''' </summary>
    Private Sub cboSiire_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSiire.SelectionChangeCommitted

        txtSiire.Text = gdtbSIIRE.Rows(cboSiire.SelectedIndex)("CD").ToString()
        lblSiireNM.Text = gdtbSIIRE.Rows(cboSiire.SelectedIndex)("NM").ToString()

        If fncGetSiireInfo(fncCheck_CInt(txtSiire.Text)) = False Then

            lblSiireNM.Text = "未登録"
            lblSOUGAKU.Text = ""

        End If

    End Sub
#End Region

    '--------------------------------------------------
    '親コントロール：担当者
    '--------------------------------------------------
#Region "親コントロール：担当者"
    ''' <summary>
    ''' Same widen-while-open pattern, using the staff name label's width.
    ''' </summary>
    Private Sub cboTanto_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.DropDown

        Dim lngDisplayName As Long

        lngDisplayName = lblTantoNM.Width

        cboTanto.Width = cboTanto.Width + lngDisplayName

    End Sub

    ''' <summary>
    ''' Shrinks the combo back by the label width and moves focus to the remarks box.
    ''' </summary>
    Private Sub cboTanto_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.DropDownClosed

        Dim lngDisplayName As Long

        lngDisplayName = lblTantoNM.Width

        cboTanto.Width = cboTanto.Width - lngDisplayName
        txtBiko.Focus()
    End Sub

    ''' <summary>
    ''' When gintTantoCheck is 1, rows are read from the combo's own DataSource table instead of the
    ''' shared gdtbTANTO. The SelectedIndex lookup only lines up if it uses the table the combo is
    ''' actually bound to.
    ''' </summary>
    Private Sub cboTanto_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.SelectionChangeCommitted

        Dim dtbTanto As DataTable

        If gintTantoCheck = 1 Then
            dtbTanto = cboTanto.DataSource

            txtTanto.Text = dtbTanto.Rows(cboTanto.SelectedIndex)("CD").ToString()
            lblTantoNM.Text = dtbTanto.Rows(cboTanto.SelectedIndex)("NM").ToString()

        Else
            txtTanto.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex)("CD").ToString()
            lblTantoNM.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex)("NM").ToString()

        End If

    End Sub
#End Region

    '--------------------------------------------------
    'チェックボックス
    '--------------------------------------------------
#Region "チェックボックス"
#End Region

    '--------------------------------------------------
    '親コントロール：調合
    '--------------------------------------------------
#Region "親コントロール：調合"
    ''' <summary>
    ''' Same widen-while-open pattern, using lblTyouaiNM's width.
    ''' </summary>
    Private Sub cboTyouai_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTyouai.DropDown

        Dim lngDisplayName As Long

        lngDisplayName = lblTyouaiNM.Width

        cboTyouai.Width = cboTyouai.Width + lngDisplayName

    End Sub

    ''' <summary>
    ''' After shrinking back, focus goes to the first date box if it is enabled, otherwise to the
    ''' second.
    ''' </summary>
    Private Sub cboTyouai_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTyouai.DropDownClosed

        Dim lngDisplayName As Long

        lngDisplayName = lblTyouaiNM.Width

        cboTyouai.Width = cboTyouai.Width - lngDisplayName

        If txtSDate.Enabled = True Then
            txtSDate.Focus()
        Else
            txtDDate.Focus()
        End If

    End Sub

    ''' <summary>
    ''' A code other than "0" whose name is 未登録 turns the label red. Code "0" with 未登録 does not. In
    ''' any other case, change mode with at least one grid row reruns subCheckUpdateMeisaiErr, but
    ''' only if the label was red until now and both the store and supplier names are registered.
    ''' The red test must read the old colour before the reset below overwrites it with light cyan.
    ''' </summary>
    Private Sub cboTyouai_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTyouai.SelectionChangeCommitted

        txtTyouai.Text = gdtbTYOUAI.Rows(cboTyouai.SelectedIndex)("CD").ToString()
        lblTyouaiNM.Text = gdtbTYOUAI.Rows(cboTyouai.SelectedIndex)("NM").ToString()

        '登録がない場合に色を赤にする
        If txtTyouai.Text <> "0" And lblTyouaiNM.Text = "未登録" Then
            lblTyouaiNM.BackColor = Color.Red
        Else
            '新規の場合色を通常色にする
            If genmMode = 処理Mode.変更 And mrsMeisai.RowCount > 0 Then
                If lblTyouaiNM.BackColor = Color.Red Then  '今まで赤の場合
                    If lblTenpoNM.Text <> "未登録" And lblSiireNM.Text <> "未登録" Then
                        '明細部エラーチェック
                        Call subCheckUpdateMeisaiErr()
                    End If
                End If

            End If
            lblTyouaiNM.BackColor = Color.FromArgb(192, 255, 255)
        End If

    End Sub
#End Region

    '--------------------------------------------------
    'カレンダー関係
    '$$2007/02/09 追加
    '--------------------------------------------------
#Region "$$2007/02/09 追加 カレンダー関係"
#Region "txtSDate"
    ''' <summary>
    ''' subShowCalendar returns True when a date was taken, and only then does focus move on to
    ''' txtDDate.
    ''' </summary>
    Private Sub txtSDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSDate.DoubleClick
        If subShowCalendar(sender, Me) = True Then
            Call txtDDate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Here the sender is the caption label, not the date box, so txtSDate is passed to
    ''' subShowCalendar explicitly.
    ''' </summary>
    Private Sub lblSDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSDate.Click
        If subShowCalendar(txtSDate, Me) = True Then
            Call txtDDate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Home is the keyboard equivalent of double-clicking the date box.
    ''' </summary>
    Private Sub txtSDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSDate.KeyDown
        If e.KeyCode = Keys.Home Then
            If subShowCalendar(sender, Me) = True Then
                Call txtDDate.Focus()
            End If
        End If
    End Sub
#End Region
#Region "txtDDate"
    ''' <summary>
    ''' Same calendar pattern for the second date, moving on to txtDenp after a date is taken.
    ''' </summary>
    Private Sub txtDDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDDate.DoubleClick
        If subShowCalendar(sender, Me) = True Then
            Call txtDenp.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Passes txtDDate explicitly because the sender is the caption label.
    ''' </summary>
    Private Sub lblDDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDDate.Click
        If subShowCalendar(txtDDate, Me) = True Then
            Call txtDenp.Focus()
        End If
    End Sub
    Private Sub txtDDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDDate.KeyDown
        If e.KeyCode = Keys.Home Then
            If subShowCalendar(sender, Me) = True Then
                Call txtDenp.Focus()
            End If
        End If
    End Sub
#End Region
#End Region

#Region "マルチ１０８用Cell操作・イベント"
    ''' <summary>
    ''' Toggles the row's chkDelete cell between 0 and 1 and mirrors the value into gudtMeisai,
    ''' whose index is the grid row plus one. Clicking grid row 0 updates gudtMeisai(1).
    ''' subTotal_Mrs is then called after every toggle so the displayed totals follow.
    ''' </summary>
    Private Sub mrsMeisai_CellContentClick(sender As Object, e As GrapeCity.Win.MultiRow.CellEventArgs) Handles mrsMeisai.CellContentClick
        Dim intRCnt As Integer          '行数
        Dim strCur As String            '現在カーソル位置のCell名

        intRCnt = e.RowIndex
        strCur = e.CellName

        '-------------------------------------------------------------------------------
        'CellHeader"chkDelete"でクリックした場合、全てのチェックを変更
        '-------------------------------------------------------------------------------
        '本体　①チェックボックスのチェック（行サブトータル表示）
        If strCur = "chkDelete" Then
            ' CInt reads an unchecked cell as 0. Any nonzero value counts as checked and is
            ' flipped to 0.
            If CInt(mrsMeisai(intRCnt, "chkDelete").Value) = 0 Then
                mrsMeisai(intRCnt, "chkDelete").Value = 1
                gudtMeisai(intRCnt + 1).intchkDelete = 1
            Else
                mrsMeisai(intRCnt, "chkDelete").Value = 0
                gudtMeisai(intRCnt + 1).intchkDelete = 0
            End If
            '明細行サブトータル表示
            Call subTotal_Mrs(True)
        End If

    End Sub
    ''' <summary>
    ''' Runs on each cell entry. It clears the captured JAN outside MT1210 mode, stops entry past
    ''' the row limit, applies any pending next-focus jump, selects the numeric editor's text, and
    ''' sets the function-key panel's guidance for the cell.
    ''' </summary>
    Private Sub mrsMeisai_CellEnter(sender As Object, e As GrapeCity.Win.MultiRow.CellEventArgs) Handles mrsMeisai.CellEnter
        Dim ctl As NumericUpDown
        Dim strMsg As String
        Dim cp As GrapeCity.Win.MultiRow.CellPosition

        '↓↓2016/02/02 ADD BEGIN
        If mblnFlagMT1210 = False Then
            ' Outside MT1210 mode the captured JAN is cleared on every cell entry, so mlngLostJan
            ' only keeps a value while that mode is on.
            mlngLostJan = 0
        End If
        '↑↑2016/02/02 ADD END

        '-------------------------------------------------------------------------------
        '行数オーバーの場合
        '   Add 2019/03/27 新伝票行追加
        '-------------------------------------------------------------------------------
        If gintMAX仕入伝票行 <= e.RowIndex Then
            ' RowIndex is zero-based. With gintMAX仕入伝票行 = 10, entering row index 10 (the eleventh
            ' row) shows the warning and moves the selection back one row.
            strMsg = "登録は最大 " & gintMAX仕入伝票行 & "行までです。  追加出来ません。"
            Call MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Call SelectionActions.MoveToPreviousRow.Execute(mrsMeisai)
        End If

        '↓↓2015/11/27 ADD BEGIN　ネクストフォーカス処理
        ' ネクストフォーカスがある場合
        If mstrNextFocus <> "" Then
            ' mstrNextFocus names a cell to jump to within the entered row. Any name other than
            ' BUMON is applied at once. BUMON is applied only when that cell is selectable and the
            ' cell just entered is KOSU. The variable is cleared afterwards whether or not the
            ' jump happened, so a request that does not match is dropped.
            If mstrNextFocus <> "BUMON" Then
                ' セルに飛ぶ
                cp = New CellPosition(e.RowIndex, mstrNextFocus)
                mrsMeisai.CurrentCellPosition = cp
            Else
                If mstrNextFocus = "BUMON" Then
                    ' 商品マスタ未捜索の場合　かつ　部門が移動可能であり、セルインデックスが数量
                    If (mrsMeisai(e.RowIndex, "BUMON").Selectable = True) And e.CellIndex = Template_F03021.KOSU.CellIndex Then
                        ' セルに飛ぶ
                        cp = New CellPosition(e.RowIndex, mstrNextFocus)
                        mrsMeisai.CurrentCellPosition = cp
                    End If
                End If

            End If

            ' フォーカス変数をクリアする
            mstrNextFocus = ""
        End If
        '↑↑2015/11/27 ADD END

        '-------------------------------------------------------------------------------
        'デフォルトで全体を選択状態にする
        '-------------------------------------------------------------------------------
        ctl = TryCast(mrsMeisai.EditingControl, NumericUpDown)
        ' Select(0, 100) highlights up to 100 characters from the start, covering the whole number
        ' so that typing replaces it.
        If ctl IsNot Nothing Then
            ctl.Select(0, 100)
        End If

        '-------------------------------------------------------------------------------
        '項目目にて、メッセージ表示内容をカスタマイズ
        '-------------------------------------------------------------------------------
        '   Add 2019/01/30 複数行
        Select Case mrsMeisai.CurrentCell.Name
            ' Picks the guidance text for the function-key panel from the current cell's name.
            ' Cells not listed keep whatever message was set before.
            Case "chkCheck" 'checkbox：チェック
                CntFP.mcntFPstrMsg = "内容の確認をしてチェックして下さい"
            Case Template_F03021.CATALOG.Name   'TextBox:CATLOG
                CntFP.mcntFPstrMsg = "カタログ番号を入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ でカタログ番号検索"
            Case "JAN"   'TextBox:JAN
                ' The JAN and BUMON wording comes from mXml画面定義, so these messages follow that
                ' screen definition instead of fixed text.
                CntFP.mcntFPstrMsg = mXml画面定義.XmlSYOHN & "コードを入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で" & mXml画面定義.XmlSYOHN & "検索"
            Case "BUMON"   'TextBox:部門
                CntFP.mcntFPstrMsg = mXml画面定義.XmlBUMON & "コードを入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で" & mXml画面定義.XmlBUMON & "一覧"
            Case "KOSU"   'TextBox：個数
                CntFP.mcntFPstrMsg = "数量を入力してください"
            Case "DKIN"
                CntFP.mcntFPstrMsg = "原単価を確認、入力してください"
            Case "UKIN"
                CntFP.mcntFPstrMsg = "売単価を確認、入力してください"
            Case "chkDelete"
                ' The delete checkbox means "do not register this row" in new mode and "delete
                ' this row" in change mode.
                If genmMode = 処理Mode.新規 Then
                    CntFP.mcntFPstrMsg = "この行を取り消す（登録しない）場合、チェックして下さい"
                Else
                    CntFP.mcntFPstrMsg = "この行を削除する場合、チェックして下さい"
                End If
        End Select

        'Ｆキーコントロール Fncキーパネル設定処理(Visibleキーのリストを渡す)
        '   Add 2019/01/30 複数行
        CntFP.cntsubFP_Disp(5)

    End Sub
#Region "JANコード入力後Enterでカタログ番号に移動"
    ''' <summary>
    ''' Has no Handles clause, so it runs only for editing controls it is attached to at run time.
    ''' End converts a JAN entry. Home opens the product, BUMON or catalog search depending on the
    ''' current cell. The other listed keys get no special handling.
    ''' </summary>
    Private Sub EditingControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim intRtn As Integer
        Dim intSearchKBN As Integer         '検索区分
        Dim objJan As Object
        Dim lngJan As Long

        ' With no current row there is no cell name to dispatch on, so the handler returns at
        ' once.
        If mrsMeisai.CurrentRow Is Nothing Then
            Exit Sub
        End If

        Select Case e.KeyCode
            ' Empty Case branches, like keys not listed at all, get no handling here, and the
            ' grid's default behaviour applies.
            Case Keys.Left
            Case Keys.Right


            Case Keys.Up


            Case Keys.Down


            Case Keys.End
                '-----------------------------------------------------
                'JAN入力後Enterで戻り値がEOS
                'EOSが戻った場合、フラグtrue
                '-----------------------------------------------------
                ' Only the JAN cell has a text editor to read; the numeric cells pass End on.
                If mrsMeisai.CurrentCell.Name = "JAN" Then objJan = DirectCast(sender, TextBoxEditingControl).FormattedValue
                If mrsMeisai.CurrentCell.Name = "JAN" AndAlso objJan IsNot Nothing Then
                    'JAN検索　0以下はfalse

                    lngJan = GetJanByHinban(objJan.ToString)
                    ' GetJanByHinban turns the typed text into a JAN number. Only a result above 0
                    ' replaces the editor text and moves on. Otherwise the key falls through to
                    ' the grid unchanged.
                    If lngJan > 0 Then
                        DirectCast(sender, TextBoxEditingControl).FormattedValue = lngJan.ToString
                        ' mblnEOS is true only while the move to the next cell runs, so handlers
                        ' triggered by that move can tell it came from this conversion. It is
                        ' reset immediately afterwards.
                        mblnEOS = True
                        Call SelectionActions.MoveToNextCell.Execute(mrsMeisai)
                        mblnEOS = False
                        ' Marks End as handled so the grid does not act on it a second time.
                        e.Handled = True
                    End If
                End If
            Case Keys.Home
                '-----------------------------------------------------
                'Home（検索）の処理
                'JANの場合はfrmSYOHN_SELECT 使用
                '-----------------------------------------------------
                If mrsMeisai.CurrentCell.Name = "JAN" Then
                    ' The product search dialog is given the company, store, supplier code and
                    ' name. With mblnMultiSelect False, only the first output entry,
                    ' mudtOutSYOHN(0), is read back.
                    Dim frmSHN = New frmSYOHN_SELECT.mFrmSYOHN_SELECT
                    With frmSHN
                        .CommDB = gobjCommDB            ' DB接続クラス
                        .mintInKaisya = gintIni会社     '会社コード
                        .mintInTENPO = fncCheck_CInt(txtTenpo.Text)
                        .mblnMultiSelect = False        '複数選択表示
                        .mbln初期表示 = False           '初期表示
                        .mblnTaxMode = True             '旧軽減税率表示

                        .mintSyohnTenpoLock = gintSyohnTenpoLock    '商品
                        .mintSiire_Type = gintSyohnSelectMode
                        .mintSiire_CD = fncCheck_CInt(txtSiire.Text)
                        .mstrSiire = lblSiireCD.Text        '仕入先コード
                        .mstrSiire_NM = lblSiireNM.Text     '仕入先名
                    End With

                    '商品検索レイアウト
                    frmSHN.ShowDialog()
                    ' Repaints this form once the modal search dialog has closed.
                    Call Me.Refresh()

                    'OKの場合のみ商品情報取得
                    If frmSHN.mblnOutFlag = True Then
                        ' The code is written and the cell advanced only when the dialog sets
                        ' mblnOutFlag. A cancelled search leaves the cell unchanged.
                        DirectCast(sender, TextBoxEditingControl).FormattedValue = frmSHN.mudtOutSYOHN(0).lngCD.ToString
                        Call SelectionActions.MoveToNextCell.Execute(mrsMeisai)
                        e.Handled = True
                    End If
                    ' Disposed whether or not a product was chosen, because a form shown with
                    ' ShowDialog is not disposed when it closes.
                    frmSHN.Dispose()
                End If

                '-----------------------------------------------------
                '   Add 2019/01/30 複数行
                'BUMONの場合
                '-----------------------------------------------------
                If mrsMeisai.CurrentCell.Name = "BUMON" Then
                    ' Search kind 5, with Nothing as the label, since a grid cell has no name
                    ' label. A result above -1 goes into the numeric editor's Value.
                    intSearchKBN = 5
                    intRtn = fnc検索ByMasterGet(intSearchKBN, Nothing)
                    If intRtn > -1 Then
                        DirectCast(sender, NumericUpDownEditingControl).Value = intRtn
                        mrsMeisai.Focus()
                        Call SelectionActions.MoveToNextCell.Execute(mrsMeisai)
                        e.Handled = True
                    End If
                End If

                '-----------------------------------------------------
                'カタログ番号（検索）の処理
                '-----------------------------------------------------
                '　Add 2019/01/30
                If mrsMeisai.CurrentCell.CellIndex = Template_F03021.CATALOG.CellIndex Then
                    '検索
                    Dim frmE0101 = New FrmSyCata_Get.mfrmSyCata_Get
                    '商品検索レイアウト
                    If frmE0101.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' On OK, the catalog cell's text becomes SelectedNm. This branch matches
                        ' on CellIndex instead of the cell name and does not set e.Handled.
                        DirectCast(sender, TextBoxEditingControl).Text = frmE0101.SelectedNm
                        mrsMeisai.Focus()
                        Call SelectionActions.MoveToNextCell.Execute(mrsMeisai)
                    End If
                    frmE0101.Dispose()

                End If
            ' Enter is left to the grid's default handling.
            Case Keys.Enter
                'Enter:Defaultの処理
            Case Keys.RButton Or Keys.MButton Or Keys.Back
            Case Keys.LButton Or Keys.RButton Or Keys.MButton Or Keys.Back
            Case Keys.ShiftKey
            Case Keys.ControlKey
            Case Keys.Menu
            Case Keys.Pause
            Case Keys.CapsLock
            Case Keys.KanaMode
            Case Keys.RButton Or Keys.MButton Or Keys.ShiftKey
            Case Keys.JunjaMode
            Case Keys.FinalMode
            Case Keys.KanjiMode
            Case Keys.RButton Or Keys.Back Or Keys.ShiftKey
            Case Keys.Escape
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Space
            Case Keys.PageUp
            Case Keys.PageDown
        End Select

    End Sub

    ''' <summary>
    ''' Double-click counterpart of the Home key, with the same three searches chosen by cell name.
    ''' Like EditingControl_KeyDown, it has no Handles clause. A cancelled search leaves the cell as
    ''' it was.
    ''' </summary>
    Private Sub EditingControl_DoubleClick(sender As Object, e As EventArgs)
        Dim frmE0101 As FrmSyCata_Get.mfrmSyCata_Get
        Dim frmSHN As frmSYOHN_SELECT.mFrmSYOHN_SELECT
        Dim intSearchKBN As Integer
        Dim intRtn As Integer

        '-----------------------------------------------------
        '   Add 2019/03/07
        'DoubleClick（検索）の処理
        '-----------------------------------------------------
        Select Case mrsMeisai.CurrentCell.Name
            Case Template_F03021.CATALOG.Name
                'CATALOG NUMBER
                frmE0101 = New FrmSyCata_Get.mfrmSyCata_Get
                '商品検索レイアウト
                If frmE0101.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Writes the chosen catalog number into the text editor and then advances to
                    ' the next cell.
                    DirectCast(sender, TextBoxEditingControl).Text = frmE0101.SelectedNm
                    mrsMeisai.Focus()
                    Call SelectionActions.MoveToNextCell.Execute(mrsMeisai)
                End If
                frmE0101.Dispose()
            Case "JAN"
                frmSHN = New frmSYOHN_SELECT.mFrmSYOHN_SELECT
                With frmSHN
                    .CommDB = gobjCommDB            ' DB接続クラス
                    .mintInKaisya = gintIni会社     '会社コード
                    .mintInTENPO = fncCheck_CInt(txtTenpo.Text)
                    .mblnMultiSelect = False        '複数選択表示
                    .mbln初期表示 = False           '初期表示
                    .mblnTaxMode = True             '旧軽減税率表示

                    .mintSyohnTenpoLock = gintSyohnTenpoLock    '商品
                    .mintSiire_Type = gintSyohnSelectMode
                    .mintSiire_CD = fncCheck_CInt(txtSiire.Text)
                    .mstrSiire = lblSiireCD.Text        '仕入先コード
                    .mstrSiire_NM = lblSiireNM.Text     '仕入先名
                End With

                '商品検索レイアウト
                Call frmSHN.ShowDialog()
                Call Me.Refresh()

                'OKの場合のみ商品情報取得
                If frmSHN.mblnOutFlag = True Then
                    ' Only the first returned product code is used, and only when mblnOutFlag is
                    ' set.
                    DirectCast(sender, TextBoxEditingControl).FormattedValue = frmSHN.mudtOutSYOHN(0).lngCD.ToString
                    Call SelectionActions.MoveToNextCell.Execute(mrsMeisai)
                End If
                frmSHN.Dispose()
            Case "BUMON"
                '検索区分
                intSearchKBN = 5
                intRtn = fnc検索ByMasterGet(intSearchKBN, Nothing)
                If intRtn > -1 Then
                    ' A BUMON search result above -1 goes into the numeric editor, and then the
                    ' cell advances.
                    DirectCast(sender, NumericUpDownEditingControl).Value = intRtn
                    mrsMeisai.Focus()
                    Call SelectionActions.MoveToNextCell.Execute(mrsMeisai)
                End If
        End Select
    End Sub

    Private Sub mrsMeisai_CellLeave(sender As Object, e As GrapeCity.Win.MultiRow.CellEventArgs) Handles mrsMeisai.CellLeave

    End Sub

    ''' <summary>
    ''' In normal mode, fncCheckSet_MrsValue checks the cell and its result chooses the path. 0
    ''' commits the edit, updates the row and re-totals. 1 sends focus to the total box. Any other
    ''' value cancels validation unless mblnChk_Cancel is set. In MT1210 mode no check runs, and
    ''' only the row's JAN is recorded.
    ''' </summary>
    Private Sub mrsMeisai_CellValidating(sender As Object, e As GrapeCity.Win.MultiRow.CellValidatingEventArgs) Handles mrsMeisai.CellValidating

        Dim intREtu As Integer  '戻り値
        Dim intRowIndex As Integer

        'チェックして何もなければ、明細部へ
        intRowIndex = mrsMeisai.CurrentRow.Index
        ' Starts at 0, so only the result returned in normal mode can choose the commit path.
        intREtu = 0

        '↓↓2015/11/27 UPD BEGIN
        If mblnFlagMT1210 = False Then


            ' fncCheckSet_MrsValue receives the grid and the event arguments, so it can read the
            ' pending value and cancel.
            intREtu = fncCheckSet_MrsValue(sender, e)

        Else
            ' When the JAN cell itself is being validated, its pending FormattedValue is used,
            ' because the edit has not reached Value yet. For any other cell, the stored JAN Value
            ' of the row is read. Non-numeric text leaves mlngLostJan at 0.
            mlngLostJan = 0
            If e.CellName = "JAN" Then
                If IsNumeric(e.FormattedValue) Then
                    mlngLostJan = CLng(e.FormattedValue)
                End If
            Else
                If IsNumeric(mrsMeisai(intRowIndex, "JAN").Value) Then
                    mlngLostJan = CLng(mrsMeisai(intRowIndex, "JAN").Value)
                End If
            End If
            Exit Sub
        End If
        '↑↑2015/11/27 UPD END

        If intREtu = 0 Then
            ' EndEdit commits the edit before subDisp_MeisaiArray is called for this row, so that
            ' routine works on the committed value. subTotal_Mrs then refreshes the totals.
            mrsMeisai.EndEdit()
            Call subDisp_MeisaiArray(intRowIndex)

            '明細合計サブトータル表示（表示行）
            Call subTotal_Mrs(True)
        ElseIf intREtu = 1 Then

            ' Result 1 moves focus to the total box without cancelling validation, so the edited
            ' value is kept.
            txtGoukei.Focus()
            '取消の場合
        Else
            '>>>---0051 2010/02/18 障害管理表№10 修正START
            If mblnChk_Cancel = False And mblnFlagMT1210 = False Then
                ' Cancelling keeps the user in the cell with the rejected value until it passes or
                ' mblnChk_Cancel is set.
                e.Cancel = True
            End If
            '<<<---0051 2010/02/18 障害管理表№10 修正END
        End If

    End Sub


#End Region
#End Region
#End Region


End Class
