''' <summary>
''' 伝票印刷（F9）、モニター（F4）、印刷クリア（Shift+F3 = F15）。
''' </summary>
Public Class PrintTest

    ''' <summary>
    ''' Reads the print flag DENPR from the SITZT header. Saved slips start at 1, and the tests
    ''' expect printing or clearing to set it to 0.
    ''' </summary>
    Private Shared Function fncDenpr(ByVal intDenp As Integer) As Integer
        Return CInt(NewSlipTest.fncScalar("SELECT DENPR FROM SITZT WHERE KAISYA = 1 AND DENP = " & intDenp))
    End Function

    ''' <summary>プレビューの頁の文字を集めて、ボタン enmResult で閉じる</summary>
    Private Shared Sub subPreview(ByVal lstText As List(Of String), ByVal enmResult As DialogResult)
        ' Registers a handler for the next frmView. It collects the Text of every item on every
        ' page of the viewer's document, then closes the view with enmResult. It must be
        ' registered before the key that opens the preview, because subKeys does not return while
        ' a modal form is open.
        ModalAnswer.Answer(Of frmView)(Sub(f)
                                            lstText.AddRange(f.Viewer1.Document.Pages.SelectMany(Function(p) p.Items).Select(Function(i) i.Text))
                                            f.DialogResult = enmResult
                                        End Sub)
    End Sub

    <Fact>
    Public Sub F9で二つの伝票を表示しはいで印刷フラグを消す()
        Dim intDenp1, intDenp2 As Integer
        ChangeDeleteTest.fncSaveSlip(1, intDenp1).Close()
        Dim frm As frmH0302MT = ChangeDeleteTest.fncSaveSlip(2, intDenp2)
        Assert.Equal((1, 1), (fncDenpr(intDenp1), fncDenpr(intDenp2)))

        Dim lstText As New List(Of String)
        ' Answering Yes to the preview is what clears both flags, as checked after F9. The monitor
        ' test answers No, and there the flag stays 1.
        subPreview(lstText, DialogResult.Yes)
        subKeys(frm, "F9")
        Assert.Contains(intDenp1.ToString, lstText)
        Assert.Contains(intDenp2.ToString, lstText)
        Assert.Contains("見本 石けん 3個入", lstText)
        Assert.Equal((0, 0), (fncDenpr(intDenp1), fncDenpr(intDenp2)))

        Dim lstMsg As New List(Of String)
        ' With every flag already 0, a second F9 only shows a message. The message text is
        ' captured into lstMsg and answered with OK.
        ModalAnswer.Message(DialogResult.OK, lstMsg)
        subKeys(frm, "F9")
        Assert.Contains("印刷する伝票はありません", lstMsg.Single())
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    <Fact>
    Public Sub F4でモニター一覧を表示しShiftF3で印刷フラグを消す()
        Dim intDenp As Integer
        Dim frm As frmH0302MT = ChangeDeleteTest.fncSaveSlip(3, intDenp)
        Dim lstText As New List(Of String)
        subPreview(lstText, DialogResult.No)
        subKeys(frm, "F4")
        Assert.Contains(intDenp.ToString, lstText)
        Assert.Equal(1, fncDenpr(intDenp))

        ' Shift+F3 asks for confirmation first. Yes is queued here, before the keys are sent.
        ModalAnswer.Message(DialogResult.Yes)
        subKeys(frm, "shift+F3")
        Assert.Equal(0, fncDenpr(intDenp))
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

End Class
