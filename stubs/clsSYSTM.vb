' 代替（stand-in）: システムマスターのデータクラス clsSYSTM の代わり（表 SYSTM を読む）。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsSYSTM

    Public Class mclsSYSTM
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>会社ごとのシステム情報</summary>
        Public Structure Data
            Dim mintKAISYA As Integer
            ''' <summary>仕入入力ロック日（yyyymmdd、この日以前は入力不可。0 = なし）</summary>
            Dim mintSIRLOCK As Integer
            ''' <summary>端数処理 0:切り捨て 1:四捨五入</summary>
            Dim mintHASU As Integer
            ''' <summary>仕入伝票の最大行数</summary>
            Dim mintSIDENGYO As Integer
        End Structure

        ''' <summary>(0) に会社を入れて fncシステム_get を呼ぶ</summary>
        Public mudtSYSTM(0) As Data

        ''' <summary>mudtSYSTM を空の 1 件にする</summary>
        Public Sub subシステム_Clear_All()
            mudtSYSTM = New Data(0) {}
        End Sub

        ''' <summary>mudtSYSTM(0).mintKAISYA の会社のシステム情報を読む。見つかれば True。</summary>
        Public Function fncシステム_get() As Boolean
            Dim intKaisya As Integer = mudtSYSTM(0).mintKAISYA
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB,
                "SELECT SIRLOCK, HASU, SIDENGYO FROM SYSTM WHERE KAISYA = :KAISYA",
                "KAISYA", intKaisya)
            If dtb Is Nothing OrElse dtb.Rows.Count = 0 Then Return False
            Dim row As DataRow = dtb.Rows(0)
            mudtSYSTM(0).mintSIRLOCK = fncInt(row, "SIRLOCK")
            mudtSYSTM(0).mintHASU = fncInt(row, "HASU")
            mudtSYSTM(0).mintSIDENGYO = fncInt(row, "SIDENGYO")
            Return True
        End Function
    End Class

End Namespace
