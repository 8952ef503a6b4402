' 代替（stand-in）: 消費税マスターのデータクラス clsTAXMF の代わり（表 TAXMF を読む）。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsTAXMF

    ''' <summary>ある日の税率</summary>
    Public Class TaxInfo
        ''' <summary>税率（％）</summary>
        Public RITU As Decimal
    End Class

    Public Class mclsTAXMF
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>税番号 intTaxNo の、intDate（yyyymmdd）に有効な税率。なければ（読めなければ）Nothing。</summary>
        Public Function GetTaxInfo(ByVal intTaxNo As Integer, ByVal intDate As Integer) As TaxInfo
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB,
                "SELECT RITU FROM TAXMF" &
                " WHERE TAXNO = :TAXNO" &
                "   AND SDATE = (SELECT MAX(SDATE) FROM TAXMF WHERE TAXNO = :TAXNO AND SDATE <= :SDATE)",
                "TAXNO", intTaxNo, "SDATE", intDate)
            If dtb Is Nothing OrElse dtb.Rows.Count = 0 Then Return Nothing
            Dim inf As New TaxInfo
            inf.RITU = fncDec(dtb.Rows(0), "RITU")
            Return inf
        End Function
    End Class

End Namespace
