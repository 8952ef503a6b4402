''' <summary>
''' 新規伝票の決まり：税率ごとの消費税、行と原価と伝票番号の断り、セットのバラ分け、区分 03/04 の 0 クリア。
''' </summary>
Public Class NewSlipRulesTest

    <Fact>
    Public Sub 外税の行は税率ごとにまとめて消費税を出す()
        Dim frm As frmH0302MT = NewSlipTest.fncStartSlip("1")
        subKeys(frm, "t:4900000000016", "Return", "t:10", "Return", "Return", "Return")        '8% 800
        ' The second line overrides the cost with 81 for 5 units, giving 405.
        subKeys(frm, "t:4900000000016", "Return", "t:5", "Return", "t:81", "Return", "Return") '8% 405
        subKeys(frm, "t:0", "Return", "t:20", "Return", "t:1", "Return", "t:1005", "Return", "t:1500", "Return") '10% 1005

        Assert.Equal("8%", frm.lbl税率１.Text)
        Assert.Equal("96", frm.lbl消費税１.Text)        '(800 + 405) × 8% = 96.4
        Assert.Equal("10%", frm.lbl税率２.Text)
        Assert.Equal("100", frm.lbl消費税２.Text)       '1005 × 10% = 100.5
        ' The total tax is the sum of the per-rate amounts, 96 + 100 = 196; 100.5 giving 100 shows
        ' that a half is not rounded up.
        Assert.Equal("196", frm.txtTAX.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub 未登録の商品と委託の違う商品とマスターと違う原価と既にある伝票番号は断られる()
        Dim lstMsg As New List(Of String)
        Dim frm As frmH0302MT = NewSlipTest.fncStartSlip("1")
        ' Removes slip 99001 and then inserts one header for today, so entering 99001 later must
        ' be refused as already present.
        NewSlipTest.fncScalar("DELETE FROM SITZT WHERE DENP = 99001")
        NewSlipTest.fncScalar("INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DDATE, DENP, SEQ) " &
                              "VALUES (1, " & Format(Today, "yyyyMMdd") & ", 1, 1, 1, " & Format(Today, "yyyyMMdd") & ", 99001, 99001)")

        ModalAnswer.Message(DialogResult.OK, lstMsg)
        subKeys(frm, "t:4900000000092", "Return")
        Assert.Contains("商品 未登録", lstMsg(0))
        ' After the refusal the typed code stays in the editing cell for correction, which is why
        ' the next entry starts with ctrl+a.
        Assert.Equal("4900000000092", frm.mrsMeisai.EditingControl.Text)

        ModalAnswer.Message(DialogResult.OK, lstMsg)
        subKeys(frm, "ctrl+a", "t:4900000000054", "Return")
        Assert.Contains("委託商品です", lstMsg(1))

        ' KIKAKCD6 is set back to 0 right after the keys, before the assertion, so a failure does
        ' not leave the product changed.
        NewSlipTest.fncScalar("UPDATE SYOHN SET KIKAKCD6 = 1 WHERE CD = 4900000000078")   'マスターの原価でしか入らない商品
        ModalAnswer.Message(DialogResult.OK, lstMsg)
        subKeys(frm, "ctrl+a", "t:4900000000078", "Return", "t:1", "Return", "t:150", "Return")
        NewSlipTest.fncScalar("UPDATE SYOHN SET KIKAKCD6 = 0 WHERE CD = 4900000000078")
        Assert.Contains("原価の価格以外では登録出来ません", lstMsg(2))
        ' After the refused cost, focus stays on the DKIN cell.
        Assert.Equal("DKIN", frm.mrsMeisai.CurrentCell.Name)
        subKeys(frm, "F3")
        frm.Close()

        '保存済みの伝票と同じ番号
        frm = New frmH0302MT()
        frm.Show()
        frm.txtSiire.Focus()
        subKeys(frm, "t:1", "Return")
        frm.txtDenp.Focus()
        ModalAnswer.Message(DialogResult.OK, lstMsg)
        subKeys(frm, "t:99001", "Return")
        Assert.Contains("既にこの伝票はあります", lstMsg(3))
        ' A refused slip number keeps focus out of the detail grid.
        Assert.False(frm.mrsMeisai.ContainsFocus)
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    <Fact>
    Public Sub セット商品はバラに分けられ区分03と04は数量と金額が0になる()
        Dim frm As New frmH0302MT()
        frm.Show()
        Application.DoEvents()
        Dim udtM As New clsSITZ.ClsSITZ.Data_M With {.lngJAN = 4900000000047, .decKOSU = 3, .intTAXKUBN = 0, .intLine = 1}

        Dim lstBara As New List(Of clsSITZ.ClsSITZ.Data_M)
        ' Set 4900000000047 with quantity 3 is split into two pieces; the return value is the
        ' number of pieces added to lstBara.
        Assert.Equal(2, fncAdd仕入バラ(udtM, lstBara, 1, 1))
        Assert.Equal({4900000000016L, 4900000000023L}, lstBara.Select(Function(b) b.lngJAN))
        Assert.Equal({6D, 3D}, lstBara.Select(Function(b) b.decKOSU))            'セット 1 つ 2 個と 1 個 × 3
        ' Each piece's DKEI is its quantity times its unit cost: 6 × 80 = 480 and 3 × 150 = 450.
        Assert.Equal({480D, 450D}, lstBara.Select(Function(b) b.decDKEI))

        lstBara.Clear()
        fncAdd仕入バラ(udtM, lstBara, 1, 3)                                    '03 値引：数量と売価が 0
        ' With category 03, quantity and UKEI become 0, while DKEI keeps 480 and 450.
        Assert.All(lstBara, Sub(b) Assert.Equal((0D, 0D), (b.decKOSU, b.decUKEI)))
        Assert.Equal({480D, 450D}, lstBara.Select(Function(b) b.decDKEI))

        lstBara.Clear()
        fncAdd仕入バラ(udtM, lstBara, 1, 4)                                    '04：数量と原価が 0
        Assert.All(lstBara, Sub(b) Assert.Equal((0D, 0D), (b.decKOSU, b.decDKEI)))

        udtM.lngJAN = 4900000000016                                          'セットでない
        ' A product that is not a set adds no pieces and returns 0; lstBara is not cleared first,
        ' but only the count is checked.
        Assert.Equal(0, fncAdd仕入バラ(udtM, lstBara, 1, 1))
        frm.Close()
    End Sub

End Class
