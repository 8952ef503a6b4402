' 代替（stand-in）: 移動伝票のデータクラス clsIDOT の代わり。
' 移動伝票（表 IDOTZ、1 行が明細 1 行で、ヘッダー項目は各行が持つ）を Oracle.DataAccess.Client の
' 代替を通して読み書きする。伝票のキーは 会社・処理日付・店舗（出荷）・区分・伝票日付・伝票番号・SEQ、
' 入荷店舗は ATEN。削除は論理削除（DELDATE に削除日）。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsIDOT

    Public Class ClsIDOT

        ''' <summary>移動伝票のキー</summary>
        Public Structure Data_Key
            Dim intKAISYA As Integer        '会社
            Dim intS_DATE As Integer        '処理日付
            Dim intTENPO As Integer         '出荷店舗
            Dim intKUBN As Integer          '区分（移動 1）
            Dim intATEN As Integer          '入荷店舗
            Dim intDDATE As Integer         '伝票日付
            Dim intDENP As Integer          '伝票番号
            Dim intSEQ As Integer           'SEQ（伝票ごとの連番）
        End Structure

        ''' <summary>移動伝票の明細（1行）</summary>
        Public Structure Data_M
            Dim intLine As Integer          '画面の行番号
            Dim intGYO As Integer           '保存済の行番号
            Dim intBGYO As Integer          'バラ行番号（0:通常行）
            Dim intMKUBN As Integer         'セット区分
            Dim lngTANTO As Long
            Dim intSIIRE As Integer
            Dim intMAKER As Integer
            Dim intBUMON As Integer
            Dim intABUMON As Integer        '入荷側の部門
            Dim lngJAN As Long
            Dim intITAK As Integer
            Dim intTAXKUBN As Integer
            Dim intTAXNO As Integer
            Dim decTAXRATE As Decimal
            Dim intTAXNO_D As Integer
            Dim decTAXRATE_D As Decimal
            Dim decKOSU As Decimal
            Dim decDKIN As Decimal
            Dim decDKINS As Decimal
            Dim decUKIN As Decimal
            Dim decUKINS As Decimal
            Dim decTEIKA As Decimal
            Dim decDKEI As Decimal
            Dim decDKEIS As Decimal
            Dim decUKEI As Decimal
            Dim decUKEIS As Decimal
            Dim intCLASS As Integer
            Dim intFRKUBN As Integer
            Dim intSKUBN As Integer         '小計区分
            Dim intZKOSIN As Integer
            Dim intNDATE As Integer
            Dim intDENPR As Integer
            Dim strHINBAN As String
            Dim strNAME As String
            Dim strCOLONAME As String
            Dim strSIZENAME As String
            Dim intJAN_Out_Flag As Integer
            Dim intJAN_In_Flag As Integer
            Dim decBUDUMI_PKIN As Decimal   '仕入伝票の仕入先
            Dim decBUDUMI_KIN As Decimal    '発注伝票番号
            Dim strMEMO As String           '備考（1 行目）
            Dim intchkDelete As Integer     '（作業用）1:登録しない・削除する行
            Dim intERR As Integer           '（作業用）
        End Structure

        Public mudtKey As Data_Key
        ''' <summary>明細（1 から）</summary>
        Public mudtM() As Data_M = New Data_M(0) {}
        ''' <summary>セットのバラ明細（1 から、intLine が親の行）</summary>
        Public mudtMB() As Data_M = New Data_M(0) {}
        Public mintM_udt_Max As Integer
        Public mintMB_udt_Max As Integer
        Public mintM_Raed_Max As Integer

        Public mintKaisya As Integer
        Public mintTNMTNO As Integer
        Public mlngTANTO As Long
        Public mstrPGMID As String = ""

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Private mtrnOracle As OracleTransaction
        Private mintNowDate As Integer
        Private mintNowTime As Integer

        ''' <summary>
        ''' 移動伝票を新しい SEQ で登録して確定する。新しい SEQ は mudtKey.intSEQ に入る。
        ''' </summary>
        Public Function FncIdotz_Insert_Syori() As Boolean
            Try
                subNow(mobjcommDB, mintNowDate, mintNowTime)
                mtrnOracle = mcnnMate.BeginTransaction()
                Dim dtb As DataTable = fncRead("SELECT MAX(SEQ) AS SEQ FROM IDOTZ WHERE KAISYA = :KAISYA", "KAISYA", mintKaisya)
                mudtKey.intSEQ = fncInt(dtb.Rows(0)("SEQ")) + 1
                subInsertLines()
                mtrnOracle.Commit()
                mtrnOracle = Nothing
                Return True
            Catch ex As Exception
                subRollback("FncIdotz_Insert_Syori", ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' 読み込んだ移動伝票（mudtKey、SEQ を含む）の行を mudtM・mudtMB の内容で入れ替えて確定する。
        ''' 該当の伝票が無ければ False。
        ''' </summary>
        Public Function FncIdotz_Update_Syori() As Boolean
            Try
                subNow(mobjcommDB, mintNowDate, mintNowTime)
                mtrnOracle = mcnnMate.BeginTransaction()
                If fncExec("DELETE FROM IDOTZ" & fncKeyWhere(), fncKeyParams()) = 0 Then
                    mtrnOracle.Rollback()
                    mtrnOracle = Nothing
                    Return False
                End If
                subInsertLines()
                mtrnOracle.Commit()
                mtrnOracle = Nothing
                Return True
            Catch ex As Exception
                subRollback("FncIdotz_Update_Syori", ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' 移動伝票（mudtKey、SEQ を含む）を論理削除する。該当の伝票が無ければ False。
        ''' </summary>
        Public Function FncIdotz_Delete_Syori() As Boolean
            Dim strSQL As String = "UPDATE IDOTZ SET DELDATE = :DELDATE, KOSDATE = :KOSDATE, KOSTIME = :KOSTIME," &
                                   " TNMTNO = :TNMTNO, PGMID = :PGMID" & fncKeyWhere()
            Try
                subNow(mobjcommDB, mintNowDate, mintNowTime)
                Dim objSet() As Object = {"DELDATE", mintNowDate, "KOSDATE", mintNowDate, "KOSTIME", mintNowTime,
                                          "TNMTNO", mintTNMTNO, "PGMID", fncStr(mstrPGMID)}
                Return fncExec(strSQL, objSet.Concat(fncKeyParams()).ToArray()) > 0
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' mudtKey の移動伝票（削除されていないもの）の数を返す。伝票日付が 0 ならその条件を付けない。
        ''' エラーは -1。
        ''' </summary>
        Public Function FncIdotz_Check_SEQ() As Integer
            Dim strSQL As String = "SELECT COUNT(DISTINCT SEQ) AS CNT FROM IDOTZ" & fncFindWhere()
            Try
                Return fncInt(fncRead(strSQL, fncFindParams()).Rows(0)("CNT"))
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' mudtKey の伝票番号の最新の SEQ の移動伝票を探し、その伝票日付・入荷店舗・SEQ を mudtKey に入れる。
        ''' 見つからなければ False。
        ''' </summary>
        Public Function FncIdotz_SEQ_Get() As Boolean
            Dim strSQL As String = "SELECT DDATE, ATEN, SEQ FROM IDOTZ" & fncFindWhere() & " ORDER BY SEQ DESC"
            Try
                Dim dtb As DataTable = fncRead(strSQL, fncFindParams())
                If dtb.Rows.Count = 0 Then Return False
                mudtKey.intDDATE = fncInt(dtb.Rows(0)("DDATE"))
                mudtKey.intATEN = fncInt(dtb.Rows(0)("ATEN"))
                mudtKey.intSEQ = fncInt(dtb.Rows(0)("SEQ"))
                Return True
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' mudtKey（SEQ を含む）の移動伝票を読み、mudtM（1 から、バラ行を除く）と mintM_Raed_Max に入れる。
        ''' 入荷店舗は mudtKey.intATEN に入る。該当の行が無ければ False。
        ''' </summary>
        Public Function FncIdotz_DATA_Get() As Boolean
            Dim strSQL As String = "SELECT * FROM IDOTZ" & fncKeyWhere() & " AND BGYO = 0 ORDER BY GYO"
            Try
                Dim dtb As DataTable = fncRead(strSQL, fncKeyParams())
                mintM_Raed_Max = dtb.Rows.Count
                ReDim mudtM(Math.Max(mintM_Raed_Max, 1))
                If mintM_Raed_Max = 0 Then Return False
                mudtKey.intKAISYA = mintKaisya
                mudtKey.intATEN = fncInt(dtb.Rows(0)("ATEN"))
                For i As Integer = 1 To mintM_Raed_Max
                    Dim r As DataRow = dtb.Rows(i - 1)
                    With mudtM(i)
                        .intLine = i
                        .intGYO = fncInt(r("GYO"))
                        .intBGYO = fncInt(r("BGYO"))
                        .intMKUBN = fncInt(r("MKUBN"))
                        .lngTANTO = fncLng(r("TANTO"))
                        .intSIIRE = fncInt(r("SIIRE"))
                        .intMAKER = fncInt(r("MAKER"))
                        .intBUMON = fncInt(r("BUMON"))
                        .intABUMON = fncInt(r("ABUMON"))
                        .lngJAN = fncLng(r("JAN"))
                        .intITAK = fncInt(r("ITAK"))
                        .intTAXKUBN = fncInt(r("TAXKUBN"))
                        .intTAXNO = fncInt(r("TAXNO"))
                        .decTAXRATE = fncDec(r("TAXRATE"))
                        .intTAXNO_D = fncInt(r("TAXNO_D"))
                        .decTAXRATE_D = fncDec(r("TAXRATE_D"))
                        .decKOSU = fncDec(r("KOSU"))
                        .decDKIN = fncDec(r("DKIN"))
                        .decDKINS = fncDec(r("DKINS"))
                        .decUKIN = fncDec(r("UKIN"))
                        .decUKINS = fncDec(r("UKINS"))
                        .decTEIKA = fncDec(r("TEIKA"))
                        .decDKEI = fncDec(r("DKEI"))
                        .decDKEIS = fncDec(r("DKEIS"))
                        .decUKEI = fncDec(r("UKEI"))
                        .decUKEIS = fncDec(r("UKEIS"))
                        .intCLASS = fncInt(r("CLASS"))
                        .intFRKUBN = fncInt(r("FRKUBN"))
                        .intSKUBN = fncInt(r("SKUBN"))
                        .intZKOSIN = fncInt(r("ZKOSIN"))
                        .intNDATE = fncInt(r("NDATE"))
                        .intDENPR = fncInt(r("DENPR"))
                        .strHINBAN = fncText(r("HINBAN"))
                        .strNAME = fncText(r("NAME"))
                        .strCOLONAME = fncText(r("COLONAME"))
                        .strSIZENAME = fncText(r("SIZENAME"))
                        .intJAN_Out_Flag = fncInt(r("JAN_OUT_FLAG"))
                        .intJAN_In_Flag = fncInt(r("JAN_IN_FLAG"))
                        .decBUDUMI_PKIN = fncDec(r("BUDUMI_PKIN"))
                        .decBUDUMI_KIN = fncDec(r("BUDUMI_KIN"))
                        .strMEMO = fncText(r("MEMO"))
                    End With
                Next
                Return True
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return False
            End Try
        End Function

#Region "内部処理"
        Private ReadOnly mstrCols() As String = {
            "KAISYA", "S_DATE", "TENPO", "KUBN", "ATEN", "DDATE", "DENP", "SEQ", "GYO", "BGYO",
            "MKUBN", "TANTO", "SIIRE", "MAKER", "BUMON", "ABUMON", "JAN", "ITAK", "TAXKUBN", "TAXNO", "TAXRATE",
            "TAXNO_D", "TAXRATE_D", "KOSU", "DKIN", "DKINS", "UKIN", "UKINS", "TEIKA", "DKEI", "DKEIS",
            "UKEI", "UKEIS", "CLASS", "FRKUBN", "SKUBN", "ZKOSIN", "NDATE", "DENPR", "HINBAN", "NAME",
            "COLONAME", "SIZENAME", "JAN_OUT_FLAG", "JAN_IN_FLAG", "BUDUMI_PKIN", "BUDUMI_KIN", "MEMO",
            "TNMTNO", "PGMID", "KOSDATE", "KOSTIME"}

        ''' <summary>
        ''' 明細 mudtM(1～mintM_udt_Max) の登録する行（削除チェックなし）を 1 から順の行番号で、続けて
        ''' セットのバラ明細 mudtMB を親の行番号・バラ行番号で書く（トランザクションは呼出側）。
        ''' </summary>
        Private Sub subInsertLines()
            Dim dicGYO As New Dictionary(Of Integer, Integer)      '画面の行番号 → 行番号
            Dim intGYO As Integer = 0
            Dim strSQL As String = "INSERT INTO IDOTZ (" & String.Join(", ", mstrCols) & ") VALUES (:" &
                                   String.Join(", :", mstrCols) & ")"

            For i As Integer = 1 To Math.Min(mintM_udt_Max, mudtM.Length - 1)
                With mudtM(i)
                    If .intchkDelete = 0 AndAlso (.lngJAN <> 0 OrElse .intBUMON <> 0) Then
                        intGYO += 1
                        dicGYO(.intLine) = intGYO
                        fncExec(strSQL, fncValues(mudtM(i), intGYO, 0))
                    End If
                End With
            Next

            If mudtMB Is Nothing Then Exit Sub
            For i As Integer = 1 To Math.Min(mintMB_udt_Max, mudtMB.Length - 1)
                With mudtMB(i)
                    If .intchkDelete = 0 AndAlso dicGYO.ContainsKey(.intLine) Then
                        fncExec(strSQL, fncValues(mudtMB(i), dicGYO(.intLine), .intBGYO))
                    End If
                End With
            Next
        End Sub

        Private Function fncValues(ByVal udtM As Data_M, ByVal intGYO As Integer, ByVal intBGYO As Integer) As Object()
            Dim lngTanto As Long = udtM.lngTANTO
            If lngTanto = 0 Then lngTanto = mlngTANTO
            Dim objV() As Object
            With udtM
                objV = New Object() {
                    mintKaisya, mudtKey.intS_DATE, mudtKey.intTENPO, mudtKey.intKUBN, mudtKey.intATEN,
                    mudtKey.intDDATE, mudtKey.intDENP, mudtKey.intSEQ, intGYO, intBGYO,
                    .intMKUBN, lngTanto, .intSIIRE, .intMAKER, .intBUMON, .intABUMON, .lngJAN, .intITAK,
                    .intTAXKUBN, .intTAXNO, .decTAXRATE, .intTAXNO_D, .decTAXRATE_D, .decKOSU, .decDKIN,
                    .decDKINS, .decUKIN, .decUKINS, .decTEIKA, .decDKEI, .decDKEIS, .decUKEI, .decUKEIS,
                    .intCLASS, .intFRKUBN, .intSKUBN, .intZKOSIN, .intNDATE, .intDENPR, fncStr(.strHINBAN),
                    fncStr(.strNAME), fncStr(.strCOLONAME), fncStr(.strSIZENAME), .intJAN_Out_Flag,
                    .intJAN_In_Flag, .decBUDUMI_PKIN, .decBUDUMI_KIN, fncStr(.strMEMO),
                    mintTNMTNO, fncStr(mstrPGMID), mintNowDate, mintNowTime}
            End With
            Dim lst As New List(Of Object)
            For i As Integer = 0 To mstrCols.Length - 1
                lst.Add(mstrCols(i))
                lst.Add(objV(i))
            Next
            Return lst.ToArray()
        End Function

        ' 伝票 1 件を指すキー条件（SEQ まで、削除されていないもの）
        Private Function fncKeyWhere() As String
            Return " WHERE KAISYA = :KAISYA AND S_DATE = :S_DATE AND TENPO = :TENPO AND KUBN = :KUBN" &
                   " AND DDATE = :DDATE AND DENP = :DENP AND SEQ = :SEQ AND DELDATE = 0"
        End Function

        Private Function fncKeyParams() As Object()
            With mudtKey
                Return New Object() {"KAISYA", mintKaisya, "S_DATE", .intS_DATE, "TENPO", .intTENPO, "KUBN", .intKUBN,
                                     "DDATE", .intDDATE, "DENP", .intDENP, "SEQ", .intSEQ}
            End With
        End Function

        ' 伝票番号で探す条件（伝票日付は 0 なら問わない）
        Private Function fncFindWhere() As String
            Dim strWhere As String = " WHERE KAISYA = :KAISYA AND S_DATE = :S_DATE AND TENPO = :TENPO AND KUBN = :KUBN" &
                                     " AND DENP = :DENP AND DELDATE = 0"
            If mudtKey.intDDATE <> 0 Then strWhere &= " AND DDATE = :DDATE"
            Return strWhere
        End Function

        Private Function fncFindParams() As Object()
            Dim lst As New List(Of Object) From {"KAISYA", mintKaisya, "S_DATE", mudtKey.intS_DATE, "TENPO", mudtKey.intTENPO,
                                                 "KUBN", mudtKey.intKUBN, "DENP", mudtKey.intDENP}
            If mudtKey.intDDATE <> 0 Then lst.AddRange(New Object() {"DDATE", mudtKey.intDDATE})
            Return lst.ToArray()
        End Function

        Private Sub subRollback(ByVal strWhere As String, ByVal ex As Exception)
            Try
                If mtrnOracle IsNot Nothing Then mtrnOracle.Rollback()
            Catch
            End Try
            mtrnOracle = Nothing
            subLogErr(mobjcommDB, mstrPGMID, strWhere, ex)
        End Sub

        Private Function fncExec(ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As Integer
            Return fncCommand(strSQL, objPrm).ExecuteNonQuery()
        End Function

        Private Function fncRead(ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As DataTable
            Dim dtb As New DataTable
            Dim adp As New OracleDataAdapter(fncCommand(strSQL, objPrm))
            adp.Fill(dtb)
            Return dtb
        End Function

        Private Function fncCommand(ByVal strSQL As String, ByVal objPrm() As Object) As OracleCommand
            Dim cmd As New OracleCommand(strSQL, mcnnMate)
            If mtrnOracle IsNot Nothing Then cmd.Transaction = mtrnOracle
            cmd.BindByName = True
            For i As Integer = 0 To objPrm.Length - 2 Step 2
                cmd.Parameters.Add(CStr(objPrm(i)), objPrm(i + 1))
            Next
            Return cmd
        End Function

#End Region

    End Class

End Namespace
