Imports Oracle.DataAccess.Client

''' <summary>
''' 起動：設定・画面定義を読み、DB に接続し、マスターをコンボに、担当者をヘッダーに出す。
''' </summary>
Public Class StartTest

    ''' <summary>
    ''' Counts the rows of a master table for company gintIni会社, with the company passed as a bound
    ''' parameter. The table name itself is concatenated into the SQL.
    ''' </summary>
    Private Shared Function fncCount(ByVal strTable As String) As Integer
        Using cmd As New OracleCommand("SELECT COUNT(*) FROM " & strTable & " WHERE KAISYA = :KAISYA", gobjCommDB.mcnnMate)
            cmd.Parameters.Add("KAISYA", gintIni会社)
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function

    <Fact>
    Public Sub 起動するとコンボにマスターが入りヘッダーに担当者名が出る()
        Dim frm As New frmH0302MT()
        frm.Show()
        Application.DoEvents()

        ' Each combo box should hold exactly one item per master row of the company.
        Assert.Equal(fncCount("TENPO"), frm.cboTenpo.Items.Count)
        Assert.Equal(fncCount("SIIRE"), frm.cboSiire.Items.Count)
        Assert.Equal(fncCount("TANTO"), frm.cboTanto.Items.Count)
        ' Header slot 8 holds the staff code and slot 9 its name looked up in gdtbTANTO. The name
        ' must not be 未登録. Slot 0 holds the screen title.
        Assert.Equal(glngIni担当者, CLng(frm.CntHP.mcntHP_NAME(8)))
        Assert.Equal(fncGetNM_MyTable(gdtbTANTO, glngIni担当者), frm.CntHP.mcntHP_NAME(9))
        Assert.NotEqual("未登録", frm.CntHP.mcntHP_NAME(9))
        Assert.Equal("仕入伝票入力", frm.CntHP.mcntHP_NAME(0))
        frm.Close()
    End Sub

End Class
