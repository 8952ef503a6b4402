' 代替（stand-in）: メーカー製のファンクションキーパネル cntFkeyPanel / cntFkeyPanel86 の代わりに、
'   UserControl の上にメッセージ行・進捗バー・F1～F12 の 12 個のボタンを並べた小さなパネル。
'   Shift の段（cntsubFP_Disp(2)）では同じボタンが F13～F24 になる（Shift+F1 は 13）。
'   ボタンのマウス押下・離しは、フォーカスが移る（＝前のコントロールの検査が走る）前に cntFkey_Mouse で知らせ、
'   そのあとのクリックで cntFkey_Down を起こす。
Option Strict Off
Option Explicit On

Namespace cntFkeyPanel

    Public Class cntFkeyPanel
        Inherits UserControl

        Private Const C_KEYS As Integer = 24

        ''' <summary>キーの使用可否（添字 1～24。0 はパネル全体の印として呼び出し側が True にする）</summary>
        Public mcntFPintF_FUNC(C_KEYS) As Boolean
        ''' <summary>キー名（"F1" など、ボタン上段）</summary>
        Public mcntFPstrL_NAME(C_KEYS) As String
        ''' <summary>機能名（"終了" など、ボタン下段）</summary>
        Public mcntFPstrB_NAME(C_KEYS) As String
        Public mcntFPcolBColor(C_KEYS) As Color
        Public mcntFPcolFColor(C_KEYS) As Color
        ''' <summary>メッセージ行の文（cntsubFP_Disp(5) で表示）</summary>
        Public mcntFPstrMsg As String = ""
        ''' <summary>進捗バー (0)=最大値（0 で隠す） (1)=現在値（cntsubFP_Disp(6) で表示）</summary>
        Public mcntFPintPbar(1) As Integer

        ''' <summary>使用可のキーが押された（キーボード・クリック）。e はキー番号 1～24。</summary>
        Public Event cntFkey_Down(ByVal e As Integer)
        ''' <summary>ボタンのマウス押下 (e=True)・離し (e=False)。クリックより先、フォーカス移動より先に起こる。</summary>
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        Private ReadOnly mlblMsg As New Label
        Private ReadOnly mpbrBar As New ProgressBar
        Private ReadOnly mbtnKey(12) As FkeyButton      ' 1～12
        ''' <summary>表示中の段 1:F1～F12  2:F13～F24</summary>
        Private mintRow As Integer = 1

        Public Sub New()
            MyBase.New()
            Me.SuspendLayout()
            Me.BackColor = Color.FromArgb(&HD8, &HE4, &HF0)
            Me.TabStop = False

            mlblMsg.BorderStyle = BorderStyle.Fixed3D
            mlblMsg.BackColor = Color.White
            mlblMsg.ForeColor = Color.Navy
            mlblMsg.TextAlign = ContentAlignment.MiddleLeft
            mlblMsg.AutoSize = False
            Me.Controls.Add(mlblMsg)

            mpbrBar.Visible = False
            mpbrBar.Minimum = 0
            Me.Controls.Add(mpbrBar)

            For i As Integer = 1 To 12
                mbtnKey(i) = New FkeyButton(Me, i)
                Me.Controls.Add(mbtnKey(i))
            Next
            mcntFP_Init()
            Me.ResumeLayout(False)
        End Sub

        ''' <summary>キーの設定を初期値（全キー使用不可、名前 F1～F12、標準色）に戻し、F1～F12 の段を表示する。</summary>
        Public Sub mcntFP_Init()
            For i As Integer = 0 To C_KEYS
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = If(i = 0, "", "F" & (((i - 1) Mod 12) + 1).ToString)
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
            mintRow = 1
            subShowKeys()
            mlblMsg.Text = ""
            mpbrBar.Visible = False
        End Sub

        ''' <summary>
        ''' 表示 1:F1～F12 の段  2:Shift の段 F13～F24  5:メッセージ mcntFPstrMsg  6:進捗バー mcntFPintPbar
        ''' </summary>
        Public Sub cntsubFP_Disp(ByVal intKind As Integer)
            Select Case intKind
                Case 1, 2
                    mintRow = intKind
                    subShowKeys()
                Case 5
                    mlblMsg.Text = If(mcntFPstrMsg, "")
                    mlblMsg.Refresh()
                Case 6
                    If mcntFPintPbar(0) > 0 Then
                        mpbrBar.Maximum = mcntFPintPbar(0)
                        mpbrBar.Value = Math.Max(0, Math.Min(mcntFPintPbar(1), mcntFPintPbar(0)))
                        mpbrBar.Visible = True
                    Else
                        mpbrBar.Visible = False
                    End If
                    subLayout()
                    mpbrBar.Refresh()
            End Select
        End Sub

        ''' <summary>
        ''' キー番号 intKey（1～24）が使用可なら cntFkey_Down を起こす。Shift を押しながらの 1～12 は 13～24 として扱う
        ''' （フォームは Shift+F1 でも F1 の番号を渡すため）。段の表示ではなく Shift の状態で決める：ダイアログが
        ''' Shift の離しを受け取ると、表示は Shift の段のまま残ることがある。
        ''' </summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey >= 1 AndAlso intKey <= 12 AndAlso (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                intKey += 12
            End If
            subKeyDown(intKey)
        End Sub

        ''' <summary>キー番号 intKey のボタンへフォーカスを移す（Enter・Space で押せる）。</summary>
        Public Sub cntsubFP_Focus(ByVal intKey As Integer)
            Dim intBtn As Integer = If(intKey > 12, intKey - 12, intKey)
            If intBtn >= 1 AndAlso intBtn <= 12 Then
                mbtnKey(intBtn).Focus()
            End If
        End Sub

#Region " 内部処理 "
        Private Sub subKeyDown(ByVal intKey As Integer)
            If intKey < 1 OrElse intKey > C_KEYS Then Exit Sub
            If Not mcntFPintF_FUNC(intKey) Then Exit Sub
            RaiseEvent cntFkey_Down(intKey)
        End Sub

        ''' <summary>ボタン番号（1～12）を、表示中の段のキー番号（1～24）にする。</summary>
        Private Function fncKeyOf(ByVal intBtn As Integer) As Integer
            Return If(mintRow = 2, intBtn + 12, intBtn)
        End Function

        Friend Sub subButtonMouse(ByVal blnDown As Boolean, ByVal intBtn As Integer)
            RaiseEvent cntFkey_Mouse(blnDown, fncKeyOf(intBtn))
        End Sub

        Friend Sub subButtonClick(ByVal intBtn As Integer)
            subKeyDown(fncKeyOf(intBtn))
        End Sub

        Private Sub subShowKeys()
            For i As Integer = 1 To 12
                Dim k As Integer = fncKeyOf(i)
                Dim btn As FkeyButton = mbtnKey(i)
                btn.Text = If(mcntFPstrL_NAME(k), "").Trim() & vbCrLf & If(mcntFPstrB_NAME(k), "")
                btn.Enabled = mcntFPintF_FUNC(k)
                If mcntFPintF_FUNC(k) Then
                    btn.BackColor = mcntFPcolBColor(k)
                    btn.ForeColor = mcntFPcolFColor(k)
                Else
                    btn.BackColor = SystemColors.Control
                    btn.ForeColor = SystemColors.GrayText
                End If
                btn.UseVisualStyleBackColor = False
            Next
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            subLayout()
        End Sub

        ''' <summary>上にメッセージ行（右端に進捗バー）、下に 4 個ずつ 3 組のボタン。</summary>
        Private Sub subLayout()
            If mbtnKey(12) Is Nothing Then Exit Sub
            Dim w As Integer = Me.ClientSize.Width
            Dim h As Integer = Me.ClientSize.Height
            Dim intMsgH As Integer = Math.Max(18, h \ 4)
            Dim intBarW As Integer = If(mpbrBar.Visible, w \ 4, 0)
            mlblMsg.SetBounds(4, 3, Math.Max(10, w - 8 - If(intBarW > 0, intBarW + 4, 0)), intMsgH)
            mpbrBar.SetBounds(w - 4 - intBarW, 3, Math.Max(1, intBarW), intMsgH)

            Dim intTop As Integer = 3 + intMsgH + 4
            Dim intBtnH As Integer = Math.Max(20, h - intTop - 4)
            Dim intGap As Integer = 10                      ' 組と組の間
            Dim intPad As Integer = 2                       ' ボタンの間
            Dim intBtnW As Integer = Math.Max(20, (w - 8 - intGap * 2 - intPad * 9) \ 12)
            Dim x As Integer = 4
            For i As Integer = 1 To 12
                mbtnKey(i).SetBounds(x, intTop, intBtnW, intBtnH)
                x += intBtnW + intPad
                If i Mod 4 = 0 Then x += intGap - intPad
            Next
        End Sub
#End Region

        ''' <summary>
        ''' 1 個のキーボタン。マウスの押下・離しを、Button 自身の処理（フォーカス移動・クリック）より先にパネルへ知らせる。
        ''' クリックは、ボタンがフォーカスを得られたとき（前のコントロールの検査が通ったとき）だけ有効。
        ''' </summary>
        Private Class FkeyButton
            Inherits Button

            Private Const WM_LBUTTONDOWN As Integer = &H201
            Private Const WM_LBUTTONUP As Integer = &H202
            Private Const WM_LBUTTONDBLCLK As Integer = &H203

            Private ReadOnly mPanel As cntFkeyPanel
            Private ReadOnly mintBtn As Integer
            Private mblnPressed As Boolean = False

            Public Sub New(ByVal pnl As cntFkeyPanel, ByVal intBtn As Integer)
                mPanel = pnl
                mintBtn = intBtn
                Me.TabStop = False
                Me.FlatStyle = FlatStyle.Standard
                Me.TextAlign = ContentAlignment.MiddleCenter
            End Sub

            Protected Overrides Sub WndProc(ByRef m As Message)
                Select Case m.Msg
                    Case WM_LBUTTONDOWN, WM_LBUTTONDBLCLK
                        If Me.Enabled Then
                            mblnPressed = True
                            mPanel.subButtonMouse(True, mintBtn)
                        End If
                    Case WM_LBUTTONUP
                        If mblnPressed Then
                            mblnPressed = False
                            mPanel.subButtonMouse(False, mintBtn)
                        End If
                End Select
                MyBase.WndProc(m)
                If (m.Msg = WM_LBUTTONDOWN OrElse m.Msg = WM_LBUTTONDBLCLK) AndAlso mblnPressed AndAlso Not Me.Focused Then
                    ' 前のコントロールの検査で取り消され（メッセージ画面が出て）押下が終わった：離しも知らせて対にする
                    mblnPressed = False
                    mPanel.subButtonMouse(False, mintBtn)
                End If
            End Sub

            Protected Overrides Sub OnClick(e As EventArgs)
                MyBase.OnClick(e)
                ' 前のコントロールの検査で取り消されて、フォーカスがここへ来なかったときは押さなかったことにする
                If Not Me.Focused Then Exit Sub
                mPanel.subButtonClick(mintBtn)
            End Sub
        End Class

    End Class

End Namespace

Namespace cntFkeyPanel86

    ''' <summary>cntFkeyPanel と同じパネル（frmH0301MT_設定 が使う版）。</summary>
    Public Class cntFkeyPanel86
        Inherits cntFkeyPanel.cntFkeyPanel
    End Class

End Namespace
