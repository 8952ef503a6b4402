' 代替（stand-in）: 担当者マスターのデータクラス clsTANTO の代わり（表 TANTO を読む）。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsTANTO

    Public Class mclsTANTO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>キー: 会社と担当者コード</summary>
        Public mintKAISYA As Integer
        Public mlngCD As Long
        ''' <summary>fncTANTO_Check の結果: 名前、レベル、パスワード（0 = なし）</summary>
        Public mstrTANTO_Name As String = ""
        Public mintLevel As Integer
        Public mintPassWord As Integer

        ''' <summary>担当者（削除されていないもの）を読む。見つかれば True。</summary>
        Public Function fncTANTO_Check() As Boolean
            mstrTANTO_Name = ""
            mintLevel = 0
            mintPassWord = 0
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB,
                "SELECT NM, TLEVEL, PASSWD FROM TANTO" &
                " WHERE KAISYA = :KAISYA AND CD = :CD AND DELDATE = 0",
                "KAISYA", mintKAISYA, "CD", mlngCD)
            If dtb Is Nothing OrElse dtb.Rows.Count = 0 Then Return False
                mstrTANTO_Name = fncStr(dtb.Rows(0), "NM").TrimEnd
                mintLevel = fncInt(dtb.Rows(0), "TLEVEL")
                mintPassWord = fncInt(dtb.Rows(0), "PASSWD")
            Return True
        End Function
    End Class

End Namespace
