''' <summary>
''' テスト用：開いたモーダル画面（ダイアログ・メッセージボックス）に、登録した順に答える。
''' 答えの無いモーダル画面は Cancel で閉じ、Unanswered に残す（テストが止まらないように）。
''' </summary>
Friend Class ModalAnswer

    ''' <summary>
    ''' Only the head of the queue is tried: answers must be registered in the order the modals
    ''' open, and a modal that does not match the head stays open and is tried again on each tick.
    ''' </summary>
    Private Shared ReadOnly mqueAnswer As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    ''' <summary>
    ''' The Tick event runs on the UI thread every 200 ms, also while a modal dialog's message loop
    ''' is running, which is how a dialog opened by a key gets answered.
    ''' </summary>
    Private Shared WithEvents mtmrAnswer As New Timer With {.Interval = 200}
    ''' <summary>
    ''' The modal last answered or cancelled; it stays visible for a moment after DialogResult is
    ''' set, and this keeps the next tick from handling it twice.
    ''' </summary>
    Private Shared mfrmLast As Form = Nothing
    Public Shared ReadOnly Unanswered As New List(Of String)

    ''' <summary>型 T の画面が開いたら act で答える</summary>
    Public Shared Sub Answer(Of T As Form)(ByVal act As Action(Of T))
        Enqueue(Function(f) TypeOf f Is T, Sub(f) act(CType(f, T)))
    End Sub

    ''' <summary>見出し「確認」のメッセージボックスにボタンで答え、その文を lstMsg に残す</summary>
    Public Shared Sub Message(ByVal enmResult As DialogResult, Optional ByVal lstMsg As List(Of String) = Nothing)
        ' Matches by caption "確認" only, so any modal with that caption takes the answer.
        Enqueue(Function(f) f.Text = "確認",
                Sub(f)
                    If lstMsg IsNot Nothing Then lstMsg.Add(fncMessageText(f))
                    f.DialogResult = enmResult
                End Sub)
    End Sub

    ''' <summary>メッセージボックスの文（Mono ではフォームの文字列の欄にある）</summary>
    Private Shared Function fncMessageText(ByVal frm As Form) As String
        Dim enmFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' Joins the values of every private instance String field of the form with spaces, so the
        ' message text is found without knowing the field name.
        Return String.Join(" ", frm.GetType().GetFields(enmFlags).Where(Function(fi) fi.FieldType Is GetType(String)).
                                    Select(Function(fi) CStr(fi.GetValue(frm))))
    End Function

    ''' <summary>一覧の画面 T で、列 strCol が objValue の行を選び「選択」を押す</summary>
    Public Shared Sub Pick(Of T As Form)(ByVal strCol As String, ByVal objValue As Object)
        Answer(Of T)(Sub(f)
                         Dim ctls = fncControls(f)
                         Dim grd As DataGridView = ctls.OfType(Of DataGridView)().First()
                         Dim row As DataGridViewRow = grd.Rows.Cast(Of DataGridViewRow)().
                             First(Function(r) CStr(CType(r.DataBoundItem, DataRowView)(strCol)) = CStr(objValue))
                         ' Setting CurrentCell to the row's first visible cell makes that row
                         ' current before the 選択 button is pressed.
                         grd.CurrentCell = row.Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
                         ctls.OfType(Of Button)().First(Function(b) b.Text = "選択").PerformClick()
                     End Sub)
    End Sub

    Private Shared Function fncControls(ByVal ctl As Control) As IEnumerable(Of Control)
        ' Returns every nested control depth first, each control before its children, so controls
        ' inside panels are found.
        Return ctl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(fncControls(c)))
    End Function

    ''' <summary>答えの登録が無くてもモーダル画面を見張る（止まらないように）</summary>
    Public Shared Sub Watch()
        mtmrAnswer.Start()
    End Sub

    Private Shared Sub Enqueue(ByVal fncMatch As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        mqueAnswer.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(fncMatch, act))
        mfrmLast = Nothing      '答えた画面が見張りの間を置かずにまた開いても答える
        mtmrAnswer.Start()
    End Sub

    Private Shared Sub mtmrAnswer_Tick(sender As Object, e As EventArgs) Handles mtmrAnswer.Tick
        '同じダイアログ（使い回しの画面）が次に開いたときにも答えられるように
        If mfrmLast IsNot Nothing AndAlso Not mfrmLast.Visible Then mfrmLast = Nothing
        ' The last visible modal in OpenForms is the one opened most recently.
        Dim frmModal As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If frmModal Is Nothing OrElse frmModal Is mfrmLast Then Return
        '閉じたダイアログの後始末（Mono のファイナライザー）が閉じた持ち主の画面に触れないように
        frmModal.Owner = Nothing
        ' With no answer queued, the modal's caption and text are recorded in Unanswered and it is
        ' closed with Cancel, so tests can assert that Unanswered is empty.
        If mqueAnswer.Count = 0 Then
            mfrmLast = frmModal
            Unanswered.Add(frmModal.Text & ":" & fncMessageText(frmModal))
            frmModal.DialogResult = DialogResult.Cancel
        ElseIf mqueAnswer.Peek().Key.Invoke(frmModal) Then
            mfrmLast = frmModal
            mqueAnswer.Dequeue().Value.Invoke(frmModal)
        End If
    End Sub

End Class
