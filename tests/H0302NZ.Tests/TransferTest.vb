''' <summary>
''' 移動：800 番台の店舗への返品（区分 02）は移動伝票を書き、仕入伝票はその連番を持つ。読み込みと変更でもつながる。
''' </summary>
Public Class TransferTest

    <Fact>
    Public Sub 店舗801への返品は移動伝票とつながった仕入伝票を書く()
        Dim frm As New frmH0302MT()
        frm.Show()
        Application.DoEvents()
        frm.cboKUBUN.Focus()
        subKeys(frm, "Down")                                    '02 返品
        frm.txtTenpo.Focus()
        ' ctrl+a selects the field's existing text so the typed value replaces it. Store 801 with
        ' supplier 2 is expected to show store 1 as the transfer destination.
        subKeys(frm, "ctrl+a", "t:801", "Return", "t:2", "Return")
        Assert.Equal("店舗 1 へ移動", frm.lbl移動先店舗.Text)
        frm.txtDenp.Focus()
        subKeys(frm, "Return")
        Dim intDenp As Integer = CInt(frm.txtDenp.Text)
        subKeys(frm, "t:4900000000023", "Return", "t:2", "Return", "Return", "Return", "F12")

        ' The purchase header is stored under store 1, and its EXDATE column holds the SEQ of the
        ' linked IDOTZ rows.
        Dim strKey As String = " FROM SITZT WHERE KAISYA = 1 AND TENPO = 1 AND DENP = " & intDenp     '仕入伝票は移動先の店舗 1 に
        Dim intSeq As Integer = CInt(NewSlipTest.fncScalar("SELECT EXDATE" & strKey))
        Assert.NotEqual(0, intSeq)
        Dim strIdo As String = " FROM IDOTZ WHERE KAISYA = 1 AND DELDATE = 0 AND SEQ = " & intSeq
        Assert.Equal(1, CInt(NewSlipTest.fncScalar("SELECT ATEN" & strIdo)))
        ' Math.Abs makes only the size of the quantity count, not its sign. The slip's quantity 2
        ' appears here and 5 after the change.
        Assert.Equal(2D, Math.Abs(CDec(NewSlipTest.fncScalar("SELECT SUM(KOSU)" & strIdo))))

        '読み込んで数量を変えると移動伝票も変わる
        subKeys(frm, "F7")
        frm.cboKUBUN.Focus()
        subKeys(frm, "Down")                                    '02 返品
        frm.txtTenpo.Focus()
        subKeys(frm, "ctrl+a", "t:1", "Return", "ctrl+a", "t:2", "Return")
        frm.txtDDate.Focus()
        subKeys(frm, "ctrl+a", "t:" & Format(Today, "yyyy/MM/dd"), "Return")
        frm.txtDenp.Focus()
        subKeys(frm, "t:" & intDenp, "Return")
        Assert.Equal(intSeq, gobjIDOTZ.mudtKey.intSEQ)
        ' Moves to the quantity cell of row 0 so that typing 5 replaces the quantity.
        frm.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(0, "KOSU")
        subKeys(frm, "t:5", "Return", "F12")
        ' DELDATE = 0 selects the live header, which must still point to the same SEQ after the
        ' change.
        Assert.Equal(intSeq, CInt(NewSlipTest.fncScalar("SELECT EXDATE" & strKey & " AND DELDATE = 0")))
        Assert.Equal(5D, Math.Abs(CDec(NewSlipTest.fncScalar("SELECT SUM(KOSU)" & strIdo))))
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

End Class
