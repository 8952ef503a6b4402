Imports Oracle.DataAccess.Client

''' <summary>
''' 新規伝票：ヘッダー、伝票番号（空で Enter は次の番号）、明細（JAN・部門・セット）、F12 で保存。
''' </summary>
Public Class NewSlipTest

    ''' <summary>
    ''' Runs one SQL statement on the shared connection gobjCommDB.mcnnMate and returns the first
    ''' column of the first row. The other test classes reuse it too. Callers build the SQL by
    ''' concatenating numbers into it.
    ''' </summary>
    Friend Shared Function fncScalar(ByVal strSQL As String) As Object
        Using cmd As New OracleCommand(strSQL, gobjCommDB.mcnnMate)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>起動して仕入先を入れ、伝票番号で Enter（次の番号）まで進める</summary>
    Friend Shared Function fncStartSlip(ByVal strSiire As String) As frmH0302MT
        ' Shows the form and pumps messages once, so its controls are live before focus moves.
        ' After the supplier and Enter, pressing Enter on an empty slip number makes the form fill
        ' in the next number. Callers read that number back from txtDenp.
        Dim frm As New frmH0302MT()
        frm.Show()
        Application.DoEvents()
        frm.txtSiire.Focus()
        subKeys(frm, "t:" & strSiire, "Return")
        frm.txtDenp.Focus()
        subKeys(frm, "Return")
        Return frm
    End Function

    <Fact>
    Public Sub 商品行と部門行とセット商品を入れてF12で保存する()
        Dim frm As frmH0302MT = fncStartSlip("2")
        Dim intDenp As Integer = CInt(frm.txtDenp.Text)

        ' The three detail lines have quantities 3, 2 and 1, so the total quantity is 6. The
        ' second line is typed with JAN 0 and is expected to show the name 部門扱い.
        subKeys(frm, "t:4900000000023", "Return", "t:3", "Return", "Return", "Return")
        subKeys(frm, "t:0", "Return", "t:20", "Return", "t:2", "Return", "t:100", "Return", "t:150", "Return")
        subKeys(frm, "t:4900000000047", "Return", "t:1", "Return", "Return", "Return")
        Assert.Equal("部門扱い", frm.mrsMeisai(1, "JAN_NM").Value)
        Assert.Equal("6", frm.lblTKosu.Text)
        Dim decGenka As Decimal = CDec(frm.lblTDkei.Text)
        Assert.Equal(3 * 150 + 2 * 100 + 310, decGenka)

        ' F12 saves the slip. The header row in SITZT is then checked for the quantity total, the
        ' cost total and a print flag DENPR of 1.
        subKeys(frm, "F12")
        Assert.Contains("新規登録", frm.CntFP.mcntFPstrMsg)
        Dim strKey As String = " FROM SITZT WHERE KAISYA = 1 AND DENP = " & intDenp
        Assert.Equal(6D, CDec(fncScalar("SELECT TKOSU" & strKey)))
        Assert.Equal(decGenka, CDec(fncScalar("SELECT TDKEIN" & strKey)))
        Assert.Equal(1, CInt(fncScalar("SELECT DENPR" & strKey)))
        Dim strLine As String = "SELECT COUNT(*) FROM SITZM WHERE KAISYA = 1 AND DENP = " & intDenp
        ' Rows with BGYO = 0 are the three entered lines. The set product on the third line (GYO =
        ' 3) is expected to add two more rows with BGYO > 0.
        Assert.Equal(3, CInt(fncScalar(strLine & " AND BGYO = 0")))
        Assert.Equal(2, CInt(fncScalar(strLine & " AND BGYO > 0 AND GYO = 3")))
        frm.Close()
        ' Checks that ModalAnswer has no registered dialog answer left unused after the form
        ' closes.
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

End Class
