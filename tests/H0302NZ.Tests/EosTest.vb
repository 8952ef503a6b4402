''' <summary>
''' F5 EOS：発注の未入荷の行を選び、訂正に入荷数を入れて F12 で仕入伝票にし、発注に入荷数と完了日を書く。
''' </summary>
Public Class EosTest

    ''' <summary>未入荷選択の一覧で発注番号 intHDenp の行（無ければ何もしない）を選んで確定し、その行数を lstCount に足す</summary>
    Private Shared Sub subPick(ByVal intHDenp As Integer, ByVal lstCount As List(Of Integer))
        ' Every row of the order is selected, and its count is added even when it is 0, so the
        ' caller can check later whether the order was still listed.
        ModalAnswer.Answer(Of frm未入荷選択)(
            Sub(f)
                Dim rows = f.dgv発注伝票.Rows.Cast(Of DataGridViewRow)().
                    Where(Function(r) CInt(CType(r.DataBoundItem, DataRowView)("DENP")) = intHDenp).ToList()
                lstCount.Add(rows.Count)
                f.dgv発注伝票.ClearSelection()
                rows.ForEach(Sub(r) r.Selected = True)
                ' With no matching row the list is closed with btnExit instead of confirming an
                ' empty choice.
                If rows.Count > 0 Then f.btn選択確定.PerformClick() Else f.btnExit.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub 選んだ発注を受け入れると仕入伝票と発注の入荷数になり一覧から消える()
        Dim frm As New frmH0302MT()
        frm.Show()
        Application.DoEvents()
        Dim frmEOS As New frmH0301MT()
        frmEOS.Show()
        Application.DoEvents()
        frmEOS.txtSiire.Focus()
        subKeys(frmEOS, "ctrl+a", "t:1", "Return")
        Dim lstCount As New List(Of Integer)
        ' The answer is registered first, because the Enter on txtDenp below is what opens the
        ' not-yet-received list.
        subPick(7001, lstCount)
        frmEOS.txtDenp.Focus()
        subKeys(frmEOS, "Return")
        ' Order 7001 has two rows in the list, and both become grid rows of the new slip.
        Assert.Equal(2, lstCount(0))
        Assert.Equal(2, frmEOS.mrsMeisai.RowCount)
        Dim intDenp As Integer = CInt(frmEOS.txtDenp.Text)

        frmEOS.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(0, "TEISEI")
        ' Received 24 on the first row and 6 on the second, so the saved slip's TKOSU is 24 + 6 =
        ' 30.
        subKeys(frmEOS, "ctrl+a", "t:24", "Return")
        frmEOS.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(1, "TEISEI")
        subKeys(frmEOS, "ctrl+a", "t:6", "Return", "F12")

        Assert.Equal(30D, CDec(NewSlipTest.fncScalar("SELECT TKOSU FROM SITZT WHERE KAISYA = 1 AND DELDATE = 0 AND DENP = " & intDenp)))
        Dim strHacyu As String = " FROM HACYU WHERE KAISYA = 1 AND DENP = 7001"
        ' Counts rows of order 7001 still short (SIKOSU different from KOSU) or without a finish
        ' date; 0 means each row was fully received and dated.
        Assert.Equal(0, CInt(NewSlipTest.fncScalar("SELECT COUNT(*)" & strHacyu & " AND (SIKOSU <> KOSU OR SIENDDATE = 0)")))

        '全部入荷した発注は一覧に出ない
        frmEOS.txtSiire.Focus()
        subKeys(frmEOS, "ctrl+a", "t:1", "Return")
        subPick(7001, lstCount)
        frmEOS.txtDenp.Focus()
        subKeys(frmEOS, "ctrl+a", "Return")
        ' The second pick found no row for 7001, so a fully received order no longer appears in
        ' the list.
        Assert.Equal(0, lstCount(1))
        frmEOS.Close()
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    <Fact>
    Public Sub 発注から受けた伝票の数量を変えると発注の入荷数と完了日も変わる()
        Dim frm As New frmH0302MT()
        frm.Show()
        Application.DoEvents()
        Dim frmEOS As New frmH0301MT()
        frmEOS.Show()
        Application.DoEvents()
        frmEOS.txtSiire.Focus()
        subKeys(frmEOS, "ctrl+a", "t:2", "Return")
        subPick(7002, New List(Of Integer))
        frmEOS.txtDenp.Focus()
        subKeys(frmEOS, "Return")
        Dim intDenp As Integer = CInt(frmEOS.txtDenp.Text)
        frmEOS.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(0, "TEISEI")
        subKeys(frmEOS, "ctrl+a", "t:5", "Return", "F12")               '12 のうち 5
        frmEOS.Close()
        Dim strHacyu As String = " FROM HACYU WHERE KAISYA = 1 AND DENP = 7002 AND GYO = 1"
        ' Comparing a tuple checks both values in one assertion: 5 of 12 received, and SIENDDATE
        ' still 0 because the row is not complete.
        Assert.Equal((5D, 0), (CDec(NewSlipTest.fncScalar("SELECT SIKOSU" & strHacyu)), CInt(NewSlipTest.fncScalar("SELECT SIENDDATE" & strHacyu))))

        frm.txtSiire.Focus()
        ChangeDeleteTest.subLoad(frm, "F7", intDenp)
        ' lblHDenpNM shows once a slip made from an order is read in frmH0302MT.
        Assert.True(frm.lblHDenpNM.Visible)
        frm.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(0, "KOSU")
        subKeys(frm, "t:12", "Return", "F12")
        ' Raising the quantity to 12 in the ordinary slip form fills SIKOSU to the ordered 12 and
        ' sets the finish date on the order row.
        Assert.Equal(12D, CDec(NewSlipTest.fncScalar("SELECT SIKOSU" & strHacyu)))
        Assert.NotEqual(0, CInt(NewSlipTest.fncScalar("SELECT SIENDDATE" & strHacyu)))
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

End Class
