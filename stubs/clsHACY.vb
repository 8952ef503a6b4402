' 代替（stand-in）: 発注データのデータクラス clsHACY の代わり。
' 発注明細（表 HACYU、1 行が発注の明細 1 行）を Oracle.DataAccess.Client の代替を通して読み、
' 仕入で受けた数量（SIKOSU）・仕入日・仕入伝票番号・仕入完了日（SIENDDATE）を書き戻す。
' 発注そのものは他のプログラムが書く。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsHACY

    Public Class ClsHACY

        ''' <summary>発注伝票のキー（店舗・区分・仕入先は 0 なら問わない）</summary>
        Public Structure Data_Key
            Dim intKAISYA As Integer        '会社
            Dim intS_DATE As Integer        '処理日付（発注日）
            Dim intTENPO As Integer         '店舗
            Dim intKUBN As Integer          '区分
            Dim intSIIRE As Integer         '仕入先
            Dim intDENP As Integer          '発注伝票番号
        End Structure

        ''' <summary>発注の明細（1行）</summary>
        Public Structure Data_M
            Dim intLine As Integer          '画面の行番号
            Dim intGYO As Integer           '行番号
            Dim intNDATE As Integer         '納品日
            Dim lngTANTO As Long
            Dim intITAK As Integer
            Dim intMAKER As Integer
            Dim intBUMON As Integer
            Dim lngJAN As Long
            Dim intTOKUBAI As Integer
            Dim intHAKUBN As Integer
            Dim intHAHOU As Integer
            Dim intTAXKUBN As Integer
            Dim decKOSU As Decimal          '発注数
            Dim intIRISUU As Integer
            Dim decUKIN As Decimal
            Dim decUKINS As Decimal
            Dim decDKIN As Decimal
            Dim decDKINS As Decimal
            Dim intKIKAKCD6 As Integer
            Dim intSIDATE As Integer        '仕入日
            Dim decSIKOSU As Decimal        '仕入済の数量
            Dim intSIDENP As Integer        '仕入伝票番号
            Dim intSENDDATE As Integer
            Dim intSIENDDATE As Integer     '仕入完了日（0:未完）
            Dim strMEMO1 As String
            Dim strMEMO2 As String
            Dim intchkDelete As Integer     '（作業用）
        End Structure

        Public mudtKey As Data_Key
        ''' <summary>明細（1 から）</summary>
        Public mudtM() As Data_M = New Data_M(0) {}
        Public mintM_udt_Max As Integer
        Public mintM_Raed_Max As Integer

        Public mintKaisya As Integer
        Public mintTNMTNO As Integer
        Public mlngTANTO As Long
        Public mstrPGMID As String = ""

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>
        ''' mudtKey の発注（削除されていないもの）の明細を読み、mudtM（1 から）と mintM_Raed_Max に入れる。
        ''' intGyo が 1 以上ならその行だけ。見つかった発注の店舗・区分・仕入先は mudtKey に入る。
        ''' 1 行も無ければ False。
        ''' </summary>
        Public Function FncHACYU_DATA_Get(ByVal intGyo As Integer) As Boolean
            Dim strSQL As String = "SELECT * FROM HACYU WHERE KAISYA = :KAISYA AND S_DATE = :S_DATE AND DENP = :DENP" &
                                   " AND DELDATE = 0"
            Dim lst As New List(Of Object) From {"KAISYA", mintKaisya, "S_DATE", mudtKey.intS_DATE, "DENP", mudtKey.intDENP}
            If mudtKey.intTENPO <> 0 Then
                strSQL &= " AND TENPO = :TENPO"
                lst.AddRange(New Object() {"TENPO", mudtKey.intTENPO})
            End If
            If mudtKey.intKUBN <> 0 Then
                strSQL &= " AND KUBN = :KUBN"
                lst.AddRange(New Object() {"KUBN", mudtKey.intKUBN})
            End If
            If mudtKey.intSIIRE <> 0 Then
                strSQL &= " AND SIIRE = :SIIRE"
                lst.AddRange(New Object() {"SIIRE", mudtKey.intSIIRE})
            End If
            If intGyo > 0 Then
                strSQL &= " AND GYO = :GYO"
                lst.AddRange(New Object() {"GYO", intGyo})
            End If
            strSQL &= " ORDER BY TENPO, KUBN, SIIRE, GYO"
            Try
                Dim dtb As DataTable = fncRead(strSQL, lst.ToArray())
                mintM_Raed_Max = dtb.Rows.Count
                ReDim mudtM(Math.Max(mintM_Raed_Max, 1))
                If mintM_Raed_Max = 0 Then Return False
                With dtb.Rows(0)
                    mudtKey.intKAISYA = mintKaisya
                    mudtKey.intTENPO = fncInt(.Item("TENPO"))
                    mudtKey.intKUBN = fncInt(.Item("KUBN"))
                    mudtKey.intSIIRE = fncInt(.Item("SIIRE"))
                End With
                For i As Integer = 1 To mintM_Raed_Max
                    Dim r As DataRow = dtb.Rows(i - 1)
                    With mudtM(i)
                        .intLine = i
                        .intGYO = fncInt(r("GYO"))
                        .intNDATE = fncInt(r("NDATE"))
                        .lngTANTO = fncLng(r("TANTO"))
                        .intITAK = fncInt(r("ITAK"))
                        .intMAKER = fncInt(r("MAKER"))
                        .intBUMON = fncInt(r("BUMON"))
                        .lngJAN = fncLng(r("JAN"))
                        .intTOKUBAI = fncInt(r("TOKUBAI"))
                        .intHAKUBN = fncInt(r("HAKUBN"))
                        .intHAHOU = fncInt(r("HAHOU"))
                        .intTAXKUBN = fncInt(r("TAXKUBN"))
                        .decKOSU = fncDec(r("KOSU"))
                        .intIRISUU = fncInt(r("IRISUU"))
                        .decUKIN = fncDec(r("UKIN"))
                        .decUKINS = fncDec(r("UKINS"))
                        .decDKIN = fncDec(r("DKIN"))
                        .decDKINS = fncDec(r("DKINS"))
                        .intSIDATE = fncInt(r("SIDATE"))
                        .decSIKOSU = fncDec(r("SIKOSU"))
                        .intSIDENP = fncInt(r("SIDENP"))
                        .intSENDDATE = fncInt(r("SENDDATE"))
                        .intSIENDDATE = fncInt(r("SIENDDATE"))
                        .strMEMO1 = fncText(r("MEMO1"))
                        .strMEMO2 = fncText(r("MEMO2"))
                    End With
                Next
                Return True
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' mudtKey の発注の明細 mudtM(1～mintM_udt_Max) の行（intGYO）に、担当者・仕入日・仕入済の数量・
        ''' 仕入伝票番号・仕入完了日を書く。どれかの行が無ければ取り消して False。
        ''' </summary>
        Public Function FncHACYU_Update_Syori() As Boolean
            Dim strSQL As String = "UPDATE HACYU SET TANTO = :TANTO, SIDATE = :SIDATE, SIKOSU = :SIKOSU," &
                " SIDENP = :SIDENP, SIENDDATE = :SIENDDATE, TNMTNO = :TNMTNO, PGMID = :PGMID, KOSDATE = :KOSDATE," &
                " KOSTIME = :KOSTIME" & fncKeyWhere() & " AND GYO = :GYO"
            Dim trn As OracleTransaction = Nothing
            Try
                Dim intDate As Integer, intTime As Integer
                subNow(mobjcommDB, intDate, intTime)
                trn = mcnnMate.BeginTransaction()
                For i As Integer = 1 To Math.Min(mintM_udt_Max, mudtM.Length - 1)
                    With mudtM(i)
                        Dim objPrm() As Object = {"TANTO", .lngTANTO, "SIDATE", .intSIDATE, "SIKOSU", .decSIKOSU,
                            "SIDENP", .intSIDENP, "SIENDDATE", .intSIENDDATE, "TNMTNO", mintTNMTNO,
                            "PGMID", fncStr(mstrPGMID), "KOSDATE", intDate, "KOSTIME", intTime, "GYO", .intGYO}
                        If fncExec(trn, strSQL, objPrm.Concat(fncKeyParams()).ToArray()) = 0 Then
                            trn.Rollback()
                            Return False
                        End If
                    End With
                Next
                trn.Commit()
                Return True
            Catch ex As Exception
                Try
                    If trn IsNot Nothing Then trn.Rollback()
                Catch
                End Try
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return False
            End Try
        End Function

        ''' <summary>mudtKey の発注（全行）を論理削除する。該当の行が無ければ False。</summary>
        Public Function FncHACYU_Delete_Syori() As Boolean
            Dim strSQL As String = "UPDATE HACYU SET DELDATE = :DELDATE, TNMTNO = :TNMTNO, PGMID = :PGMID," &
                                   " KOSDATE = :KOSDATE, KOSTIME = :KOSTIME" & fncKeyWhere()
            Try
                Dim intDate As Integer, intTime As Integer
                subNow(mobjcommDB, intDate, intTime)
                Dim objPrm() As Object = {"DELDATE", intDate, "TNMTNO", mintTNMTNO, "PGMID", fncStr(mstrPGMID),
                                          "KOSDATE", intDate, "KOSTIME", intTime}
                Return fncExec(Nothing, strSQL, objPrm.Concat(fncKeyParams()).ToArray()) > 0
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' SQL を実行して結果を dtb に入れ（前の行は消す。列は画面の一覧が結び付いているので残す）、
        ''' 行数を返す。エラーは -1。
        ''' </summary>
        Public Function FncSQL_DataTable_EXEC(ByVal strSQL As String, ByVal dtb As DataTable) As Integer
            Try
                dtb.Clear()
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                Dim adp As New OracleDataAdapter(cmd)
                adp.Fill(dtb)
                Return dtb.Rows.Count
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return -1
            End Try
        End Function

#Region "内部処理"
        ' 発注伝票 1 件を指すキー条件（削除されていないもの）
        Private Function fncKeyWhere() As String
            Return " WHERE KAISYA = :KAISYA AND S_DATE = :S_DATE AND TENPO = :TENPO AND KUBN = :KUBN" &
                   " AND SIIRE = :SIIRE AND DENP = :DENP AND DELDATE = 0"
        End Function

        Private Function fncKeyParams() As Object()
            With mudtKey
                Return New Object() {"KAISYA", mintKaisya, "S_DATE", .intS_DATE, "TENPO", .intTENPO, "KUBN", .intKUBN,
                                     "SIIRE", .intSIIRE, "DENP", .intDENP}
            End With
        End Function

        Private Function fncExec(ByVal trn As OracleTransaction, ByVal strSQL As String, ByVal objPrm() As Object) As Integer
            Dim cmd As OracleCommand = fncCommand(strSQL, objPrm)
            If trn IsNot Nothing Then cmd.Transaction = trn
            Return cmd.ExecuteNonQuery()
        End Function

        Private Function fncRead(ByVal strSQL As String, ByVal objPrm() As Object) As DataTable
            Dim dtb As New DataTable
            Dim adp As New OracleDataAdapter(fncCommand(strSQL, objPrm))
            adp.Fill(dtb)
            Return dtb
        End Function

        Private Function fncCommand(ByVal strSQL As String, ByVal objPrm() As Object) As OracleCommand
            Dim cmd As New OracleCommand(strSQL, mcnnMate)
            cmd.BindByName = True
            For i As Integer = 0 To objPrm.Length - 2 Step 2
                cmd.Parameters.Add(CStr(objPrm(i)), objPrm(i + 1))
            Next
            Return cmd
        End Function

#End Region

    End Class

End Namespace
