''' <summary>
''' 原価変更（名称マスター 307）：日付の範囲を frmDateIn で入れ、F12 で伝票の原価を範囲内の移動伝票に当てる。
''' </summary>
Public Class CostChangeTest

    <Fact>
    Public Sub 範囲内の移動伝票の原価だけが変わる()
        ' Option 307 is switched on for this test only; Finally sets it back to 0 even if an
        ' assertion fails.
        LookupTest.subOption(307, 1)
        Try
            Dim frm As frmH0302MT = NewSlipTest.fncStartSlip("2")
            For Each intDate In {20261210, 20261101}                 '範囲内と範囲外
                ' SEQ is intDate Mod 100000 (20261210 gives 61210, 20261101 gives 61101), so the
                ' two rows of move slip 98000 differ in SEQ and S_DATE and are read back by
                ' S_DATE.
                NewSlipTest.fncScalar("INSERT INTO IDOTZ (KAISYA, S_DATE, TENPO, KUBN, ATEN, DDATE, DENP, SEQ, GYO, JAN, KOSU, DKIN, DKEI) " &
                                      $"VALUES (1, {intDate}, 801, 1, 1, {intDate}, 98000, {intDate Mod 100000}, 1, 4900000000023, 1, 150, 150)")
            Next
            ' Registered before the check box is ticked, since ticking it is what opens frmDateIn;
            ' btnExit takes the typed range, and the label then shows the start date.
            ModalAnswer.Answer(Of frmDateIn)(Sub(f)
                                                 f.txtDateStrat.Text = "2026/12/01"
                                                 f.txtDateEnd.Text = "2026/12/31"
                                                 f.btnExit.PerformClick()
                                             End Sub)
            frm.chk原価変更.Checked = True
            Assert.Equal("2026/12/01", frm.lbl原価DateStart.Text)
            ModalAnswer.Answer(Of frmDateIn)(Sub(f)                  '日付を消して閉じるボタンで閉じる
                                                 f.txtDateStrat.Text = ""
                                                 f.Close()
                                             End Sub)
            frm.btnDateIn.PerformClick()
            ' Closing the second dialog without btnExit must keep the range already set, even
            ' though its start date was emptied.
            Assert.Equal("2026/12/01", frm.lbl原価DateStart.Text)

            frm.mrsMeisai.Focus()
            ' Cost 160 is entered; after F12 only the row dated inside 2026/12/01 to 2026/12/31
            ' becomes 160, while the November row keeps 150.
            subKeys(frm, "t:4900000000023", "Return", "t:1", "Return", "t:160", "Return", "Return", "F12")
            Dim strIdo As String = "SELECT DKIN FROM IDOTZ WHERE KAISYA = 1 AND DENP = 98000 AND S_DATE = "
            Assert.Equal(160D, CDec(NewSlipTest.fncScalar(strIdo & "20261210")))
            Assert.Equal(150D, CDec(NewSlipTest.fncScalar(strIdo & "20261101")))
            frm.Close()
        Finally
            LookupTest.subOption(307, 0)
        End Try
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

End Class
