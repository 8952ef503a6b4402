' 代替（stand-in）: 原価変更の適用クラス clsDKIN_UPDATE の代わり。
' 商品（店舗・JAN）ごとの新しい原価を、期間内（処理日付）の伝票の行に適用する。
' gbln* の各フラグが対象の表を選ぶ。この代替の表（src/DB）にあるのは移動伝票 IDOTZ（gblnIDO）で、
' 売上・取置・棚卸・在庫・商品の表は他のプログラムのものなので、このプログラムでは対象外として扱う。
Imports Oracle.DataAccess.Client

Namespace clsDKIN_UPDATE

    Public Class MclsDkin_UpDate

        ''' <summary>原価を適用する商品</summary>
        Public Structure Syohn
            Dim intTENPO As Integer         '店舗
            Dim lngJAN As Long              'JAN
            Dim intDateS As Integer         '適用開始日（yyyymmdd）
            Dim intDateE As Integer         '適用終了日（yyyymmdd）
            Dim decDKIN As Decimal          '原価（税抜）
            Dim decDKINS As Decimal         '原価（税込）
            Dim decDKINN As Decimal         '原価（表示）
        End Structure

        ''' <summary>適用する商品（1 から gintSyohn_Max まで）</summary>
        Public gSYOHN_Data() As Syohn = New Syohn(0) {}
        Public gintSyohn_Max As Integer

        Public gblnHACYU As Boolean         '発注
        Public gblnSIIRE As Boolean         '仕入
        Public gblnIDO As Boolean           '移動
        Public gblnURIAGE As Boolean        '売上
        Public gblnTORIOKI As Boolean       '取置
        Public gblnTANA As Boolean          '棚卸
        Public gblnZAIKO As Boolean         '在庫
        Public gblnSYOHN As Boolean         '商品マスター

        Public gintIni会社 As Integer
        Public glng担当者 As Long
        Public gintIni端末 As Integer
        Public gstrPGMID As String = ""

        Public mcnnMate As OracleConnection

        ''' <summary>
        ''' gSYOHN_Data の各商品の新しい原価を、選ばれた表の、その店舗（出荷か入荷）・JAN で処理日付が
        ''' 期間内の、削除されていない行に適用する（原価計は数量×原価を丸めて求め直す）。
        ''' 一つのトランザクションで行い、失敗すれば取り消して False。
        ''' </summary>
        Public Function FncDKIN_Update_Main() As Boolean
            ' 発注・仕入の表への適用はこの代替にはない（このプログラムは False で呼ぶ）。選ばれたら失敗を返す
            If gblnHACYU OrElse gblnSIIRE Then Return False
            If Not gblnIDO Then Return True

            Dim strSQL As String = "UPDATE IDOTZ SET DKIN = :DKIN, DKINS = :DKINS," &
                " DKEI = ROUND(KOSU * :DKIN, 0), DKEIS = ROUND(KOSU * :DKINS, 0)," &
                " TNMTNO = :TNMTNO, PGMID = :PGMID, KOSDATE = :KOSDATE, KOSTIME = :KOSTIME" &
                " WHERE KAISYA = :KAISYA AND (TENPO = :TENPO OR ATEN = :TENPO) AND JAN = :JAN" &
                " AND S_DATE BETWEEN :DATES AND :DATEE AND DELDATE = 0"
            Dim trn As OracleTransaction = Nothing
            Try
                Dim intDate As Integer = CInt(Now.ToString("yyyyMMdd"))
                Dim intTime As Integer = CInt(Now.ToString("HHmmss"))
                trn = mcnnMate.BeginTransaction()
                For i As Integer = 1 To Math.Min(gintSyohn_Max, gSYOHN_Data.Length - 1)
                    With gSYOHN_Data(i)
                        Dim cmd As New OracleCommand(strSQL, mcnnMate)
                        cmd.Transaction = trn
                        cmd.BindByName = True
                        cmd.Parameters.Add("DKIN", .decDKIN)
                        cmd.Parameters.Add("DKINS", .decDKINS)
                        cmd.Parameters.Add("TNMTNO", gintIni端末)
                        cmd.Parameters.Add("PGMID", gstrPGMID)
                        cmd.Parameters.Add("KOSDATE", intDate)
                        cmd.Parameters.Add("KOSTIME", intTime)
                        cmd.Parameters.Add("KAISYA", gintIni会社)
                        cmd.Parameters.Add("TENPO", .intTENPO)
                        cmd.Parameters.Add("JAN", .lngJAN)
                        cmd.Parameters.Add("DATES", .intDateS)
                        cmd.Parameters.Add("DATEE", .intDateE)
                        cmd.ExecuteNonQuery()
                    End With
                Next
                trn.Commit()
                Return True
            Catch ex As Exception
                Try
                    If trn IsNot Nothing Then trn.Rollback()
                Catch
                End Try
                Return False
            End Try
        End Function

    End Class

End Namespace
