''' <summary>
''' 印刷プレビュー。呼び出し側が Viewer1.Document に帳票の Document を渡して ShowDialog する。
''' 印刷（Y）で DialogResult.Yes、戻る（N・Esc・閉じる）で No / Cancel を返す。
''' </summary>
Public Class frmView

    Private Sub frmView_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' ホイール・矢印・PageUp/PageDown でページを送れるようにビューアに入力を向ける
        Me.ActiveControl = Viewer1
    End Sub

    Private Sub frmView_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Y
                Me.DialogResult = DialogResult.Yes
            Case Keys.N
                Me.DialogResult = DialogResult.No
        End Select
    End Sub

End Class
