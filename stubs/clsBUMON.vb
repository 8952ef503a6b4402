' 代替（stand-in）: 部門マスターのデータクラス clsBUMON の代わり（表 BUMON を読む）。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsBUMON

    Public Class mclsBUMON
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>部門 1 件</summary>
        Public Structure Data
            Dim mintKAISYA As Integer
            Dim mintCD As Integer
            Dim mstrNM As String
            ''' <summary>売上・仕入の税区分（0:税込 1:外税 2:非課税）</summary>
            Dim mintURITAX As Integer
            Dim mintSIRTAX As Integer
            ''' <summary>委託区分（0:非委託 1:委託）</summary>
            Dim mintIKUBN As Integer
            ''' <summary>消費税マスターの税番号（売上 1・2、仕入 D）</summary>
            Dim EffectiveTaxNo1 As Integer
            Dim EffectiveTaxNo2 As Integer
            Dim EffectiveTaxNoD As Integer
        End Structure

        ''' <summary>(0) にキー（会社、コード）を入れて fnc部門_get を呼ぶ</summary>
        Public mudtBUMON(0) As Data

        ''' <summary>mudtBUMON(0) のキーの部門（削除されていないもの）を読む。見つかれば True。</summary>
        Public Function fnc部門_get() As Boolean
            Dim intKaisya As Integer = mudtBUMON(0).mintKAISYA
            Dim intCD As Integer = mudtBUMON(0).mintCD
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB,
                "SELECT * FROM BUMON WHERE KAISYA = :KAISYA AND CD = :CD AND DELDATE = 0",
                "KAISYA", intKaisya, "CD", intCD)
            Dim udt As New Data
            udt.mintKAISYA = intKaisya
            udt.mintCD = intCD
            If dtb Is Nothing OrElse dtb.Rows.Count = 0 Then
                ' 見つからなければキーだけ残す
                mudtBUMON(0) = udt
                Return False
            End If
            Dim row As DataRow = dtb.Rows(0)
            udt.mstrNM = fncStr(row, "NM")
            udt.mintURITAX = fncInt(row, "URITAX")
            udt.mintSIRTAX = fncInt(row, "SIRTAX")
            udt.mintIKUBN = fncInt(row, "IKUBN")
            udt.EffectiveTaxNo1 = fncInt(row, "TAXNO1")
            udt.EffectiveTaxNo2 = fncInt(row, "TAXNO2")
            udt.EffectiveTaxNoD = fncInt(row, "TAXNO_D")
            mudtBUMON(0) = udt
            Return True
        End Function
    End Class

End Namespace
