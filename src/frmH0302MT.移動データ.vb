' Moves transfer-slip detail lines between the form's row array gudtMeisai and the shared transfer
' object gobjIDOTZ, and reads a saved slip back for printing. SetMeisaiFromIdo copies loaded IDOTZ
' lines into gudtMeisai and recomputes display prices and rounded totals. Make移動Data goes the
' other way: it fills the slip key for new entries, copies each grid line, checks products at the
' receiving store, and calls fncAdd移動バラ to expand set items into component rows stored in mudtMB.
' Get_移動Print queries IDOTZ by the key held in gobjIDOTZ and adds names and tax rates per row.
' gobjSYOHN is shared scratch, and each product lookup overwrites its element 0.
#Region " ｲﾝﾎﾟｰﾄ "
Imports GrapeCity.Win.MultiRow
Imports GrapeCity.ActiveReports
Imports GrapeCity.Win.Editors

#End Region

Partial Public Class frmH0302MT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every field is a plain String, so any numeric or date value kept here has to be converted by
    ''' whatever code reads it.
    ''' </summary>
    Public Structure XmlData
        Dim Xml名称 As String
        Dim XmlTitle As String
        Dim XmlMyPrinter As String
        Dim Xml区分 As String
        Dim Xml委託仕入 As String
        Dim Xml特売仕入 As String
        Dim Xml伝票印刷 As String
        Dim Xml店舗 As String
        Dim Xml仕入先 As String
        Dim Xml担当者 As String
        Dim Xml備考 As String
        Dim Xml帳合先 As String

        Dim Xml処理日付 As String
        Dim Xml伝票日付 As String
        Dim Xml伝票番号 As String
        Dim XmlTENPO As String '↓ｸﾞﾘｯﾄﾞの明細
        Dim XmlBUMON As String
        Dim XmlSIIRE As String
        Dim XmlSYOHN As String
        Dim XmlTANTO As String
    End Structure

    ''' <summary>
    ''' IDOTz　→　gudtMeisai()にSET
    ''' </summary>
    ''' <param name="intReadMax">読込行数</param>
    Private Sub SetMeisaiFromIdo(ByVal intReadMax As Integer)

        Dim I As Integer

        ' Both arrays are used 1-based with element 0 left alone, so intReadMax must not exceed
        ' the upper bound of gudtMeisai or of gobjIDOTZ.mudtM.
        For I = 1 To intReadMax

            With gudtMeisai(I)
                '----- クリア -----
                .intMKUBN = 0
                .intGYO = gobjIDOTZ.mudtM(I).intGYO
                .intBGYO = 0

                .lngTANTO = gobjIDOTZ.mudtM(I).lngTANTO
                .intMAKER = gobjIDOTZ.mudtM(I).intMAKER
                .intBUMON = gobjIDOTZ.mudtM(I).intBUMON
                .lngJAN = gobjIDOTZ.mudtM(I).lngJAN
                ' The order method comes from the global gint発注方法, not from the stored line.
                .intHAHOU = gint発注方法
                .intITAK = gobjIDOTZ.mudtM(I).intITAK
                .intTAXKUBN = gobjIDOTZ.mudtM(I).intTAXKUBN

                .intZKOSIN = 0
                .intchkDelete = 0
                .decDKIN = gobjIDOTZ.mudtM(I).decDKIN
                .decDKINS = gobjIDOTZ.mudtM(I).decDKINS
                .decUKIN = gobjIDOTZ.mudtM(I).decUKIN
                .decUKINS = gobjIDOTZ.mudtM(I).decUKINS
                .decKOSU = gobjIDOTZ.mudtM(I).decKOSU

                '---明細金額の表示値を計算
                If .intTAXKUBN = 1 Then
                    .decDKINN = gobjIDOTZ.mudtM(I).decDKINS    '仕入
                    .decUKINN = gobjIDOTZ.mudtM(I).decUKINS    '売上
                Else
                    .decDKINN = gobjIDOTZ.mudtM(I).decDKIN    '仕入
                    .decUKINN = gobjIDOTZ.mudtM(I).decUKIN    '売上
                End If

                ' Display totals are unit price times quantity rounded to 0 decimals with the cost
                ' or sale rounding mode, e.g. 120.5 × 3 = 361.5, rounded by gintRound原価.
                .decDKEIN = fncRound(.decDKINN * .decKOSU, 0, gintRound原価)     '合計金額仕入
                .decUKEIN = fncRound(.decUKINN * .decKOSU, 0, gintRound売価)     '合計金額売上

                ' All four variant totals are recomputed from the loaded unit prices, so
                ' Make移動Data can write either variant back without recalculating.
                .decDKEI = fncRound(.decDKIN * .decKOSU, 0, gintRound原価)      '仕入
                .decDKEIS = fncRound(.decDKINS * .decKOSU, 0, gintRound原価)    '仕入(非)
                .decUKEI = fncRound(.decUKIN * .decKOSU, 0, gintRound売価)      '売上
                .decUKEIS = fncRound(.decUKINS * .decKOSU, 0, gintRound売価)    '売上(非)

                .intTAXNO = gobjIDOTZ.mudtM(I).intTAXNO
                .decTAXRATE = gobjIDOTZ.mudtM(I).decTAXRATE
                .intTAXNO_D = gobjIDOTZ.mudtM(I).intTAXNO_D
                .decTAXRATE_D = gobjIDOTZ.mudtM(I).decTAXRATE_D
            End With
        Next I

    End Sub

    ''' <summary>
    ''' gudtMeisai()　→　IDOTZにSET
    ''' </summary>
    ''' <param name="intInTenpo">入荷店舗コード</param>
    ''' <param name="enmMode">処理モード</param>
    ''' <param name="intHacyuDenp">発注伝票番号</param>
    ''' <returns>エラーメッセージ（正常時は空文字）</returns>
    ''' <remarks>セットキーをIDOTZのキーにコピーする</remarks>
    Private Function Make移動Data(ByVal intInTenpo As Integer, _
                                  ByVal enmMode As 処理Mode, _
                                  ByVal intHacyuDenp As Integer) As String
        Dim lstBara As New List(Of clsIDOT.ClsIDOT.Data_M)
        Dim intLine As Integer

        ' Only a new slip builds the key, from the text boxes, with KUBN 1 and the receiving store
        ' in intATEN; ReDim without Preserve clears any old lines. The array gets one more slot
        ' than gudtMeisai, so index gudtMeisai.Length is valid.
        If enmMode = 処理Mode.新規 Then
            ReDim gobjIDOTZ.mudtM(gudtMeisai.Length)
            With gobjIDOTZ
                .mudtKey.intKAISYA = gintIni会社
                .mudtKey.intS_DATE = fncCheck_CInt(txtSDate.Text)     '処理日付
                .mudtKey.intTENPO = fncCheck_CInt(txtTenpo.Text)
                .mudtKey.intKUBN = 1                                    '移動"１"
                .mudtKey.intATEN = intInTenpo
                .mudtKey.intDDATE = fncCheck_CInt(txtDDate.Text)
                .mudtKey.intDENP = fncCheck_CInt(txtDenp.Text)
            End With
        Else
            ' ReDim Preserve keeps the loaded key and any line fields this loop does not
            ' overwrite, such as intFRKUBN and intNDATE on lines whose intGYO is not 0.
            ReDim Preserve gobjIDOTZ.mudtM(gudtMeisai.Length)
        End If

        ' Grid row intLine - 1 maps to gudtMeisai(intLine), and the last grid row is not written.
        For intLine = 1 To mrsMeisai.RowCount - 1
            With gudtMeisai(intLine)
                gobjIDOTZ.mudtM(intLine).intchkDelete = .intchkDelete
                gobjIDOTZ.mudtM(intLine).intLine = intLine
                gobjIDOTZ.mudtM(intLine).intMKUBN = .intMKUBN
                gobjIDOTZ.mudtM(intLine).intBGYO = 0
                ' Person in charge and supplier come from the header text boxes for every line;
                ' intSIIRE may be replaced from the product master below.
                gobjIDOTZ.mudtM(intLine).lngTANTO = fncCheck_CLng(txtTanto.Text)
                gobjIDOTZ.mudtM(intLine).intSIIRE = fncCheck_CInt(txtSiire.Text)
                gobjIDOTZ.mudtM(intLine).intMAKER = .intMAKER
                gobjIDOTZ.mudtM(intLine).intBUMON = .intBUMON
                gobjIDOTZ.mudtM(intLine).intABUMON = .intBUMON
                gobjIDOTZ.mudtM(intLine).lngJAN = .lngJAN
                gobjIDOTZ.mudtM(intLine).intITAK = .intITAK
                gobjIDOTZ.mudtM(intLine).intTAXKUBN = .intTAXKUBN
                gobjIDOTZ.mudtM(intLine).decKOSU = .decKOSU

                gobjIDOTZ.mudtM(intLine).decDKIN = .decDKIN        '原価
                gobjIDOTZ.mudtM(intLine).decDKINS = .decDKINS      '原価
                gobjIDOTZ.mudtM(intLine).decUKIN = .decUKIN        '売価
                gobjIDOTZ.mudtM(intLine).decUKINS = .decUKINS      '売価
                gobjIDOTZ.mudtM(intLine).decTEIKA = .decTEIKA      '定価

                gobjIDOTZ.mudtM(intLine).decDKEI = .decDKEI        '合計金額原価
                gobjIDOTZ.mudtM(intLine).decDKEIS = .decDKEIS      '合計金額原価(非)
                gobjIDOTZ.mudtM(intLine).decUKEI = .decUKEI        '合計金額売価
                gobjIDOTZ.mudtM(intLine).decUKEIS = .decUKEIS      '合計金額売価
                gobjIDOTZ.mudtM(intLine).intCLASS = .intCLASS

                ' Lines with intGYO 0 get their category flags cleared, and a zero quantity marks
                ' them with intchkDelete 1.
                If .intGYO = 0 Then
                    gobjIDOTZ.mudtM(intLine).intFRKUBN = 0  '区分
                    gobjIDOTZ.mudtM(intLine).intSKUBN = 0   '小計区分
                    gobjIDOTZ.mudtM(intLine).intZKOSIN = 0
                    gobjIDOTZ.mudtM(intLine).intNDATE = 0
                    If .decKOSU = 0 Then
                        gobjIDOTZ.mudtM(intLine).intchkDelete = 1
                    End If
                End If
                gobjIDOTZ.mudtM(intLine).intDENPR = 0
                gobjIDOTZ.mudtM(intLine).strHINBAN = " "
                gobjIDOTZ.mudtM(intLine).strNAME = mrsMeisai(intLine - 1, "JAN_NM").DisplayText
                gobjIDOTZ.mudtM(intLine).strCOLONAME = " "
                gobjIDOTZ.mudtM(intLine).strSIZENAME = " "

                gobjIDOTZ.mudtM(intLine).intJAN_Out_Flag = 0
                gobjIDOTZ.mudtM(intLine).intJAN_In_Flag = 0
                ' A JAN of 0 skips the check. Otherwise the product is looked up at the receiving
                ' store: if it is found and undeleted, its supplier replaces the header one. If
                ' not, intJAN_In_Flag 2 goes only on the first undeleted row with that JAN,
                ' because fncCheckSameJAN scans the rows above.
                If .lngJAN > 0 Then
                    ' ReDim drops the previous lookup so the master read starts from an empty
                    ' element 0.
                    ReDim gobjSYOHN.mudtSYOHN(0)
                    gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                    gobjSYOHN.mudtSYOHN(0).mintTENPO = gobjIDOTZ.mudtKey.intATEN
                    gobjSYOHN.mudtSYOHN(0).mlngCD = gobjIDOTZ.mudtM(intLine).lngJAN
                    If (gobjSYOHN.fnc商品_get AndAlso gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0) Then
                        gobjIDOTZ.mudtM(intLine).intSIIRE = gobjSYOHN.mudtSYOHN(0).mintSIIRE
                    ElseIf fncCheckSameJAN(.lngJAN, intLine - 1) = False Then
                        gobjIDOTZ.mudtM(intLine).intJAN_In_Flag = 2
                    End If
                End If
                ' Only set items (intMKUBN 1) with a nonzero quantity are expanded. A negative
                ' result returns the message straight away, leaving gobjIDOTZ partly filled. A set
                ' with no components returns 0 and passes.
                If .intMKUBN = 1 And .decKOSU <> 0 Then
                    If Me.fncAdd移動バラ(gobjIDOTZ.mudtM(intLine), lstBara) < 0 Then
                        Return "商品ｺｰﾄﾞ: " & gobjIDOTZ.mudtM(intLine).lngJAN & " のバラ商品が在りません"
                    End If
                End If
                ' The header supplier code and the order slip number go into the BUDUMI fields;
                ' Get_移動Print reads BUDUMI_PKIN back as SIIRE.
                gobjIDOTZ.mudtM(intLine).decBUDUMI_PKIN = fncCheck_CInt(txtSiire.Text)
                gobjIDOTZ.mudtM(intLine).decBUDUMI_KIN = intHacyuDenp

            End With
        Next
        gobjIDOTZ.mudtM(1).strMEMO = RTrim(txtBiko.Text)

        '----- バラ品の追加 -----
        ReDim gobjIDOTZ.mudtMB(lstBara.Count)
        lstBara.CopyTo(gobjIDOTZ.mudtMB, 1)

        With gobjIDOTZ
            .mintTNMTNO = gintIni端末                       '端末№
            .mlngTANTO = txtTanto.Text                     '入力者
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID
            ' The line maximum equals the number of lines written above, while mintM_Raed_Max
            ' carries the count originally loaded.
            .mintM_udt_Max = mrsMeisai.RowCount - 1     '最大行
            .mintMB_udt_Max = .mudtMB.Length - 1        'バラ品最大行
            .mintM_Raed_Max = gintReadMax
        End With

        ' An empty string means success; callers tell errors apart by a non-empty message.
        Return ""

    End Function
    ''' <summary>
    ''' バラ品の追加
    ''' </summary>
    ''' <param name="udtM">梱包ベース行</param>
    ''' <param name="lstBara">追加するバラ品</param>
    ''' <returns>エラー時-1 バラ品の総数</returns>
    Private Function fncAdd移動バラ(ByVal udtM As clsIDOT.ClsIDOT.Data_M, _
                                        ByRef lstBara As List(Of clsIDOT.ClsIDOT.Data_M) _
                                        ) As Integer
        Dim udtD = New clsIDOT.ClsIDOT.Data_M
        Dim intCount As Integer

        Dim i As Integer
        Dim flgGet As Boolean
        Dim intJAN_Out_Flag As Integer '2015/02/05 SETMF 
        Dim intJAN_In_Flag As Integer '2015/02/05 SETMF

        ' Components are read from the set master by company, issuing store and set JAN; when
        ' gintSyohnTenpoLock is 1, store 0 is used instead.
        With gobjSETMF
            .mintKaisya = gintIni会社
            .mintTenpo = fncCheck_CInt(txtTenpo.Text)
            .mlngCd = udtM.lngJAN
            If gintSyohnTenpoLock = 1 Then
                .mintTenpo = 0
            End If
        End With
        ' A zero or negative count is returned unchanged, and the caller treats only negatives as
        ' errors.
        intCount = gobjSETMF.fncGetAll()
        If intCount <= 0 Then
            Return intCount
        End If

        For i = 1 To intCount
            ' Both flags are reset for each component, and the out flag stays 0 in this method.
            intJAN_Out_Flag = 0
            intJAN_In_Flag = 0
            ' Unless intERR is 99999999, each component is checked at the receiving store. If it
            ' is missing or deleted there, flag 2 is set only when its JAN is not already in
            ' lstBara, which also holds components from earlier set lines.
            If udtM.intERR <> 99999999 Then
                gobjSYOHN.sub商品_Clear_All()
                With gobjSYOHN.mudtSYOHN(0)
                    .mintKAISYA = gintIni会社
                    .mintTENPO = gobjIDOTZ.mudtKey.intATEN                  '入荷店舗
                    .mlngCD = gobjSETMF.mudtSETMF(i).mlngJAN
                End With
                If gobjSYOHN.fnc商品_get AndAlso gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then
                Else
                    If fncCheckSameJAN_Bara(gobjSYOHN.mudtSYOHN(0).mlngCD, lstBara) = False Then
                        intJAN_In_Flag = 2
                    End If
                End If
            End If
            ' A second lookup at the issuing store supplies the component's attributes; if it
            ' fails, the method returns -1, and components already added stay in lstBara.
            gobjSYOHN.sub商品_Clear_All()
            With gobjSYOHN.mudtSYOHN(0)
                .mintKAISYA = gintIni会社
                .mintTENPO = fncCheck_CInt(txtTenpo.Text)
                .mlngCD = gobjSETMF.mudtSETMF(i).mlngJAN
            End With
            flgGet = gobjSYOHN.fnc商品_get
            '有              商品の設定値をバラ品に設定する
            If flgGet Then
                With udtD
                    .intLine = udtM.intLine
                    ' The component's line kind comes from the product's set category, and intBGYO
                    ' takes the set master's line number. Get_移動Print filters on BGYO = 0, so
                    ' component rows stay off the print.
                    .intMKUBN = gobjSYOHN.mudtSYOHN(0).mintSETKUB
                    .intBGYO = gobjSETMF.mudtSETMF(i).mintGYO
                    .lngTANTO = udtM.lngTANTO
                    .intSIIRE = gobjSYOHN.mudtSYOHN(0).mintSIIRE
                    .intMAKER = gobjSYOHN.mudtSYOHN(0).mintMAKER
                    .intBUMON = gobjSYOHN.mudtSYOHN(0).mintBUMON
                    .intABUMON = gobjSYOHN.mudtSYOHN(0).mintBUMON
                    .lngJAN = gobjSETMF.mudtSETMF(i).mlngJAN
                    .intITAK = gobjSYOHN.mudtSYOHN(0).mintITAK
                    .intTAXKUBN = gobjSYOHN.mudtSYOHN(0).mintSIRTAX
                    ' Component quantity is the per-set quantity times the set line quantity, e.g.
                    ' 6 per set × 2 sets = 12; a negative set quantity gives a negative component
                    ' quantity.
                    .decKOSU = gobjSETMF.mudtSETMF(i).mdecKOSU * udtM.decKOSU

                    ' Unit prices come from the set master, not the product master, and the totals
                    ' below use the same rounding modes as base lines.
                    .decDKIN = gobjSETMF.mudtSETMF(i).mdecDKIN
                    .decDKINS = gobjSETMF.mudtSETMF(i).mdecDKINS
                    .decUKIN = gobjSETMF.mudtSETMF(i).mdecUKIN
                    .decUKINS = gobjSETMF.mudtSETMF(i).mdecUKINS

                    .decDKEI = fncRound(.decKOSU * .decDKIN, 0, gintRound原価)
                    .decDKEIS = fncRound(.decKOSU * .decDKINS, 0, gintRound原価)
                    .decUKEI = fncRound(.decKOSU * .decUKIN, 0, gintRound売価)
                    .decUKEIS = fncRound(.decKOSU * .decUKINS, 0, gintRound売価)

                    .intFRKUBN = 0 '区分
                    .intSKUBN = 0
                    .strMEMO = " "
                    .intZKOSIN = 0 '更新済フラグ⇒０
                    .intchkDelete = 0  '変更無しフラグ⇒０
                    .strHINBAN = " "    'データが入っていないのでセットするように

                    .strNAME = gobjSYOHN.mudtSYOHN(0).mstrNM
                    .strCOLONAME = " "
                    .strSIZENAME = " "

                    .intJAN_Out_Flag = intJAN_Out_Flag
                    .intJAN_In_Flag = intJAN_In_Flag
                    .intCLASS = gobjSYOHN.mudtSYOHN(0).mintCLASS

                    lstBara.Add(udtD)
                End With
            Else
                Return -1
            End If
        Next

        Return intCount

    End Function

    ''' <summary>
    ''' 同一JANコードが存在するかどうか
    ''' </summary>
    ''' <param name="lngJAN">商品JANコード</param>
    ''' <param name="intIn_MRow">検索するまでのﾃﾞｰﾀ数</param>
    ''' <returns>JANコードが同じデータがあるかどうか</returns>
    Private Function fncCheckSameJAN(ByVal lngJAN As Long, _
                                     ByVal intIn_MRow As Integer _
                                     ) As Boolean

        Dim intLine As Integer
        Dim i As Integer

        ' Checks gudtMeisai(1) through gudtMeisai(intIn_MRow) and ignores rows whose intchkDelete
        ' is nonzero; 0 returns False. Zero-quantity new rows still count, because their delete
        ' mark is set only on gobjIDOTZ.
        For i = 0 To intIn_MRow - 1
            intLine = i + 1
            With gudtMeisai(intLine)
                '未削除行の同一JANコードがある場合
                If .intchkDelete = 0 AndAlso lngJAN = .lngJAN Then
                    Return True
                End If
            End With
        Next

        'ﾙｰﾌﾟ空振りのケース
        Return False


    End Function

    ''' <summary>
    ''' 同一JANコードが存在するかどうか
    ''' </summary>
    ''' <param name="lngJAN">商品JANコード</param>
    ''' <param name="lstBara">検索するバラ品</param>
    ''' <returns>JANコードが同じデータがあるかどうか</returns>
    Private Function fncCheckSameJAN_Bara(ByVal lngJAN As Long, _
                                          ByVal lstBara As List(Of clsIDOT.ClsIDOT.Data_M) _
                                          ) As Boolean
        ' A linear scan over every component collected so far in this call, with no delete check.
        For Each obj In lstBara
            If obj.lngJAN = lngJAN Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Fills dtbPrint with the base lines of the slip keyed in gobjIDOTZ and returns the row count.
    ''' Name columns are selected as blanks and filled per row afterwards, and KUBN is a constant 2.
    ''' </summary>
    Public Function Get_移動Print(ByRef dtbPrint As DataTable) As Integer

        Dim strSQL As String
        strSQL = ""
        strSQL = strSQL & " SELECT "
        strSQL = strSQL & "   2 AS KUBN    "
        strSQL = strSQL & "  ,NVL(A.TENPO   ,0 ) AS TENPO   "
        strSQL = strSQL & "  , ' ' As TENPO_NM "
        strSQL = strSQL & "  , ' ' As SIIRE_NM "
        strSQL = strSQL & "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
        strSQL = strSQL & "  ,NVL(A.DENP    ,0 ) AS DENP   "
        strSQL = strSQL & "  ,NVL(A.MEMO  ,' ' ) AS MEMO "
        strSQL = strSQL & "  ,NVL(A.GYO     ,0 ) AS GYO    "
        strSQL = strSQL & "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
        strSQL = strSQL & "  , ' ' As TANTO_NM "
        strSQL = strSQL & "  ,NVL(A.JAN     ,0 ) AS JAN    "
        strSQL = strSQL & "  ,NVL(A.BUMON   ,0 ) AS BUMON  "
        strSQL = strSQL & "  , ' ' AS JAN_NM "
        strSQL = strSQL & "  , ' ' AS BUMON_NM "
        strSQL = strSQL & "  ,NVL(A.BUDUMI_PKIN ,0 ) AS SIIRE  "
        strSQL = strSQL & "  ,NVL(A.KOSU    ,0 ) AS KOSU   "
        strSQL = strSQL & "  ,DECODE(A.TAXKUBN, 1, A.DKINS, DKIN) AS DKINN "
        strSQL = strSQL & "  ,DECODE(A.TAXKUBN, 1, A.UKINS, UKIN) AS UKINN "
        strSQL = strSQL & "  ,DECODE(A.TAXKUBN, 1, A.DKEIS, DKEI) AS DKEIN "
        strSQL = strSQL & "  ,DECODE(A.TAXKUBN, 1, A.UKEIS, UKEI) AS UKEIN "
        ' FLG_NM is 0 for a line with no JAN and 1 otherwise.
        strSQL = strSQL & "  ,DECODE(A.JAN, 0, 0, 1) AS FLG_NM "
        strSQL = strSQL & "  ,NVL(A.TAXNO_D   ,0 ) AS TAXNO_D  "
        strSQL = strSQL & "  ,NVL(A.TAXRATE_D ,0 ) AS TAXRATE_D "
        strSQL = strSQL & "  ,NVL(A.TAXKUBN ,0 ) AS TAXKUBN "
        ' The tax entry is read as a number before it is put into the text, so every row carries
        ' it as the same numeric constant.
        strSQL = strSQL & "  , " & fncCheck_CLng(txtTAX.Text).ToString & " As TAXKIN "
        ' The filter keeps undeleted base lines (BGYO 0) and includes intSEQ. Make移動Data never
        ' sets intSEQ, so gobjIDOTZ must already hold it.
        strSQL = strSQL & " FROM IDOTZ A "
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & "      A.KAISYA = " & gintIni会社.ToString
        strSQL = strSQL & "  AND A.DELDATE = 0 "
        strSQL = strSQL & "  AND A.BGYO = 0 "
        With gobjIDOTZ
            strSQL = strSQL & "  AND A.S_DATE   = " & .mudtKey.intS_DATE.ToString '処理日付
            strSQL = strSQL & "  AND A.TENPO   = " & .mudtKey.intTENPO.ToString
            strSQL = strSQL & "  AND A.KUBN   = " & .mudtKey.intKUBN.ToString
            strSQL = strSQL & "  AND A.DDATE   = " & .mudtKey.intDDATE.ToString
            strSQL = strSQL & "  AND A.DENP   = " & .mudtKey.intDENP.ToString
            strSQL = strSQL & "  AND A.SEQ   = " & .mudtKey.intSEQ.ToString
        End With
        strSQL = strSQL & " ORDER BY A.GYO "

        gobjTenpo.pfcSQL_DataTable_EXEC(strSQL, dtbPrint)

        '文字列禁則処理 
        Dim Column As DataColumn
        Dim Row As DataRow

        ' Columns from the query may come back read-only, so they are opened before the per-row
        ' writes, and the name columns get length limits.
        For Each Column In dtbPrint.Columns
            Column.ReadOnly = False
        Next
        dtbPrint.Columns("TENPO_NM").MaxLength = 20
        dtbPrint.Columns("SIIRE_NM").MaxLength = 40
        dtbPrint.Columns("BUMON_NM").MaxLength = 20
        dtbPrint.Columns("TANTO_NM").MaxLength = 20
        dtbPrint.Columns("JAN_NM").MaxLength = 60
        '商品名を取得
        For Each Row In dtbPrint.Rows
            ReDim gobjSYOHN.mudtSYOHN(0)
            With gobjSYOHN.mudtSYOHN(0)
                .mintKAISYA = gintIni会社
                .mintTENPO = CType(Row("TENPO"), Integer)
                .mlngCD = CType(Row("JAN"), Long)
            End With
            If gobjSYOHN.fnc商品_get And gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then
                Row("JAN_NM") = gobjSYOHN.mudtSYOHN(0).mstrNM
                '名称マスタから取得
                Row("TENPO_NM") = fncGetNM_MyTable(gdtbTENPO, Row("TENPO"))
                Row("SIIRE_NM") = fncGetNM_MyTable(gdtbSIIRE, Row("SIIRE"))
                Row("BUMON_NM") = fncGetNM_MyTable(gdtbBUMON, Row("BUMON"))
                Row("TANTO_NM") = fncGetNM_MyTable(gdtbTANTO, Row("TANTO"))

                Row("TAXNO_D") = gobjSYOHN.mudtSYOHN(0).EffectiveTaxNoD
                ' The rate is chosen by the product and the slip date, so a rate change between
                ' dates is taken from the product data for DDATE.
                Row("TAXRATE_D") = GetTaxRate(TaxNo.No1, gobjSYOHN.mudtSYOHN(0), CInt(Row("DDATE")))
            Else
                Row("TAXNO_D") = 0
                Row("TAXRATE_D") = 10
            End If
        Next

        ' The count is taken after the name pass, which adds and removes no rows.
        Get_移動Print = dtbPrint.Rows.Count


    End Function
End Class
