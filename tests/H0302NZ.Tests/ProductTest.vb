''' <summary>
''' F10 商品登録（H1210MT）と Shift+F7（F19）仕入履歴。
''' </summary>
Public Class ProductTest

    ''' <summary>
    ''' Reads a non-public instance field by name through reflection, because the other form's text
    ''' boxes are not reachable from here. If no field has that name, GetField returns Nothing and
    ''' the GetValue call fails.
    ''' </summary>
    Private Shared Function fncBox(ByVal frm As Form, ByVal strName As String) As TextBox
        Return CType(frm.GetType().GetField(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), TextBox)
    End Function

    ''' <summary>
    ''' Searches the control tree one level at a time: the form, then its children, then their
    ''' children, and so on. It returns the first Button whose Text matches exactly, or Nothing once
    ''' a level has no controls.
    ''' </summary>
    Private Shared Function fncButton(ByVal frm As Form, ByVal strText As String) As Button
        Dim ctls As IEnumerable(Of Control) = {frm}
        Do While ctls.Any()
            Dim btn = ctls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = strText)
            If btn IsNot Nothing Then Return btn
            ctls = ctls.SelectMany(Function(c) c.Controls.Cast(Of Control)())
        Loop
        Return Nothing
    End Function

    <Fact>
    Public Sub F10で登録した新しい商品をJANの欄が受け付ける()
        ' Option 58 is set to 1 for this test only. The Finally block sets it back to 0 even when
        ' an assertion fails.
        LookupTest.subOption(58, 1)
        Try
            Dim frm As frmH0302MT = NewSlipTest.fncStartSlip("1")
            ModalAnswer.Answer(Of H1210MT.FrmH1210MT)(
                Sub(f)
                    fncBox(f, "mtxtJan").Text = "4900000000108"
                    fncButton(f, "登録(F12)").PerformClick()       '新しい JAN を出す
                    fncBox(f, "mtxtNM").Text = "見本 新商品"
                    fncBox(f, "mtxtBumon").Text = "10"
                    fncBox(f, "mtxtSiire").Text = "1"
                    fncBox(f, "mtxtDkin").Text = "50"
                    fncBox(f, "mtxtUkin").Text = "90"
                    fncButton(f, "登録(F12)").PerformClick()
                End Sub)
            ' F10 opens the product registration form as a modal dialog. The handler registered
            ' above fills it in and registers the new product.
            subKeys(frm, "F10")
            frm.mrsMeisai.Focus()
            subKeys(frm, "t:4900000000108", "Return")
            ' The product just registered is found by its JAN: its name and cost are loaded into
            ' row 0.
            Assert.Equal("見本 新商品", frm.mrsMeisai(0, "JAN_NM").Value)
            Assert.Equal(50D, CDec(frm.mrsMeisai(0, "DKIN").Value))
            subKeys(frm, "F3")
            frm.Close()
        Finally
            LookupTest.subOption(58, 0)
        End Try
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    <Fact>
    Public Sub ShiftF7で商品の仕入履歴が新しい順に出る()
        Dim intDenp As Integer
        ' A slip saved just now should be the newest purchase of the product, so it is expected
        ' first in the history.
        Dim frm As frmH0302MT = ChangeDeleteTest.fncSaveSlip(9, intDenp)
        Dim lstDenp As New List(Of Integer)
        ModalAnswer.Answer(Of Frm商品仕入履歴.mFrm商品仕入履歴)(
            Sub(f)
                Dim txtJan As TextBox = fncBox(f, "mtxtJan")
                txtJan.Text = "4900000000023"
                txtJan.Focus()
                ' Enter is queued to run the search. Reading the grid is deferred with BeginInvoke
                ' to a later pass of the dialog's message loop, after this handler returns.
                SendKeys.Send("{ENTER}")
                f.BeginInvoke(Sub()
                                  Dim grd As DataGridView = f.Controls.OfType(Of DataGridView)().First()
                                  ' Takes DENP from each row's bound DataRowView in grid order.
                                  ' Setting DialogResult to Cancel then closes the dialog.
                                  lstDenp.AddRange(grd.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(CType(r.DataBoundItem, DataRowView)("DENP"))))
                                  f.DialogResult = DialogResult.Cancel
                              End Sub)
            End Sub)
        subKeys(frm, "shift+F7")
        Assert.Equal(intDenp, lstDenp.First())
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

End Class
