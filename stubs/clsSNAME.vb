' 代替（stand-in）: その他名称マスターのデータクラス clsSNAME の代わり（表 SNAME を読む）。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsSNAME

    Public Class mclsSNAME
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>名称 1 件（MAIN 999 は会社ごとの選択設定、SUB が項目）</summary>
        Public Structure Data
            Dim mintKAISYA As Integer
            Dim mintMAIN As Integer
            Dim mlngSUB As Long
            Dim mdecVALUE1 As Decimal
            Dim mdecVALUE2 As Decimal
        End Structure

        ''' <summary>(0) にキー（会社、MAIN、SUB）を入れて fncその他名_get を呼ぶ</summary>
        Public mudtSNAME(0) As Data

        ''' <summary>mudtSNAME(0) のキーの値 VALUE1 / VALUE2 を読む。見つかれば True（なければ値は 0）。</summary>
        Public Function fncその他名_get() As Boolean
            mudtSNAME(0).mdecVALUE1 = 0
            mudtSNAME(0).mdecVALUE2 = 0
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB,
                "SELECT VALUE1, VALUE2 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB",
                "KAISYA", mudtSNAME(0).mintKAISYA, "MAIN", mudtSNAME(0).mintMAIN, "SUB", mudtSNAME(0).mlngSUB)
            If dtb Is Nothing OrElse dtb.Rows.Count = 0 Then Return False
            mudtSNAME(0).mdecVALUE1 = fncDec(dtb.Rows(0), "VALUE1")
            mudtSNAME(0).mdecVALUE2 = fncDec(dtb.Rows(0), "VALUE2")
            Return True
        End Function
    End Class

End Namespace
