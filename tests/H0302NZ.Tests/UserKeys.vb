''' <summary>
''' テスト用：利用者と同じく X のキー入力を画面に送る（xdotool。ウィンドウマネージャーの無い Xvfb では
''' キーはポインターの下の画面に届くので、先にポインターを画面の上に置く）。
''' キーは別スレッドから送り、その間このスレッドでプログラムと同じメッセージループを回す
''' （DoEvents ではコマンドキーの前処理が行われないため）。
''' </summary>
Friend Module UserKeys

    ''' <summary>
    ''' Runs xdotool and waits for it to exit, so each pointer move or key finishes before the next
    ''' one starts.
    ''' </summary>
    Private Sub subXdotool(ByVal strArgs As String)
        Using prc As Process = Process.Start(New ProcessStartInfo("xdotool", strArgs) With {.UseShellExecute = False})
            prc.WaitForExit()
        End Using
    End Sub

    ''' <summary>画面 frm にキーを送る。"t:文字" は文字の入力、"c:窓 X Y" は窓（Handle）の中の位置のクリック、ほかは xdotool のキー名（Return, F12, shift+F5 ...）。</summary>
    Public Sub subKeys(ByVal frm As Form, ParamArray strKeys() As String)
        ' This point is 10 pixels below the top edge, in the middle of the client area, in screen
        ' coordinates. The pointer goes here so the keys reach this form.
        Dim pnt As Point = frm.PointToScreen(New Point(frm.ClientSize.Width \ 2, 10))
        Dim lngWindow As Long = frm.Handle.ToInt64()
        Dim ctx As New ApplicationContext()
        Dim evtSent As New Threading.ManualResetEventSlim()
        'ループを終えるのは送り終えてダイアログが閉じてから（開いている間に終えると、その知らせをダイアログのループが受け取ってしまう）
        Dim tmrEnd As New Timer With {.Interval = 100}
        AddHandler tmrEnd.Tick, Sub()
                                    ' Ends the loop only after every key is sent and no modal form
                                    ' is visible. This is checked every 100 ms.
                                    If evtSent.IsSet AndAlso Not Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal AndAlso f.Visible) Then
                                        tmrEnd.Stop()
                                        ctx.ExitThread()
                                    End If
                                End Sub
        ModalAnswer.Watch()
        Dim thr As New Threading.Thread(
            Sub()
                subXdotool($"mousemove {pnt.X} {pnt.Y}")
                subXdotool($"windowfocus {lngWindow}")   'メッセージボックスの後も画面にキーが届くように
                ' There is a 300 ms pause before the first key and 400 ms after each key. For
                ' example, six keys take at least 300 + 6 × 400 = 2.7 s, plus xdotool's own time.
                Threading.Thread.Sleep(300)
                For Each strKey In strKeys
                    If strKey.StartsWith("t:") Then
                        ' Types the text after "t:" one character at a time, 20 ms apart.
                        subXdotool($"type --delay 20 ""{strKey.Substring(2)}""")
                    ElseIf strKey.StartsWith("c:") Then
                        subXdotool($"mousemove --window {strKey.Substring(2)} click 1")
                    Else
                        subXdotool($"key {strKey}")
                    End If
                    Threading.Thread.Sleep(400)
                Next
                evtSent.Set()
            End Sub)
        thr.Start()
        tmrEnd.Start()
        ' Runs this thread's message loop until ExitThread is called, so subKeys returns only
        ' after all keys are handled as they would be for a user.
        Application.Run(ctx)
        tmrEnd.Dispose()
    End Sub

End Module
