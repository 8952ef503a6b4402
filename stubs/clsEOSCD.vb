' 代替（stand-in）: EOS コードのデータクラス clsEOSCD の代わり。
' プログラムは接続と共通処理を渡すだけで、読み書きはしない。
Imports Oracle.DataAccess.Client

Namespace clsEOSCD

    Public Class mclsEOSCD
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
