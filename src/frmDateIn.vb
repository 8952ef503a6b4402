''' <summary>
''' Edits a start and end date held in the shared globals gstr原価DateStart and gstr原価DateEnd. Load
''' copies them into the two text boxes. F1 and the exit button close the dialog only when both
''' texts pass IsDate. FormClosed writes the texts back under the same check.
''' </summary>
Public Class frmDateIn
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub frmDateIn_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F1 runs the same check as btnExit_Click, so an invalid date keeps the form open behind a
        ' warning.
        If e.KeyCode = Keys.F1 Then
            If IsDate(Me.txtDateStrat.Text) And IsDate(Me.txtDateEnd.Text) Then
                Me.Close()
            Else
                Dim szMsg As String = "日付の値が正しくありません"
                MessageBox.Show(szMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    Private Sub frmDateIn_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.txtDateStrat.Text = gstr原価DateStart
        Me.txtDateEnd.Text = gstr原価DateEnd
    End Sub

    Private Sub frmDateIn_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Written back only when both dates pass the same check as the close button; the calling
        ' screen reads these globals as dates.
        If IsDate(Me.txtDateStrat.Text) And IsDate(Me.txtDateEnd.Text) Then
            gstr原価DateStart = Me.txtDateStrat.Text
            gstr原価DateEnd = Me.txtDateEnd.Text
        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' IsDate accepts any text the current culture parses as a date, and start is never
        ' compared against end.
        If IsDate(Me.txtDateStrat.Text) And IsDate(Me.txtDateEnd.Text) Then
            Me.Close()
        Else
            Dim szMsg As String = "日付の値が正しくありません"
            MessageBox.Show(szMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Class
