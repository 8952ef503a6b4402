''' <summary>
''' 明細のグリッド：取消の欄の切り替えと合計、区分 03 で見出しが変わる。
''' </summary>
Public Class GridTest

    <Fact>
    Public Sub 取消の欄で行が合計から外れ区分03で見出しが値引額になる()
        Dim frm As frmH0302MT = NewSlipTest.fncStartSlip("1")
        ' Ten units of 4900000000016 at cost 80 give the 800 total below.
        subKeys(frm, "t:4900000000016", "Return", "t:10", "Return", "Return", "Return")
        Assert.Equal(2, frm.mrsMeisai.RowCount)                          '受け付けると次の行が出る
        Assert.Equal("800", frm.lblTDkei.Text)

        frm.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(0, "chkDelete")
        subKeys(frm, "space")
        ' gudtMeisai starts at 1 here: grid row 0 is entry 1, and its intchkDelete becomes 1 when
        ' ticked.
        Assert.Equal(1, gudtMeisai(1).intchkDelete)
        ' A ticked row leaves the total (800 drops to 0), and pressing space again brings it back.
        Assert.Equal("0", frm.lblTDkei.Text)
        subKeys(frm, "space")
        Assert.Equal("800", frm.lblTDkei.Text)
        subKeys(frm, "F3")

        ' The heading check looks at the DataGridView nested inside mrsMeisai, where the column
        ' texts are.
        Dim dgv As DataGridView = frm.mrsMeisai.Controls.OfType(Of DataGridView)().Single()
        Assert.DoesNotContain(dgv.Columns.Cast(Of DataGridViewColumn)(), Function(c) c.HeaderText.Contains("値引額"))
        frm.cboKUBUN.Focus()
        subKeys(frm, "Down", "Down")                                     '03 値引
        Assert.Contains(dgv.Columns.Cast(Of DataGridViewColumn)(), Function(c) c.HeaderText.Contains("値引額"))
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

End Class
