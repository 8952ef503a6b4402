' 代替（stand-in）: メーカー製の共通ライブラリ cls共通 のパスワード入力画面 mFrmPassWord の代わり。
'   数字のパスワードを伏せ字で入力させ、OK（Enter）で mintPassWord に打った数を入れる。
'   取消（Esc）や空欄のときは -1（どのパスワードとも一致しない）。同じインスタンスを何度でも ShowDialog できる。
Option Strict Off
Option Explicit On

Namespace cls共通

    Public Class mFrmPassWord
        Inherits Form

        ''' <summary>入力されたパスワード（数）。取消・空欄は -1。</summary>
        Public mintPassWord As Integer = -1

        Private ReadOnly mlblMsg As New Label
        Private ReadOnly mtxtPass As New TextBox
        Private ReadOnly mbtnOK As New Button
        Private ReadOnly mbtnCancel As New Button

        Public Sub New()
            MyBase.New()
            Me.Text = "パスワード入力"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(300, 110)

            mlblMsg.Text = "パスワードを入力してください"
            mlblMsg.SetBounds(12, 12, 276, 18)

            mtxtPass.SetBounds(12, 36, 276, 22)
            mtxtPass.PasswordChar = "*"c
            mtxtPass.MaxLength = 9
            mtxtPass.ImeMode = ImeMode.Disable
            AddHandler mtxtPass.KeyPress, AddressOf subPass_KeyPress

            mbtnOK.Text = "OK"
            mbtnOK.SetBounds(116, 72, 80, 26)
            mbtnOK.DialogResult = DialogResult.OK
            mbtnCancel.Text = "取消"
            mbtnCancel.SetBounds(208, 72, 80, 26)
            mbtnCancel.DialogResult = DialogResult.Cancel

            Me.Controls.AddRange(New Control() {mlblMsg, mtxtPass, mbtnOK, mbtnCancel})
            Me.AcceptButton = mbtnOK
            Me.CancelButton = mbtnCancel
        End Sub

        ''' <summary>数字だけ打てる</summary>
        Private Sub subPass_KeyPress(sender As Object, e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not (e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c) Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>開くたびに前の入力を消し、閉じたら打った数を mintPassWord に入れる。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            mintPassWord = -1
            mtxtPass.Text = ""
            Me.ActiveControl = mtxtPass
            Dim ctlBack As Control = DialogFocus.fncFocused()
            Dim R As DialogResult = MyBase.ShowDialog()
            DialogFocus.subRestore(ctlBack)
            Dim intPass As Integer
            If R = DialogResult.OK AndAlso Integer.TryParse(mtxtPass.Text, intPass) Then
                mintPassWord = intPass
            End If
            Return R
        End Function

    End Class

End Namespace
