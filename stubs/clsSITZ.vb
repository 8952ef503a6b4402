' 代替（stand-in）: 仕入伝票のデータクラス clsSITZ の代わり。
' 仕入伝票（ヘッダー SITZT / 明細 SITZM）を Oracle.DataAccess.Client の代替を通して読み書きする。
' 伝票のキーは 会社・処理日付・店舗・区分・仕入先・伝票日付・伝票番号・SEQ。
' 削除は論理削除（DELDATE に削除日）で、DELDATE = 0 の伝票だけが読込・検索・印刷の対象になる。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsSITZ

    Public Class ClsSITZ

        ''' <summary>伝票のキー</summary>
        Public Structure Data_Key
            Dim intKAISYA As Integer        '会社
            Dim intS_DATE As Integer        '処理日付
            Dim intTENPO As Integer         '店舗
            Dim intKUBN As Integer          '区分
            Dim intSIIRE As Integer         '仕入先
            Dim intDDATE As Integer         '伝票日付
            Dim intDENP As Integer          '伝票番号
            Dim intSEQ As Integer           'SEQ（伝票ごとの連番）
            Dim intCYOUAI As Integer        '帳合先（キー外の項目）
        End Structure

        ''' <summary>伝票の合計（ヘッダー）</summary>
        Public Structure Data_T
            Dim intGYO As Integer           '行数
            Dim lngTANTO As Long            '担当者
            Dim decTKOSU As Decimal         '数量計
            Dim decTDKEI As Decimal         '原価計
            Dim decTDKEIS As Decimal
            Dim decTDKEIN As Decimal
            Dim decTUKEI As Decimal         '売価計
            Dim decTUKEIS As Decimal
            Dim decTUKEIN As Decimal
            Dim decTKKEI As Decimal
            Dim decTKKEIS As Decimal
            Dim decTKKEIN As Decimal
            Dim decTPKEIN As Decimal
            Dim decSZEI_TAISYO_D As Decimal '外税対象
            Dim decSZEI_TAISYO_U As Decimal
            Dim decSZEI_TAISYO_K As Decimal
            Dim decUZEI_TAISYO_D As Decimal '内税対象
            Dim decUZEI_TAISYO_U As Decimal
            Dim decHZEI_TAISYO_D As Decimal '非課税対象
            Dim decHZEI_TAISYO_U As Decimal
            Dim decNEBIKI As Decimal        '値引
            Dim decSORYO As Decimal         '送料
            Dim decTAXKIN As Decimal        '消費税
            Dim decTAXKKIN As Decimal
            Dim intITAK As Integer          '委託
            Dim decSKEI As Decimal          '支払関係（ヘッダー項目）
            Dim lngTEGATA As Long
            Dim intTEDATE As Integer
            Dim decTESURYO As Decimal
            Dim lngZAN As Long
            Dim strMEMO As String           '備考
            Dim intDENPR As Integer         '伝票印刷 1:対象
            Dim intEXDATE As Integer        '連動した移動伝票の SEQ（0:なし）
        End Structure

        ''' <summary>伝票の明細（1行）</summary>
        Public Structure Data_M
            Dim intLine As Integer          '画面の行番号
            Dim intGYO As Integer           '保存済の行番号（新しい行は 0）
            Dim intBGYO As Integer          'バラ行番号（0:通常行 1～:セットのバラ行）
            Dim intMKUBN As Integer         'セット区分
            Dim lngTANTO As Long            '担当者
            Dim intMAKER As Integer
            Dim intBUMON As Integer
            Dim lngJAN As Long
            Dim intTOKUBAI As Integer
            Dim intHAHOU As Integer
            Dim intITAK As Integer
            Dim intTAXKUBN As Integer
            Dim intTAXNO As Integer
            Dim decTAXRATE As Decimal
            Dim intTAXNO_D As Integer
            Dim decTAXRATE_D As Decimal
            Dim decKOSU As Decimal
            Dim decDKIN As Decimal
            Dim decDKINS As Decimal
            Dim decDKINN As Decimal
            Dim decUKIN As Decimal
            Dim decUKINS As Decimal
            Dim decUKINN As Decimal
            Dim decDKEI As Decimal
            Dim decDKEIS As Decimal
            Dim decDKEIN As Decimal
            Dim decUKEI As Decimal
            Dim decUKEIS As Decimal
            Dim decUKEIN As Decimal
            Dim decKKEI As Decimal
            Dim decKKEIS As Decimal
            Dim decKKEIN As Decimal
            Dim decPKEIN As Decimal
            Dim decTEIKA As Decimal
            Dim intCLASS As Integer
            Dim intZKOSIN As Integer        '数量確認
            Dim intNFLAG As Integer         '単価値引
            Dim intNDATE As Integer         '納品日
            Dim intHSDate As Integer        '発注 処理日付
            Dim intHDenp As Integer         '発注 伝票番号
            Dim intHGyo As Integer          '発注 行
            Dim strSYCATA_NM As String      'カタログ番号
            Dim intKIKAKCD6 As Integer      '（作業用）商品マスターの値
            Dim intchkDelete As Integer     '（作業用）1:登録しない・削除する行
            Dim intERR As Integer           '（作業用）
            Dim lngJan_Old As Long          '（作業用）読込時の値
            Dim decZKOSU_Old As Decimal
            Dim decZDKEI_Old As Decimal
            Dim decZUKEI_Old As Decimal
        End Structure

        Public mudtKey As Data_Key
        Public mudtT As Data_T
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
        ''' <summary>処理中のトランザクション（NonCmmit 系は呼出側が Commit する）</summary>
        Public mtrnOracle As OracleTransaction

        Private mintNowDate As Integer
        Private mintNowTime As Integer

#Region "登録"
        ''' <summary>伝票（ヘッダー・明細・バラ明細）を新しい SEQ で登録して確定する。</summary>
        Public Function FncSITZ_Insert_Syori() As Boolean
            Try
                subNow(mobjcommDB, mintNowDate, mintNowTime)
                mtrnOracle = mcnnMate.BeginTransaction()
                subInsert(fncNextSEQ())
                mtrnOracle.Commit()
                mtrnOracle = Nothing
                Return True
            Catch ex As Exception
                subRollback("FncSITZ_Insert_Syori", ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' 伝票を SEQ intSEQ（呼出側が仕入伝票番号の順序から取った番号。既にそれ以上の SEQ があれば
        ''' 最大の SEQ + 1）で登録し、確定はしない。mtrnOracle が処理中なら
        ''' その中で行い（FncSITZ_Delete_Syori(False) の後など）、呼出側が mtrnOracle.Commit する。
        ''' 失敗したときはトランザクションごと取り消す。
        ''' </summary>
        Public Function FncSITZ_Insert_NonCmmit(ByVal intSEQ As Integer) As Boolean
            Try
                subNow(mobjcommDB, mintNowDate, mintNowTime)
                If mtrnOracle Is Nothing Then
                    mtrnOracle = mcnnMate.BeginTransaction()
                End If
                subInsert(Math.Max(intSEQ, fncNextSEQ()))
                Return True
            Catch ex As Exception
                subRollback("FncSITZ_Insert_NonCmmit", ex)
                Return False
            End Try
        End Function
#End Region

#Region "変更"
        ''' <summary>
        ''' 読み込んだ伝票（mudtKey の 会社・処理日付・店舗・区分・仕入先・SEQ で探す。伝票日付と伝票番号は
        ''' 変更画面で変えられるので、新しい値を書く）のヘッダーを書き換え（連動した移動伝票の SEQ と
        ''' 支払関係の項目はそのまま）、明細とバラ明細を入れ替えて確定する。該当の伝票が無ければ False。
        ''' </summary>
        Public Function FncSITZ_Update_Syori() As Boolean
            Try
                subNow(mobjcommDB, mintNowDate, mintNowTime)
                mtrnOracle = mcnnMate.BeginTransaction()
                mudtT.intGYO = fncLineCount()
                ' 連動した移動伝票（EXDATE）と支払関係の項目はこの画面が扱わないので、伝票の値のまま残す
                Dim strCols() As String = mstrHeadCols.Except(mstrKeepCols).ToArray()
                Dim objHead() As Object = fncHeadValues()
                Dim lstSet As New List(Of Object)
                For i As Integer = 0 To objHead.Length - 2 Step 2
                    If strCols.Contains(CStr(objHead(i))) Then lstSet.AddRange(New Object() {objHead(i), objHead(i + 1)})
                Next
                Dim strWhere As String = fncKeyWhere().Replace(" AND DDATE = :DDATE AND DENP = :DENP", "")
                Dim intCount As Integer = fncExec("UPDATE SITZT SET DDATE = :DDATE, DENP = :DENP, " & fncSetList(strCols) & strWhere,
                                                  fncConcat(lstSet.ToArray(), fncKeyParams(mudtKey.intSEQ)))
                If intCount = 0 Then
                    mtrnOracle.Rollback()
                    mtrnOracle = Nothing
                    Return False
                End If
                fncExec("DELETE FROM SITZM" & strWhere, fncKeyParams(mudtKey.intSEQ))
                subInsertLines(mudtKey.intSEQ)
                mtrnOracle.Commit()
                mtrnOracle = Nothing
                Return True
            Catch ex As Exception
                subRollback("FncSITZ_Update_Syori", ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' この端末（intTNMTNO）の印刷対象の伝票（DENPR = 1）を印刷対象外（0）にする。
        ''' </summary>
        Public Function FncSITZ_Update_DENPR(ByVal intTNMTNO As Integer) As Boolean
            Dim strSQL As String = "UPDATE SITZT SET DENPR = 0, PGMID = :PGMID" &
                " WHERE KAISYA = :KAISYA AND TNMTNO = :TNMTNO AND DENPR = 1 AND DELDATE = 0"
            Try
                fncExec(strSQL, "PGMID", fncStr(mstrPGMID), "KAISYA", mintKaisya, "TNMTNO", intTNMTNO)
                Return True
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return False
            End Try
        End Function
#End Region

#Region "削除"
        ''' <summary>
        ''' 伝票（mudtKey、SEQ を含む）を論理削除する（ヘッダーと明細の DELDATE に削除日）。
        ''' blnCommit = False のときは確定せず、mtrnOracle を呼出側に残す。該当の伝票が無ければ False。
        ''' </summary>
        Public Function FncSITZ_Delete_Syori(Optional ByVal blnCommit As Boolean = True) As Boolean
            Try
                subNow(mobjcommDB, mintNowDate, mintNowTime)
                mtrnOracle = mcnnMate.BeginTransaction()
                Dim objSet() As Object = {"DELDATE", mintNowDate, "KOSDATE", mintNowDate, "KOSTIME", mintNowTime,
                                          "TNMTNO", mintTNMTNO, "PGMID", fncStr(mstrPGMID)}
                Dim strSet As String = "UPDATE {0} SET DELDATE = :DELDATE, KOSDATE = :KOSDATE, KOSTIME = :KOSTIME," &
                                       " TNMTNO = :TNMTNO, PGMID = :PGMID"
                Dim intCount As Integer = fncExec(String.Format(strSet, "SITZT") & fncKeyWhere(),
                                                  fncConcat(objSet, fncKeyParams(mudtKey.intSEQ)))
                If intCount = 0 Then
                    mtrnOracle.Rollback()
                    mtrnOracle = Nothing
                    Return False
                End If
                fncExec(String.Format(strSet, "SITZM") & fncKeyWhere(), fncConcat(objSet, fncKeyParams(mudtKey.intSEQ)))
                If blnCommit Then
                    mtrnOracle.Commit()
                    mtrnOracle = Nothing
                End If
                Return True
            Catch ex As Exception
                subRollback("FncSITZ_Delete_Syori", ex)
                Return False
            End Try
        End Function
#End Region

#Region "読込"
        ''' <summary>
        ''' mudtKey の伝票（削除されていないもの）の数を返す。処理日付・伝票日付が 0 のときはその条件を
        ''' 付けない。エラーは -1。
        ''' </summary>
        Public Function FncSITZ_Check_SEQ() As Integer
            Dim strSQL As String = "SELECT COUNT(*) AS CNT FROM SITZT" & fncFindWhere()
            Try
                Dim dtb As DataTable = fncRead(strSQL, fncFindParams())
                Return fncInt(dtb.Rows(0)("CNT"))
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' mudtKey に該当する伝票（処理日付・伝票日付が 0 なら問わない）のうち最新の SEQ のものを探し、
        ''' その処理日付・伝票日付・SEQ・帳合先を mudtKey に入れる。見つからなければ False。
        ''' </summary>
        Public Function FncSITZ_SEQ_Get() As Boolean
            Dim strSQL As String = "SELECT S_DATE, DDATE, SEQ, CYOUAI FROM SITZT" & fncFindWhere() & " ORDER BY SEQ DESC"
            Try
                Dim dtb As DataTable = fncRead(strSQL, fncFindParams())
                If dtb.Rows.Count = 0 Then Return False
                With dtb.Rows(0)
                    mudtKey.intS_DATE = fncInt(.Item("S_DATE"))
                    mudtKey.intDDATE = fncInt(.Item("DDATE"))
                    mudtKey.intSEQ = fncInt(.Item("SEQ"))
                    mudtKey.intCYOUAI = fncInt(.Item("CYOUAI"))
                End With
                Return True
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' mudtKey（SEQ を含む）の伝票を読み、mudtT と mudtM（1 から、バラ行を除く）、mintM_Raed_Max に
        ''' 入れる。該当の伝票が無ければ False。
        ''' </summary>
        Public Function FncSITZ_DATA_Get() As Boolean
            Dim strSQL As String = "SELECT * FROM SITZT" & fncKeyWhere()
            Try
                Dim dtb As DataTable = fncRead(strSQL, fncKeyParams(mudtKey.intSEQ))
                If dtb.Rows.Count = 0 Then Return False

                Dim r As DataRow = dtb.Rows(0)
                mudtKey.intKAISYA = mintKaisya
                mudtKey.intCYOUAI = fncInt(r("CYOUAI"))
                mudtT = New Data_T
                With mudtT
                    .intGYO = fncInt(r("GYO"))
                    .lngTANTO = fncLng(r("TANTO"))
                    .decTKOSU = fncDec(r("TKOSU"))
                    .decTDKEI = fncDec(r("TDKEI"))
                    .decTDKEIS = fncDec(r("TDKEIS"))
                    .decTDKEIN = fncDec(r("TDKEIN"))
                    .decTUKEI = fncDec(r("TUKEI"))
                    .decTUKEIS = fncDec(r("TUKEIS"))
                    .decTUKEIN = fncDec(r("TUKEIN"))
                    .decTKKEI = fncDec(r("TKKEI"))
                    .decTKKEIS = fncDec(r("TKKEIS"))
                    .decTKKEIN = fncDec(r("TKKEIN"))
                    .decTPKEIN = fncDec(r("TPKEIN"))
                    .decSZEI_TAISYO_D = fncDec(r("SZEI_TAISYO_D"))
                    .decSZEI_TAISYO_U = fncDec(r("SZEI_TAISYO_U"))
                    .decSZEI_TAISYO_K = fncDec(r("SZEI_TAISYO_K"))
                    .decUZEI_TAISYO_D = fncDec(r("UZEI_TAISYO_D"))
                    .decUZEI_TAISYO_U = fncDec(r("UZEI_TAISYO_U"))
                    .decHZEI_TAISYO_D = fncDec(r("HZEI_TAISYO_D"))
                    .decHZEI_TAISYO_U = fncDec(r("HZEI_TAISYO_U"))
                    .decNEBIKI = fncDec(r("NEBIKI"))
                    .decSORYO = fncDec(r("SORYO"))
                    .decTAXKIN = fncDec(r("TAXKIN"))
                    .decTAXKKIN = fncDec(r("TAXKKIN"))
                    .intITAK = fncInt(r("ITAK"))
                    .decSKEI = fncDec(r("SKEI"))
                    .lngTEGATA = fncLng(r("TEGATA"))
                    .intTEDATE = fncInt(r("TEDATE"))
                    .decTESURYO = fncDec(r("TESURYO"))
                    .lngZAN = fncLng(r("ZAN"))
                    .strMEMO = fncText(r("MEMO"))
                    .intDENPR = fncInt(r("DENPR"))
                    .intEXDATE = fncInt(r("EXDATE"))
                End With

                strSQL = "SELECT * FROM SITZM" & fncKeyWhere() & " AND BGYO = 0 ORDER BY GYO"
                dtb = fncRead(strSQL, fncKeyParams(mudtKey.intSEQ))
                mintM_Raed_Max = dtb.Rows.Count
                ' 明細が無くても mudtM(1) は参照されるので、要素は 1 まで用意する
                ReDim mudtM(Math.Max(mintM_Raed_Max, 1))
                For i As Integer = 1 To mintM_Raed_Max
                    mudtM(i) = fncRowToM(dtb.Rows(i - 1))
                    mudtM(i).intLine = i
                Next
                Return True
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' SQL を実行して結果を dtb に入れ（前の行と列は消す）、行数を返す。エラーは -1。
        ''' </summary>
        Public Function FncSQL_DataTable_EXEC(ByVal strSQL As String, ByVal dtb As DataTable) As Integer
            Try
                dtb.Clear()
                dtb.Columns.Clear()
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                Dim adp As New OracleDataAdapter(cmd)
                adp.Fill(dtb)
                Return dtb.Rows.Count
            Catch ex As Exception
                subLogErr(mobjcommDB, mstrPGMID, strSQL, ex)
                Return -1
            End Try
        End Function
#End Region

#Region "内部処理"
        ' ヘッダー SITZT のキー以外の列（INSERT と UPDATE で共通）
        Private ReadOnly mstrHeadCols() As String = {
            "CYOUAI", "TANTO", "GYO", "TKOSU", "TDKEI", "TDKEIS", "TDKEIN", "TUKEI", "TUKEIS", "TUKEIN",
            "TKKEI", "TKKEIS", "TKKEIN", "TPKEIN", "SZEI_TAISYO_D", "SZEI_TAISYO_U", "SZEI_TAISYO_K",
            "UZEI_TAISYO_D", "UZEI_TAISYO_U", "HZEI_TAISYO_D", "HZEI_TAISYO_U", "NEBIKI", "SORYO",
            "TAXKIN", "TAXKKIN", "ITAK", "SKEI", "TEGATA", "TEDATE", "TESURYO", "ZAN", "MEMO", "DENPR",
            "EXDATE", "TNMTNO", "PGMID", "KOSDATE", "KOSTIME"}

        ' 変更（FncSITZ_Update_Syori）では書き換えない列
        Private ReadOnly mstrKeepCols() As String = {"EXDATE", "SKEI", "TEGATA", "TEDATE", "TESURYO", "ZAN"}

        ' 明細 SITZM のキー（SEQ まで）以外の列
        Private ReadOnly mstrLineCols() As String = {
            "GYO", "BGYO", "CYOUAI", "TANTO", "MKUBN", "MAKER", "BUMON", "JAN", "TOKUBAI", "HAHOU", "ITAK",
            "TAXKUBN", "TAXNO", "TAXRATE", "TAXNO_D", "TAXRATE_D", "KOSU", "DKIN", "DKINS", "DKINN",
            "UKIN", "UKINS", "UKINN", "DKEI", "DKEIS", "DKEIN", "UKEI", "UKEIS", "UKEIN", "KKEI", "KKEIS",
            "KKEIN", "PKEIN", "ZKOSIN", "NFLAG", "NDATE", "HSDATE", "HDENP", "HGYO", "SYCATA_NM",
            "TNMTNO", "PGMID", "KOSDATE", "KOSTIME"}

        Private ReadOnly mstrKeyCols() As String = {"KAISYA", "S_DATE", "TENPO", "KUBN", "SIIRE", "DDATE", "DENP", "SEQ"}

        ''' <summary>ヘッダー行と明細を SEQ intSEQ で書く（トランザクションは呼出側）。</summary>
        Private Sub subInsert(ByVal intSEQ As Integer)
            mudtKey.intSEQ = intSEQ
            mudtT.intGYO = fncLineCount()
            fncExec(fncInsertSQL("SITZT", mstrKeyCols, mstrHeadCols), fncConcat(fncKeyParams(intSEQ), fncHeadValues()))
            subInsertLines(intSEQ)
        End Sub

        ''' <summary>
        ''' 明細 mudtM(1～mintM_udt_Max) のうち登録する行（削除チェックなし、JAN か部門のある行）を
        ''' 1 から順の行番号で、続けてセットのバラ明細 mudtMB を親の行番号・バラ行番号で書く。
        ''' </summary>
        Private Sub subInsertLines(ByVal intSEQ As Integer)
            Dim dicGYO As New Dictionary(Of Integer, Integer)      '画面の行番号 → 行番号
            Dim intGYO As Integer = 0
            Dim strSQL As String = fncInsertSQL("SITZM", mstrKeyCols, mstrLineCols)

            For i As Integer = 1 To Math.Min(mintM_udt_Max, mudtM.Length - 1)
                If fncIsLine(mudtM(i)) Then
                    intGYO += 1
                    dicGYO(mudtM(i).intLine) = intGYO
                    fncExec(strSQL, fncConcat(fncKeyParams(intSEQ), fncLineValues(mudtM(i), intGYO, 0, mudtM(i).lngTANTO)))
                End If
            Next

            If mudtMB Is Nothing Then Exit Sub
            For i As Integer = 1 To Math.Min(mintMB_udt_Max, mudtMB.Length - 1)
                With mudtMB(i)
                    ' 親の行が登録されない（削除チェック等）バラ行は書かない
                    If .intchkDelete = 0 AndAlso dicGYO.ContainsKey(.intLine) Then
                        Dim lngTanto As Long = .lngTANTO
                        If lngTanto = 0 Then lngTanto = mlngTANTO
                        fncExec(strSQL, fncConcat(fncKeyParams(intSEQ), fncLineValues(mudtMB(i), dicGYO(.intLine), .intBGYO, lngTanto)))
                    End If
                End With
            Next
        End Sub

        ''' <summary>登録する明細行か（削除チェックなしで、JAN か部門がある）</summary>
        Private Function fncIsLine(ByVal udtM As Data_M) As Boolean
            Return udtM.intchkDelete = 0 AndAlso (udtM.lngJAN <> 0 OrElse udtM.intBUMON <> 0)
        End Function

        Private Function fncLineCount() As Integer
            Dim intCount As Integer = 0
            For i As Integer = 1 To Math.Min(mintM_udt_Max, mudtM.Length - 1)
                If fncIsLine(mudtM(i)) Then intCount += 1
            Next
            Return intCount
        End Function

        ''' <summary>SITZT はこの会社の最大の SEQ + 1 を新しい SEQ にする。</summary>
        Private Function fncNextSEQ() As Integer
            Dim dtb As DataTable = fncRead("SELECT MAX(SEQ) AS SEQ FROM SITZT WHERE KAISYA = :KAISYA", "KAISYA", mintKaisya)
            Return fncInt(dtb.Rows(0)("SEQ")) + 1
        End Function

        Private Function fncHeadValues() As Object()
            With mudtT
                Return fncPairs(mstrHeadCols, New Object() {
                    mudtKey.intCYOUAI, .lngTANTO, .intGYO, .decTKOSU, .decTDKEI, .decTDKEIS, .decTDKEIN,
                    .decTUKEI, .decTUKEIS, .decTUKEIN, .decTKKEI, .decTKKEIS, .decTKKEIN, .decTPKEIN,
                    .decSZEI_TAISYO_D, .decSZEI_TAISYO_U, .decSZEI_TAISYO_K, .decUZEI_TAISYO_D,
                    .decUZEI_TAISYO_U, .decHZEI_TAISYO_D, .decHZEI_TAISYO_U, .decNEBIKI, .decSORYO,
                    .decTAXKIN, .decTAXKKIN, .intITAK, .decSKEI, .lngTEGATA, .intTEDATE, .decTESURYO,
                    .lngZAN, fncStr(.strMEMO), .intDENPR, .intEXDATE,
                    mintTNMTNO, fncStr(mstrPGMID), mintNowDate, mintNowTime})
            End With
        End Function

        Private Function fncLineValues(ByVal udtM As Data_M, ByVal intGYO As Integer, ByVal intBGYO As Integer,
                                       ByVal lngTanto As Long) As Object()
            With udtM
                Return fncPairs(mstrLineCols, New Object() {
                    intGYO, intBGYO, mudtKey.intCYOUAI, lngTanto, .intMKUBN, .intMAKER, .intBUMON, .lngJAN,
                    .intTOKUBAI, .intHAHOU, .intITAK, .intTAXKUBN, .intTAXNO, .decTAXRATE, .intTAXNO_D,
                    .decTAXRATE_D, .decKOSU, .decDKIN, .decDKINS, .decDKINN, .decUKIN, .decUKINS, .decUKINN,
                    .decDKEI, .decDKEIS, .decDKEIN, .decUKEI, .decUKEIS, .decUKEIN, .decKKEI, .decKKEIS,
                    .decKKEIN, .decPKEIN, .intZKOSIN, .intNFLAG, .intNDATE, .intHSDate, .intHDenp, .intHGyo,
                    fncStr(.strSYCATA_NM), mintTNMTNO, fncStr(mstrPGMID), mintNowDate, mintNowTime})
            End With
        End Function

        Private Function fncRowToM(ByVal r As DataRow) As Data_M
            Dim udtM As New Data_M
            With udtM
                .intGYO = fncInt(r("GYO"))
                .intBGYO = fncInt(r("BGYO"))
                .intMKUBN = fncInt(r("MKUBN"))
                .lngTANTO = fncLng(r("TANTO"))
                .intMAKER = fncInt(r("MAKER"))
                .intBUMON = fncInt(r("BUMON"))
                .lngJAN = fncLng(r("JAN"))
                .intTOKUBAI = fncInt(r("TOKUBAI"))
                .intHAHOU = fncInt(r("HAHOU"))
                .intITAK = fncInt(r("ITAK"))
                .intTAXKUBN = fncInt(r("TAXKUBN"))
                .intTAXNO = fncInt(r("TAXNO"))
                .decTAXRATE = fncDec(r("TAXRATE"))
                .intTAXNO_D = fncInt(r("TAXNO_D"))
                .decTAXRATE_D = fncDec(r("TAXRATE_D"))
                .decKOSU = fncDec(r("KOSU"))
                .decDKIN = fncDec(r("DKIN"))
                .decDKINS = fncDec(r("DKINS"))
                .decDKINN = fncDec(r("DKINN"))
                .decUKIN = fncDec(r("UKIN"))
                .decUKINS = fncDec(r("UKINS"))
                .decUKINN = fncDec(r("UKINN"))
                .decDKEI = fncDec(r("DKEI"))
                .decDKEIS = fncDec(r("DKEIS"))
                .decDKEIN = fncDec(r("DKEIN"))
                .decUKEI = fncDec(r("UKEI"))
                .decUKEIS = fncDec(r("UKEIS"))
                .decUKEIN = fncDec(r("UKEIN"))
                .decKKEI = fncDec(r("KKEI"))
                .decKKEIS = fncDec(r("KKEIS"))
                .decKKEIN = fncDec(r("KKEIN"))
                .decPKEIN = fncDec(r("PKEIN"))
                .intZKOSIN = fncInt(r("ZKOSIN"))
                .intNFLAG = fncInt(r("NFLAG"))
                .intNDATE = fncInt(r("NDATE"))
                .intHSDate = fncInt(r("HSDATE"))
                .intHDenp = fncInt(r("HDENP"))
                .intHGyo = fncInt(r("HGYO"))
                .strSYCATA_NM = fncText(r("SYCATA_NM")).Trim()
            End With
            Return udtM
        End Function

        ' 伝票 1 件を指すキー条件（SEQ まで、削除されていないもの）
        Private Function fncKeyWhere() As String
            Return " WHERE KAISYA = :KAISYA AND S_DATE = :S_DATE AND TENPO = :TENPO AND KUBN = :KUBN" &
                   " AND SIIRE = :SIIRE AND DDATE = :DDATE AND DENP = :DENP AND SEQ = :SEQ AND DELDATE = 0"
        End Function

        Private Function fncKeyParams(ByVal intSEQ As Integer) As Object()
            With mudtKey
                Return New Object() {"KAISYA", mintKaisya, "S_DATE", .intS_DATE, "TENPO", .intTENPO, "KUBN", .intKUBN,
                                     "SIIRE", .intSIIRE, "DDATE", .intDDATE, "DENP", .intDENP, "SEQ", intSEQ}
            End With
        End Function

        ' 伝票番号で探す条件（処理日付・伝票日付は 0 なら問わない）
        Private Function fncFindWhere() As String
            Dim strWhere As String = " WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND KUBN = :KUBN AND SIIRE = :SIIRE" &
                                     " AND DENP = :DENP AND DELDATE = 0"
            If mudtKey.intS_DATE <> 0 Then strWhere &= " AND S_DATE = :S_DATE"
            If mudtKey.intDDATE <> 0 Then strWhere &= " AND DDATE = :DDATE"
            Return strWhere
        End Function

        Private Function fncFindParams() As Object()
            Dim lst As New List(Of Object) From {"KAISYA", mintKaisya, "TENPO", mudtKey.intTENPO, "KUBN", mudtKey.intKUBN,
                                                 "SIIRE", mudtKey.intSIIRE, "DENP", mudtKey.intDENP}
            If mudtKey.intS_DATE <> 0 Then lst.AddRange(New Object() {"S_DATE", mudtKey.intS_DATE})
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

        ' INSERT 文（列名 → :列名）
        Private Function fncInsertSQL(ByVal strTable As String, ByVal strCols1() As String, ByVal strCols2() As String) As String
            Dim lst As New List(Of String)(strCols1)
            lst.AddRange(strCols2)
            Return "INSERT INTO " & strTable & " (" & String.Join(", ", lst) & ") VALUES (:" & String.Join(", :", lst) & ")"
        End Function

        ' UPDATE の SET 句（列名 = :列名, ...）
        Private Function fncSetList(ByVal strCols() As String) As String
            Return String.Join(", ", strCols.Select(Function(s) s & " = :" & s))
        End Function

        ' 列名と値を 名前, 値, 名前, 値 ... の並びにする
        Private Function fncPairs(ByVal strCols() As String, ByVal objValues() As Object) As Object()
            Dim lst As New List(Of Object)
            For i As Integer = 0 To strCols.Length - 1
                lst.Add(strCols(i))
                lst.Add(objValues(i))
            Next
            Return lst.ToArray()
        End Function

        Private Function fncConcat(ByVal obj1() As Object, ByVal obj2() As Object) As Object()
            Return obj1.Concat(obj2).ToArray()
        End Function

        ' SQL を実行する（バインド値は 名前, 値, 名前, 値 ... の順）。処理中のトランザクションがあればその中で。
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
            ' 処理中（確定前）のトランザクションがあればその中で実行する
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
