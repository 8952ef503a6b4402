''' <summary>
''' Lets a user edit the per-item settings held in a 項目 array, by default gudt項目Data0301 or else the
''' array and item count passed to the second constructor. Load binds entries 2 to mintMax項目 to a
''' row of controls each: a radio button for intFocus, two combo boxes for intLevel and intInit, and
''' a text box for strNewSet. Shown builds the header and the F1, F3 and F12 key panel, then asks
''' for the super password and closes the form if it does not match. F1 closes with Cancel and F3
''' reloads the rows from the array. F12, once confirmed, writes the rows back into that same array
''' object and closes with Yes.
''' </summary>
Public Class frmH0301MT_設定

    ''-------------------------------------------------------------------------------
    '''	<summary>
    '''       Formファンクションキーテーブル	 
    '''	</summary>
    ''-------------------------------------------------------------------------------
    Dim Fkey(C_MAX_Fkey) As Boolean
    ''' <summary>
    ''' Indexed by item number like mudt項目Data; Load fills slots 2 to 14, so slots 0 and 1 stay
    ''' Nothing and are never touched by the loops.
    ''' </summary>
    Dim mrbn(C_MAX_項目0301) As RadioButton
    Dim mcboUse(C_MAX_項目0301) As ComboBox
    Dim mcboInit(C_MAX_項目0301) As ComboBox
    Dim mtxtValue(C_MAX_項目0301) As TextBox

    ''' <summary>
    ''' These values are both the F-key number and the panel slot, because KeyDown turns F1 to F12
    ''' into 1 to 12.
    ''' </summary>
    Private Const F終了 As Integer = 1
    Private Const F中止 As Integer = 3
    Private Const F実行 As Integer = 12

    '設定する項目データ（0301 か 0302）と最大項目数
    Private mudt項目Data() As 項目 = gudt項目Data0301
    Private mintMax項目 As Integer = C_MAX_項目0301

    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()
        ' InitializeComponent()呼び出しの後で初期化を追加します。

    End Sub

    '項目データを指定して開く（0302 の画面設定など）
    Friend Sub New(ByVal udt項目Data() As 項目, ByVal intMax項目 As Integer)
        ' Runs InitializeComponent and the field initializers first; the two assignments below
        ' then replace the 0301 defaults.
        Me.New()
        mudt項目Data = udt項目Data
        mintMax項目 = intMax項目
    End Sub

    ''-------------------------------------------------------------------------------
    '''	<summary>
    '''       フォームロードイベント	 
    '''	</summary>
    ''' <param name="sender"> イベント発生元 </param>
    ''' <param name="e"> イベント </param>
    ''-------------------------------------------------------------------------------
    Private Sub frmH0301MT_設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Control numbers do not follow item numbers: item 10 uses the *13 controls, items 11 to
        ' 14 use *9 to *12, so the *12 row is item 14.
        Me.mrbn(2) = rbn1
        Me.mrbn(3) = rbn2
        Me.mrbn(4) = rbn3
        Me.mrbn(5) = rbn4
        Me.mrbn(6) = rbn5
        Me.mrbn(7) = rbn6
        Me.mrbn(8) = rbn7
        Me.mrbn(9) = rbn8
        Me.mrbn(10) = rbn13
        Me.mrbn(11) = rbn9
        Me.mrbn(12) = rbn10
        Me.mrbn(13) = rbn11
        Me.mrbn(14) = rbn12
        Me.mcboUse(2) = cboUse1
        Me.mcboUse(3) = cboUse2
        Me.mcboUse(4) = cboUse3
        Me.mcboUse(5) = cboUse4
        Me.mcboUse(6) = cboUse5
        Me.mcboUse(7) = cboUse6
        Me.mcboUse(8) = cboUse7
        Me.mcboUse(9) = cboUse8
        Me.mcboUse(10) = cboUse13
        Me.mcboUse(11) = cboUse9
        Me.mcboUse(12) = cboUse10
        Me.mcboUse(13) = cboUse11
        Me.mcboUse(14) = cboUse12
        Me.mcboInit(2) = cboInit1
        Me.mcboInit(3) = cboInit2
        Me.mcboInit(4) = cboInit3
        Me.mcboInit(5) = cboInit4
        Me.mcboInit(6) = cboInit5
        Me.mcboInit(7) = cboInit6
        Me.mcboInit(8) = cboInit7
        Me.mcboInit(9) = cboInit8
        Me.mcboInit(10) = cboInit13
        Me.mcboInit(11) = cboInit9
        Me.mcboInit(12) = cboInit10
        Me.mcboInit(13) = cboInit11
        Me.mcboInit(14) = cboInit12
        Me.mtxtValue(2) = txtValue1
        Me.mtxtValue(3) = txtValue2
        Me.mtxtValue(4) = txtValue3
        Me.mtxtValue(5) = txtValue4
        Me.mtxtValue(6) = txtValue5
        Me.mtxtValue(7) = txtValue6
        Me.mtxtValue(8) = txtValue7
        Me.mtxtValue(9) = txtValue8
        Me.mtxtValue(10) = txtValue13
        Me.mtxtValue(11) = txtValue9
        Me.mtxtValue(12) = txtValue10
        Me.mtxtValue(13) = txtValue11
        Me.mtxtValue(14) = txtValue12
        '最大項目数より後の行は使わない（0302 には発注伝票番号がない）
        If mintMax項目 < C_MAX_項目0301 Then
            ' The *12 controls are item 14, the last slot bound above, which the loops skip when
            ' mintMax項目 is smaller.
            Label19.Visible = False
            rbn12.Visible = False
            cboUse12.Visible = False
            cboInit12.Visible = False
            txtValue12.Visible = False
        End If


        '----- マスタフォーム表示共通設定 -----

        'ボタン制御
        With Me
            .MaximizeBox = False
            .MinimizeBox = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterScreen
            ' KeyPreview lets the form's KeyDown see F-keys even when a text box or combo has
            ' focus.
            .KeyPreview = True
        End With
        ' Filling the rows here, before the form appears, means the password prompt in Shown is
        ' drawn over a populated screen.
        Call subLoad設定()

    End Sub

    ''-------------------------------------------------------------------------------
    '''	<summary>
    '''       Form初期設定	 
    '''	</summary>
    ''' <param name="sender"> イベント発生元 </param>
    ''' <param name="e"> イベント </param>
    ''-------------------------------------------------------------------------------
    Private Sub frmH0301MT_設定_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        'ヘッダ項目初期化
        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init()

        'ヘッダの環境
        'ヘッダにフォーム名表示
        CntHP.mcntHP_NAME(0) = mudt項目Data(0).strName & " ﾒﾝﾃﾅﾝｽ"
        'ヘッダ環境表示
        CntHP.mcntHP_Disp()

        'ファンクション環境

        CntFP.mcntFPintF_FUNC(0) = True
        '　使用Function
        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F1"
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPcolBColor(F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = Color.Black

        CntFP.mcntFPintF_FUNC(F中止) = True
        CntFP.mcntFPstrL_NAME(F中止) = "F3"
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = Color.Red

        CntFP.mcntFPintF_FUNC(F実行) = True
        CntFP.mcntFPstrL_NAME(F実行) = "F12"
        CntFP.mcntFPstrB_NAME(F実行) = "実行"
        CntFP.mcntFPcolBColor(F実行) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(F実行) = Color.DarkGreen

        'キー設定を反映
        Dim w As Integer
        ' Copies the enabled flags for slots 1 to C_MAX_Fkey; slot 0 is set on the panel but not
        ' copied.
        For w = 1 To C_MAX_Fkey
            Me.Fkey(w) = CntFP.mcntFPintF_FUNC(w)
        Next

        'Ｆキーパネル表示
        CntFP.cntsubFP_Disp(1)
        ' Runs last so the header and key panel are already drawn behind the password dialog.
        Call sub処理開始()

    End Sub

    ''-------------------------------------------------------------------------------
    '''	<summary>
    '''       Formキーダウンイベント	 
    '''	</summary>
    ''' <param name="sender"> イベント発生元 </param>
    ''' <param name="e"> キーイベント </param>
    ''-------------------------------------------------------------------------------
    Private Sub frmH0301MT_設定_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        'ファンクション区のKeyPushイベント
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
            ' Keys.F1 is 112, so subtracting 111 gives the key number: F12 (123) becomes 12,
            ' matching F実行.
            Call CntFP.cntFkey_Down_Chk(e.KeyCode - 111)
        End If

    End Sub

    ''-------------------------------------------------------------------------------
    '''	<summary>
    '''       FromKeuUpイベント
    '''	</summary>
    ''' <param name="sender"> イベント発生元 </param>
    ''' <param name="e"> キーイベント </param>
    ''-------------------------------------------------------------------------------
    Private Sub frmH0301MT_設定_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

    End Sub

    ''-------------------------------------------------------------------------------
    '''	<summary>
    '''       ファンクションキーイベント
    '''	</summary>
    ''' <param name="e"> ファンクション区を示すintager </param>
    ''-------------------------------------------------------------------------------
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        ' Raised by the key panel with a slot number; any slot other than 1, 3 or 12 does nothing.
        Select Case e
            Case F終了
                '終了
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            Case F中止
                ' Reloads from mudt項目Data, which discards unsaved edits on screen.
                Call subLoad設定()
            Case F実行
                ' The form stays open when the user declines the confirmation, since the function
                ' then returns False.
                If fnc設定実行() Then
                    Me.DialogResult = Windows.Forms.DialogResult.Yes
                    Me.Close()
                End If
        End Select

    End Sub


    ''-------------------------------------------------------------------------------
    '''	<summary>
    '''       処理開始
    '''	</summary>
    ''-------------------------------------------------------------------------------
    Private Sub sub処理開始()

        ' Uses the shared password dialog and reads the number it stores in mintPassWord after it
        ' closes.
        gobjPassWord.ShowDialog()

        If gobjPassWord.mintPassWord <> gintIniSuperPassWord Then
            Call MessageBox.Show("パスワードが違います。処理を終了します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Closing from Shown ends the form before any edit can be made.
            Me.Close()
        End If

    End Sub


    ''-------------------------------------------------------------------------------
    '''	<summary>
    '''       画面表示データ読込み
    '''	</summary>
    ''-------------------------------------------------------------------------------
    Private Sub subLoad設定()

        Dim i As Integer
        Dim intValue As Integer

        ' Starts at 2 because entry 0 supplies the header name and entry 1 has no row on this
        ' screen.
        For i = 2 To mintMax項目
            Call subSetComboBox(Me.mcboUse(i), mudt項目Data(i).intLevel)
            Call subSetComboBox(Me.mcboInit(i), mudt項目Data(i).intInit)
            intValue = fncCheck_CInt(mudt項目Data(i).strNewSet.Trim)

            Select Case i
                Case KeyCtrl.区分
                    ' 区分 accepts only values up to 1: a stored 2 shows "0", while 1, 0 or a
                    ' negative value shows unchanged.
                    If intValue > 1 Then
                        Me.mtxtValue(i).Text = "0"
                    Else
                        Me.mtxtValue(i).Text = intValue.ToString
                    End If
                ' These three are shown as on/off: 0 shows "0" and any other value, such as 5 or
                ' -1, shows "1".
                Case KeyCtrl.委託仕入, KeyCtrl.特売仕入, KeyCtrl.伝票印刷
                    If intValue = 0 Then
                        Me.mtxtValue(i).Text = "0"
                    Else
                        Me.mtxtValue(i).Text = "1"
                    End If
                ' 店舗 and 担当者 ignore the stored strNewSet and show the ini values, which are then
                ' saved into strNewSet on F12.
                Case KeyCtrl.店舗
                    Me.mtxtValue(i).Text = gintIni処理店舗.ToString
                Case KeyCtrl.担当者
                    Me.mtxtValue(i).Text = glngIni担当者.ToString
                Case Else
                    ' Other items show strNewSet untrimmed, though the parsed value above used the
                    ' trimmed text.
                    Me.mtxtValue(i).Text = mudt項目Data(i).strNewSet
            End Select

            If 0 < mudt項目Data(i).intFocus Then
                ' Only sets Checked on items whose intFocus is positive; no button is unchecked
                ' here.
                Me.mrbn(i).Checked = True
            End If
        Next
    End Sub

    ''-------------------------------------------------------------------------------
    '''	<summary>
    '''       topコンボ
    '''	</summary>
    ''-------------------------------------------------------------------------------
    Private Sub subSetComboBox(ByVal cmb As ComboBox, ByVal intValue As Integer)

        ' Index 0 means set and index 1 means not set: intValue 1 or 2 gives index 0, and 0 gives
        ' index 1.
        If intValue <> 0 Then
            cmb.SelectedIndex = 0
        Else
            cmb.SelectedIndex = 1
        End If

    End Sub

    ''-------------------------------------------------------------------------------
    '''	<summary>
    '''       設定更新処理
    '''	</summary>
    ''-------------------------------------------------------------------------------
    Private Function fnc設定実行() As Boolean

        Dim i As Integer
        Dim strMsg As String = ""

        fnc設定実行 = False
        strMsg = "この設定に更新してもよろしいですか？　"

        ' Any answer but Yes leaves the function False, so the caller keeps the form open with the
        ' edits on screen.
        If Windows.Forms.DialogResult.Yes <> MessageBox.Show(strMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            '再度処理確認
            Exit Function
        End If
        ' Writes back only entries 2 to mintMax項目, matching what subLoad設定 loaded.
        For i = 2 To mintMax項目
            With mudt項目Data(i)
                ' Xor 1 reverses the mapping of subSetComboBox: index 0 stores 1 and index 1
                ' stores 0, so a stored 2 comes back as 1.
                .intLevel = Me.mcboUse(i).SelectedIndex Xor 1
                .intInit = Me.mcboInit(i).SelectedIndex Xor 1
                ' IIf returns Object, so CInt turns the chosen 1 or 0 back into Integer.
                .intFocus = CInt(IIf(Me.mrbn(i).Checked, 1, 0))
                ' Text is stored as typed; the range rules for 区分 and the on/off items apply only
                ' when it is next loaded.
                .strNewSet = Me.mtxtValue(i).Text
            End With

        Next

        ' Reached only after every row from 2 to mintMax項目 has been written, which the caller
        ' turns into DialogResult.Yes.
        fnc設定実行 = True
    End Function

End Class
