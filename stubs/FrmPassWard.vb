' 代替（stand-in）: メーカー製のパスワード確認画面 FrmPassWard.frmPassW の代わり。
'   伝票の変更（F7）・削除（F8）の前に開かれ、正しいパスワードのときだけ DialogResult.Yes で閉じる。
'   正しいパスワードは初期設定ファイルの スーパーパスワード（Xml初期設定.XmlSuperPassWord）。
'   呼び出し側は何も渡さないので、clsCommDB で同じ初期設定ファイルを読んで確かめる。
Option Strict Off
Option Explicit On

Namespace FrmPassWard

    Public Class frmPassW
        Inherits Form

        Private ReadOnly mlblMsg As New Label
        Private ReadOnly mtxtPass As New TextBox
        Private ReadOnly mbtnOK As New Button
        Private ReadOnly mbtnCancel As New Button

        Public Sub New()
            MyBase.New()
            Me.Text = "パスワード確認"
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
            AddHandler mbtnOK.Click, AddressOf subOK_Click
            mbtnCancel.Text = "取消"
            mbtnCancel.SetBounds(208, 72, 80, 26)
            mbtnCancel.DialogResult = DialogResult.Cancel

            Me.Controls.AddRange(New Control() {mlblMsg, mtxtPass, mbtnOK, mbtnCancel})
            Me.AcceptButton = mbtnOK
            Me.CancelButton = mbtnCancel
        End Sub

        ''' <summary>開くたびに入力を消して開く。正しいパスワードのときだけ Yes。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            mtxtPass.Text = ""
            Me.ActiveControl = mtxtPass
            Dim ctlBack As Control = DialogFocus.fncFocused()
            Dim R As DialogResult = MyBase.ShowDialog()
            DialogFocus.subRestore(ctlBack)
            Return R
        End Function

        ''' <summary>数字だけ打てる</summary>
        Private Sub subPass_KeyPress(sender As Object, e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not (e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c) Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>正しければ Yes で閉じる。違えば知らせて打ち直させる。</summary>
        Private Sub subOK_Click(sender As Object, e As EventArgs)
            Dim intPass As Integer
            If Integer.TryParse(mtxtPass.Text, intPass) AndAlso intPass = fncGetPassWord() Then
                Me.DialogResult = DialogResult.Yes
                Exit Sub
            End If
            MessageBox.Show("パスワードが違います。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mtxtPass.Text = ""
            mtxtPass.Focus()
        End Sub

        ''' <summary>初期設定ファイルのスーパーパスワード</summary>
        Private Shared Function fncGetPassWord() As Integer
            Dim objCommDB As New clsCommDB.mclsCommDB()
            objCommDB.mstrPATH = Application.StartupPath()
            If objCommDB.pfc共通開始(Nothing) = False Then
                Throw New InvalidOperationException("初期設定ファイルを読めません")
            End If
            Return CInt(objCommDB.Xml初期設定.XmlSuperPassWord)
        End Function

    End Class

End Namespace
