' 代替（stand-in）: 商品カタログのデータクラス clsSYCATA の代わり（表 SYCATA を読む）。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsSYCATA

    Public Class mclsSYCATA
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>カタログ番号の商品 1 件（選択画面が一覧に出す）</summary>
        Public Structure Data
            Dim mstrCATANO As String
            Dim mlngJAN As Long
            Dim mstrNM As String
        End Structure

        ''' <summary>ReadFor で読んだ商品（(0) から）</summary>
        Public mudtSYCATA() As Data = New Data() {}

        ''' <summary>会社 intKaisya のカタログ番号 strCATANO の商品を JAN 順に読む。1 件以上なら True。</summary>
        Public Function ReadFor(ByVal intKaisya As Integer, ByVal strCATANO As String) As Boolean
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB,
                "SELECT CATANO, JAN, NM FROM SYCATA WHERE KAISYA = :KAISYA AND CATANO = :CATANO ORDER BY JAN",
                "KAISYA", intKaisya, "CATANO", strCATANO)
            If dtb Is Nothing Then
                mudtSYCATA = New Data() {}
                Return False
            End If
            mudtSYCATA = New Data(dtb.Rows.Count - 1) {}
            For i As Integer = 0 To dtb.Rows.Count - 1
                mudtSYCATA(i).mstrCATANO = fncStr(dtb.Rows(i), "CATANO")
                mudtSYCATA(i).mlngJAN = fncLng(dtb.Rows(i), "JAN")
                mudtSYCATA(i).mstrNM = fncStr(dtb.Rows(i), "NM")
            Next
            Return mudtSYCATA.Length > 0
        End Function
    End Class

End Namespace
