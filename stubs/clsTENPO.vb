' 代替（stand-in）: 店舗マスターのデータクラス clsTENPO の代わり（組み立て済みの SQL を表へ読む）。
Imports Oracle.DataAccess.Client

Namespace clsTENPO

    Public Class mclsTENPO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>
        ''' strSQL の結果で dtb を作り直す（前の行と列は消す）。読んだ行数、失敗は -1（ログに書く）。
        ''' </summary>
        Public Function pfcSQL_DataTable_EXEC(ByVal strSQL As String, ByRef dtb As DataTable) As Integer
            If dtb Is Nothing Then dtb = New DataTable
            dtb.Clear()
            dtb.Columns.Clear()
            Try
                Using cmd As New OracleCommand(strSQL, mcnnMate)
                    Return New OracleDataAdapter(cmd).Fill(dtb)
                End Using
            Catch ex As Exception
                If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR(mobjcommDB.mstrPGMID, strSQL, ex)
                Return -1
            End Try
        End Function
    End Class

End Namespace
