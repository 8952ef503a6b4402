' 代替（stand-in）: 仕入先マスターのデータクラス clsSIIRE の代わり（表 SIIRE を読む）。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsSIIRE

    Public Class mclsSIIRE
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>仕入先 1 件</summary>
        Public Structure Data
            Dim mintKAISYA As Integer
            Dim mintCD As Integer
            Dim mstrNM As String
            ''' <summary>帳合先の仕入先コード（0 = なし）</summary>
            Dim mintCYOUAI As Integer
            Dim mintTAXKUBN As Integer
            Dim mintTAXCOMP As Integer
            ''' <summary>1 = 総額（税込）表示</summary>
            Dim mintSOUGAKU As Integer
            Dim mintHAKUBN As Integer
            Dim mintHAHOU As Integer
            Dim mintDKEI_COMP As Integer
            Dim mintUKEI_COMP As Integer
        End Structure

        ''' <summary>(0) にキー（会社、コード）を入れて fnc仕入先_get を呼ぶ</summary>
        Public mudtSIIRE(0) As Data

        ''' <summary>mudtSIIRE(0) のキーの仕入先（削除されていないもの）を読む。見つかれば True。</summary>
        Public Function fnc仕入先_get() As Boolean
            Dim intKaisya As Integer = mudtSIIRE(0).mintKAISYA
            Dim intCD As Integer = mudtSIIRE(0).mintCD
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB,
                "SELECT * FROM SIIRE WHERE KAISYA = :KAISYA AND CD = :CD AND DELDATE = 0",
                "KAISYA", intKaisya, "CD", intCD)
            Dim udt As New Data
            udt.mintKAISYA = intKaisya
            udt.mintCD = intCD
            If dtb Is Nothing OrElse dtb.Rows.Count = 0 Then
                ' 見つからなければキーだけ残す
                mudtSIIRE(0) = udt
                Return False
            End If
            Dim row As DataRow = dtb.Rows(0)
            udt.mstrNM = fncStr(row, "NM")
            udt.mintCYOUAI = fncInt(row, "CYOUAI")
            udt.mintTAXKUBN = fncInt(row, "TAXKUBN")
            udt.mintTAXCOMP = fncInt(row, "TAXCOMP")
            udt.mintSOUGAKU = fncInt(row, "SOUGAKU")
            udt.mintHAKUBN = fncInt(row, "HAKUBN")
            udt.mintHAHOU = fncInt(row, "HAHOU")
            udt.mintDKEI_COMP = fncInt(row, "DKEI_COMP")
            udt.mintUKEI_COMP = fncInt(row, "UKEI_COMP")
            mudtSIIRE(0) = udt
            Return True
        End Function
    End Class

End Namespace
