' Runs a Windows Forms entry screen with key fields in a header, a MultiRow detail grid, totals
' and a function-key panel. Load creates or reuses the shared DB object, records the connection
' state, sets new mode, reads the XML screen definition and applies master captions. It then sets
' up the panels and grid and does a first clear that resets only the key area. Shown paints the
' panels and calls subInitDB, which loads master data into the combos, settles staff and store,
' builds the grid template and does the full clear. Closing writes the current settings back and
' closes the connection only if Load found it closed.
Imports GrapeCity.Win.MultiRow
Imports clsSITZ.ClsSITZ
Imports clsIDOT.ClsIDOT
Imports clsHACY.ClsHACY
Imports clsDKIN_UPDATE.MclsDkin_UpDate

Partial Public Class frmH0302MT
    Inherits System.Windows.Forms.Form

#Region "◆  変数宣言  ◆"

    'Fキー使用有無格納配列
    Private mblnFkeyUse(C_MAX_Fkey) As Boolean

    'Ｆキー制御フラグ
    Private mctrlKey(C_MAX_項目0302) As Control
    Private mlng総合計額 As Long = 0

    '二重処理抑止フラグ（TRUE=処理中）
    Private mblnDoubleAction As Boolean = False

    'DB起動状態退避

    Private mblnFlagMT1210 As Boolean = False

    '原価更新対象の配列を定義します。
    Private mlstDKIN As New List(Of clsDKIN_UPDATE.MclsDkin_UpDate.Syohn)

    'フォーカス移動先
    Private mstrNextFocus As String = ""

    ''' <summary>
    ''' Previous tax amount. It is reset to zero whenever sub画面初期化 runs with blnKeyInit False.
    ''' </summary>
    Private mdecOldTax As Decimal = 0D

    'EOS未処理判断
    Private mblnEOS As Boolean = False

    'ロス卸時のJAN名称を設定
    Private mlngLostJan As Long = 0
#End Region

#Region "◆  Ｆｏｒｍ・デフォルト・インスタンス　◆"
    Public Sub New()
        MyBase.New()

        '「 Windows フォーム デザイナー」で必要です。
        InitializeComponent()
        ' Set here and not earlier because the combo only exists once InitializeComponent has run.
        Me.cboKUBUN.FlatStyle = FlatStyle.Popup
        '開発チームによるこの呼び出しは必ず実行される必要があります。

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        gstrVER = "Ver " & Me.ProductVersion

    End Sub

    '引数付コンストラクタ
    Public Sub New(ByVal strArg As String)
        ' Chains to the parameterless constructor so that designer initialization and the version
        ' string run first.
        Me.New()

    End Sub

    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
        Me.New()
        ' A caller-supplied DB object is kept, and Load creates a new one only while gobjCommDB is
        ' still Nothing.
        gobjCommDB = objCommDB

    End Sub

    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB, ByVal strArg As String)
        Me.New()
        gobjCommDB = objCommDB
    End Sub
#End Region

#Region "  ◆  イベント処理  ◆  "

#Region "マスタ名称の設定"
    ''' <summary>
    ''' Handles five master captions from the XML screen definition. A missing caption gets a
    ''' default name and leaves its message as it is. A present caption rebuilds the matching
    ''' message; for example, XmlTENPO = "支店" gives gstrMsg店舗未登録 = "支店 未登録".
    ''' </summary>
    Private Sub subCheckMasterName()
        If mXml画面定義.XmlTENPO Is Nothing Then
            mXml画面定義.XmlTENPO = "店舗"
        Else
            gstrMsg店舗未登録 = mXml画面定義.XmlTENPO + " 未登録"
        End If
        If mXml画面定義.XmlBUMON Is Nothing Then
            mXml画面定義.XmlBUMON = "部門"
        Else
            gstrMsg部門未登録 = mXml画面定義.XmlBUMON + " 未登録"
            gstrMsg部門扱い = mXml画面定義.XmlBUMON + "扱い"
        End If
        '仕入先
        If mXml画面定義.XmlSIIRE Is Nothing Then
            mXml画面定義.XmlSIIRE = "仕入先"
        Else
            ' Replace is used here instead of a rebuild, so only the word "仕入先" in the existing
            ' message changes and the rest of its wording stays.
            gstrMsg仕入先不一致 = gstrMsg仕入先不一致.Replace("仕入先", mXml画面定義.XmlSIIRE)
        End If
        If mXml画面定義.XmlSYOHN Is Nothing Then
            mXml画面定義.XmlSYOHN = "商品"
        Else
            gstrMsg商品未登録 = mXml画面定義.XmlSYOHN + " 未登録"
        End If
        If mXml画面定義.XmlTANTO Is Nothing Then
            mXml画面定義.XmlTANTO = "担当者"
        Else
            gstrMsg担当者未登録 = mXml画面定義.XmlTANTO + " 未登録"
        End If
    End Sub
#End Region

    ''' <summary>
    ''' フォームロード処理   
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmH0302MT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'データベースオプジェクトの生成
        If gobjCommDB Is Nothing Then
            ' Reached only when no constructor passed a DB object.
            gobjCommDB = New clsCommDB.mclsCommDB()
        End If

        'DB起動順番チェック
        mIniCnnState = gobjCommDB.mcnnMate.State

        '処理モードの保管（新規モード）
        genmMode = 処理Mode.新規

        '開始処理
        If fncStartMain() = False Then
            End
        End If
        'XML 画面定義の取得
        Call subXml_画面定義_Read()

        ' Must follow subXml_画面定義_Read because it reads and fills mXml画面定義.
        subCheckMasterName()

        '画面共通系
        'ヘッダーパネルの初期処理
        Call subInit_HeadPanel()

        'Fキーパネルの初期処理
        Call subInit_FuncPanel(mblnFkeyUse)

        '処理区分（削除等）での画面初期化 
        '間に　明細プロパティーを行に統一　その後　サブトーテル行追加
        Call subSet_MrsPropaty()
        '合計検証する。
        If gintIni合計検証 <> 0 Then
            ' The total box becomes editable only when the total-verification setting is nonzero.
            Me.txtGoukei.ReadOnly = False
        End If
        gblnModeASP = False
        ' System type 1 turns on ASP mode. The later full clear uses it to disable the settings
        ' key (F設定 = Not gblnModeASP).
        If gobjCommDB.gintSYS_TYPE = 1 Then
            gblnModeASP = True
        End If
        ' With True this clears the key area only. The block that re-enables inputs, sets function
        ' keys and empties the grid runs later, when subInitDB calls sub画面初期化(False).
        Call sub画面初期化(True)
        ' Empties the cost-change period labels and their shared values so that no earlier period
        ' is shown or used.
        lbl原価DateStart.Text = ""
        lbl原価DateEnd.Text = ""
        gstr原価DateStart = ""
        gstr原価DateEnd = ""
        chk原価変更.Checked = False
    End Sub

    ''' <summary>
    ''' Refresh comes before subInitDB so the panels are painted before the blocking data load
    ''' starts.
    ''' </summary>
    Private Sub frmH0302MT_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        'ファンクションキー初期処理
        Call subFkey_Function()

        'パネル部の表示
        Call Me.CntHP.mcntHP_Disp()

        ' ーを再表示
        Me.Refresh()

        Call subInitDB()

        Dim frm As New H1210MT.FrmH1210MT(gobjCommDB, gstrPGMID)
    End Sub

    ''' <summary>
    ''' Stores the current staff, staff level and last CSV path in the XML initial settings before
    ''' the common end routine runs.
    ''' </summary>
    Private Sub frmH0302MT_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        gobjCommDB.Xml初期設定.Xml担当者 = glngIni担当者.ToString
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.psb共通終了()

        'DB起動順番チェック
        If mIniCnnState = ConnectionState.Closed Then
            ' Closes the connection only when Load found it closed, so a connection that was
            ' already open stays open.
            gobjCommDB.mcnnMate.Close()
        End If
    End Sub

    ''' <summary>
    ''' 初期処理   
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subInitDB()
        Dim strMsg As String

        ' The wait message is shown in panel mode 5 and refreshed right away because fncInitDB
        ' runs on the UI thread and nothing repaints until it returns.
        Me.CntFP.mcntFPstrMsg = " 初期情報を取得中・・・  しばらくお待ち下さい"
        Me.CntFP.cntsubFP_Disp(5)
        Me.CntFP.Refresh()

        '初期データ取得開始() '（１）
        strMsg = fncInitDB()

        ' Any non-empty message from fncInitDB is treated as fatal: it is shown and the
        ' application ends.
        If strMsg <> "" Then
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If

        ' Index data for five masters is fetched before the combos below are bound to the global
        ' tables.
        Call subMF_Index_Get_Tenpo()
        Call subMF_Index_Get_Siire()
        Call subMF_Index_Get_Tanto()
        Call subMF_Index_Get_Bumon()
        Call subMF_Index_Get_Tyouai()

        '初期データコンボへ設定 '（２）
        With Me.cboTenpo
            .DataSource = gdtbTENPO
            .DisplayMember = "NM"
        End With
        With Me.cboSiire
            .DataSource = gdtbSIIRE
            .DisplayMember = "NM"
        End With
        With Me.cboTanto
            ' When gintTantoCheck is 1, the staff combo is limited to rows whose TENPO equals
            ' gintIni店舗. Clone copies only the schema and ImportRow copies each match. For
            ' example, store 3 with two staff gives a two-entry list. If nothing matches, the full
            ' table is bound, so the filter never leaves the combo empty.
            If gintTantoCheck = 1 Then
                Dim tmpTantoRows As DataRow()
                'テーブルをクローンする。
                Dim tmpTanto As DataTable = gdtbTANTO.Clone

                tmpTantoRows = gdtbTANTO.Select("TENPO = " & gintIni店舗)
                '行がある場合
                '追加するレコードが取得できた場合の処理
                If tmpTantoRows.Length <> 0 Then
                    For Each r As DataRow In tmpTantoRows
                        tmpTanto.ImportRow(r)
                    Next
                    .DataSource = tmpTanto
                Else
                    .DataSource = gdtbTANTO
                End If
            Else
                .DataSource = gdtbTANTO
            End If

            .DisplayMember = "NM"
        End With
        With Me.cboTyouai
            .DataSource = gdtbTYOUAI
            .DisplayMember = "NM"
        End With


        Me.lblPrinter.Text = modMyTool.fncCheckPrinter(mXml画面定義.XmlMyPrinter.Trim())

        Call subTANTO_Get(False)

        '初期担当者が現れるまで、担当者を取得する
        '初期担当者が退職した場合、次の従業員に移る
        Me.CntHP.mcntHP_NAME(8) = glngIni担当者.ToString
        ' Calls subTANTO_Get again until header slot 8 holds a number above zero, which moves past
        ' a retired initial staff member as the comment above says.
        Do Until CLng(Me.CntHP.mcntHP_NAME(8)) > 0
            Call subTANTO_Get(False)
        Loop

        Call Me.CntHP.mcntHP_Disp()

        '画面初期化  //'（ファンクションキー）
        Call sub画面初期化(False)

        txtTanto.Text = glngIni担当者.ToString
        '20060111 仮追加
        Me.lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, glngIni担当者)

        ' A processing store other than the head-office store is fixed into the store field, and
        ' both store inputs are disabled. The re-enable step in sub画面初期化 runs only for the head
        ' office, so this lock holds after each clear.
        If gintIni処理店舗 <> C_本部店舗 Then
            txtTenpo.Text = gintIni処理店舗.ToString()
            txtTenpo.Enabled = False
            Me.lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
            cboTenpo.Enabled = False
        Else
            txtTenpo.Text = gintIni店舗.ToString()
            Me.lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
        End If

        ' A new template is built on every call and assigned only after its columns are changed.
        ' Quantities get two decimals when gbln数量小数桁 is set. Catalog-number input (value 1) shows
        ' CATALOG, hides EOS and relabels the header; any other value hides CATALOG and blanks the
        ' header.
        Dim objMulti As New Template_F0302
        If gbln数量小数桁 = True Then
            objMulti.KOSU.DecimalPlaces = 2
        End If
        If gintカタログ番号入力 = 1 Then
            objMulti.EOS.Visible = False
            objMulti.ColumnHeader_EOS.Value = "カタログ番号 *"
        Else
            objMulti.CATALOG.Visible = False
            objMulti.ColumnHeader_EOS.Value = String.Empty
        End If
        Me.mrsMeisai.Template = objMulti
        ' This code only ever shows the cost-change controls, when gint原価変更 is 1, and never hides
        ' them.
        If gint原価変更 = 1 Then
            chk原価変更.Visible = True
            btnDateIn.Visible = True
        End If
        ' With multiple tax rates on, both rate/tax label pairs are shown. sub画面初期化 resets them to
        ' " %" and "0".
        If gobjCommDB.MultipleTax = 1 Then
            lblTitle消費税１.Visible = True
            lblTitle消費税２.Visible = True
            lbl税率１.Visible = True
            lbl税率２.Visible = True
            lbl消費税１.Visible = True
            lbl消費税２.Visible = True
        End If
        Me.pnlKey.Enabled = True

        Me.cboKUBUN.Focus()
        ' Runs after focus is set, which reopens the flow that sub画面初期化 closed while it reset the
        ' controls.
        mblnChk_Cancel = False

        ' ーを再表示
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Ｆキー機能名初期表示処理  
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subFkey_Function()
        ' Copies mblnFkeyUse into the panel for keys 1 to C_MAX_Fkey (index 0 is not copied) and
        ' redraws in mode 1. It must be called after the flags change for the panel to reflect
        ' them.
        Dim intI As Integer
        For intI = 1 To C_MAX_Fkey
            If mblnFkeyUse(intI) = True Then
                Me.CntFP.mcntFPintF_FUNC(intI) = True
            Else
                Me.CntFP.mcntFPintF_FUNC(intI) = False
            End If
        Next intI
        Me.CntFP.cntsubFP_Disp(1)
    End Sub

    ''' <summary>
    ''' エンター時（イベントキャンセル）点滅解除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub subTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' 画面の初期化（初期処理・クリア処理）  
    ''' </summary>
    ''' <param name="blnKeyInit">キー部クリアの制御（True:実行  False:未実行)</param>
    ''' <remarks></remarks>
    Private Sub sub画面初期化(ByVal blnKeyInit As Boolean)
        ' Raised while controls are reset and lowered again at the end of this method.
        mblnChk_Cancel = True
        'キー部の制御
        Call subInit_KeyControl(blnKeyInit)

        With Me
            '数量合計
            .txtUnsou.Text = "0"
            .txtUnsou.Enabled = False
            .lblTkosu.Text = "0"

            '商品計
            .txtGoukei.Text = "0"
            .lblTDkei.Text = "0"
            .lblTUkei.Text = "0"

            '消費税
            .txtTAX.Text = "0"
            .txtTAX.Enabled = False

            '値引額
            .txtNEBIK.Text = "0"
            .txtNEBIK.Enabled = False

            .lblHDenp.Visible = False
            .lblHDenpNM.Visible = False

            .lbl税率１.Text = " %"
            .lbl税率２.Text = " %"

            .lbl消費税１.Text = "0"
            .lbl消費税２.Text = "0"
        End With
        '処理区分（削除等）での画面初期化 
        Call sub処理区分画面設定(genmMode)

        ' Only with blnKeyInit False: re-enables the key inputs, resets label colors, recomputes
        ' function keys, empties the grid and resizes the detail arrays.
        If blnKeyInit = False Then
            With Me
                If .pnlKey.Enabled = False Then
                    .pnlKey.Enabled = True
                End If
                If .cboKUBUN.Enabled = False Then
                    .cboKUBUN.Enabled = True
                End If
                If .txtSiire.Enabled = False Then
                    .txtSiire.Enabled = True
                End If
                If .cboSiire.Enabled = False Then
                    .cboSiire.Enabled = True
                End If
                If .chkItaku.Enabled = False Then
                    .chkItaku.Enabled = True
                End If
                If gintIni処理店舗 = C_本部店舗 Then
                    If .txtTenpo.Enabled = False Then
                        .txtTenpo.Enabled = True
                    End If
                    If .cboTenpo.Enabled = False Then
                        .cboTenpo.Enabled = True
                    End If
                End If
                If .txtSDate.Enabled = False Then
                    .txtSDate.Enabled = True
                End If
                If .txtDenp.Enabled = False Then
                    .txtDenp.Enabled = True
                End If
                If .txtDDate.Enabled = False Then
                    .txtDDate.Enabled = True
                End If
                .lblTenpoNM.BackColor = Color.FromArgb(192, 255, 255)
                .lblSiireNM.BackColor = Color.FromArgb(192, 255, 255)
                .lblTyouaiNM.BackColor = Color.FromArgb(192, 255, 255)
                .lblTantoNM.BackColor = Color.FromArgb(192, 255, 255)
            End With

            mblnFkeyUse(F終了) = True
            mblnFkeyUse(F中止) = True
            mblnFkeyUse(F新規) = True
            mblnFkeyUse(F変更) = True
            mblnFkeyUse(F削除) = True


            '区分 2,3,4       1,6 以外
            If Me.cboKUBUN.SelectedIndex = 1 Or Me.cboKUBUN.SelectedIndex = 5 Then
                mblnFkeyUse(Fモニター) = False
                If genmMode = 処理Mode.新規 Then
                    mblnFkeyUse(F印刷) = False
                Else
                    mblnFkeyUse(F印刷) = True
                End If
            Else
                mblnFkeyUse(Fモニター) = True
                mblnFkeyUse(F印刷) = True

            End If

            '返品をクリアしない場合'及び返品以外　2,3,4 以外
            If gint返品DDATE = 1 AndAlso (Me.cboKUBUN.SelectedIndex = 1 Or _
                Me.cboKUBUN.SelectedIndex = 2 Or _
                Me.cboKUBUN.SelectedIndex = 3 Or _
                Me.cboKUBUN.SelectedIndex = 5) _
                Then
                ' Overrides the block above. When gint返品DDATE is 1, index 2 first gets print on
                ' there and then loses it here, and the same holds for indexes 1, 3 and 5.
                mblnFkeyUse(F印刷) = False
            End If

            ' F商品 is only switched on here, never off.
            If gblnMT1210 = True Then
                mblnFkeyUse(F商品) = True
            End If
            If genmMode = 処理Mode.新規 Then
                mblnFkeyUse(F検索) = False
            Else
                mblnFkeyUse(F検索) = True
            End If
            mblnFkeyUse(F実行) = False
            mblnFkeyUse(F担当) = True
            mblnFkeyUse(F設定) = Not gblnModeASP
            ' The free key is enabled only for program id "H0302NZ".
            If gstrPGMID = "H0302NZ" Then
                mblnFkeyUse(Fフリー) = True
            Else
                mblnFkeyUse(Fフリー) = False
            End If
            Call subFkey_Function()

            'グリッドの制御
            If 0 < Me.mrsMeisai.RowCount Then
                Me.mrsMeisai.ClearSelection()
                Me.mrsMeisai.RowCount = 0
            End If

            ' ReDim without Preserve drops all detail data and leaves six elements, 0 to 5.
            ReDim gudtMeisai(5)

            ReDim gudtIniValue(5)

            mdecOldTax = 0D
        End If
        If gblnUse = False Then
            Me.lblTDkei.ForeColor = Color.White
            Me.lblTDkei.Refresh()
        End If
        ' Cleared on every call, whether or not the key area is reset.
        mlngLostJan = 0

        mblnChk_Cancel = False
    End Sub

    ''' <summary>
    ''' ファンクションキークリック時の処理   
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmH0302MT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        '矢印キー等の処理と
        Select Case e.KeyCode
            ' Holding Shift switches the panel to mode 2, and KeyUp returns it to mode 1.
            Case Keys.ShiftKey   'Ｆキー表示
                '各キーの表示
                Me.CntFP.cntsubFP_Disp(2)
            Case Keys.F1 To Keys.F24

                ' Maps the key to its F-number: Keys.F5 - (Keys.F1 - 1) gives 5, and F1 gives 1.
                Me.CntFP.cntFkey_Down_Chk(e.KeyCode - (Keys.F1 - 1))
            Case Keys.Up

                ' GrapeCity controls such as the grid and the KUBUN combo keep Up for themselves.
                ' mblnFlgUpKey is True only while SelectNextControl moves focus backward and is
                ' reset right after.
                If (Me.ActiveControl.CompanyName <> "GrapeCity" AndAlso Me.ActiveControl IsNot Me.cboKUBUN) Then
                    mblnFlgUpKey = True
                    Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
                End If
                mblnFlgUpKey = False
            Case Keys.Down

                ' Down also leaves txtDenp alone, in addition to the exclusions for Up.
                If (Me.ActiveControl.CompanyName <> "GrapeCity" AndAlso Me.ActiveControl IsNot Me.cboKUBUN AndAlso Me.ActiveControl IsNot Me.txtDenp) Then
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
            ' Page keys are caught but do nothing.
            Case Keys.PageUp
            Case Keys.PageDown
        End Select

    End Sub

    ''' <summary>
    ''' シフトキーアップ'ファンクション制御   
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmH0302MT_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        Select Case e.KeyCode
            Case Keys.ShiftKey   'Ｆキー表示
                '各キーの表示
                Call Me.CntFP.cntsubFP_Disp(1)
        End Select

    End Sub

#End Region

#Region "◆　ファンクション処理　◆ "
    ''' <summary>
    ''' Ｆキャンセル処理   
    ''' </summary>
    ''' <param name="e">マウスの上下</param>
    ''' <param name="intI">Ｆキーの番号</param>
    ''' <remarks></remarks>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse

        ' Button release clears the cancel flag, turns the exit check back on and clears the
        ' product flag. Pressing the end, stop or staff key does the opposite for the first two,
        ' so for F終了 they are switched on press and restored on release.
        If e = False Then

            '流れ　解除-----------------------------------
            mblnChk_Cancel = False
            '
            NnsTextBox.NnsTextBox.NnsExitCheckSh = True
            mblnFlagMT1210 = False
            '--------------------------------------------
        Else
            Select Case True
                Case F終了 = intI Or F中止 = intI Or F担当 = intI
                    '流れ　終了-----------------------------
                    NnsTextBox.NnsTextBox.NnsExitCheckSh = False
                    '
                    mblnChk_Cancel = True
                    '--------------------------------------
            End Select
            If intI = F商品 Then
                ' Records that the product key was pressed. The next release clears it again.
                mblnFlagMT1210 = True
            End If
        End If

    End Sub
#End Region

End Class
