' Loads, checks and builds purchase slips for this form through shared module state: the detail
' rows in gudtMeisai (used from index 1), the totals in modH0302NZ.gudtGoukei and the slip object
' gobjSITZ with its key, detail and breakdown arrays. The search dialog fills gobjSITZ.mudtKey;
' the fetch routine reads that slip, and the display routine copies gobjSITZ.mudtM into gudtMeisai
' and fills the header controls. In the other direction, fncMake仕入Data turns the rows and header
' controls back into gobjSITZ arrays plus a cost-change list, and the JAN/department checks and
' the SYOHN_H update each walk the same rows. The category combo index maps to the stored category
' by adding 1 and, above 4, adding 6 more; the search routine undoes this mapping.
Partial Public Class frmH0302MT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the last count from fncAdd仕入バラ, -2 when a row has a negative tax rate, or 0 when no
    ''' row qualified; a negative count stops the row loop, but the gobjSITZ arrays are still
    ''' rebuilt afterwards.
    ''' </summary>
    Private Function fncMake仕入Data(ByVal enmMode As 処理Mode) As Integer
        Dim intRow As Integer = 0
        Dim intCount As Integer = 0
        '
        Dim lstWK_mudtMB As New List(Of clsSITZ.ClsSITZ.Data_M)

        Dim intKUBN As Integer
        Dim intTENPO As Integer
        '本体更新
        intKUBN = cboKUBUN.SelectedIndex + 1
        intTENPO = modMyTool.fncCheck_CInt(txtTenpo.Text) '15.01.30
        ' For unmapped categories 2 and 6 (6 later becomes 12), a store code whose hundreds part
        ' is 8 keeps only its last two digits, e.g. 805 becomes 5; the search dialog applies the
        ' same rule to categories 2 and 12.
        If (intKUBN = 2 Or intKUBN = 6) And intTENPO \ 100 = 8 Then
            intTENPO = intTENPO Mod 100
        End If

        ' Totals are recomputed before the category-specific fields below are zeroed, so the
        ' zeroing is not overwritten.
        subTotal_Mrs(True)

        ' Category 3 clears the U-side totals and category 4 clears the D-side totals and TAXKIN;
        ' the same split is applied per row inside the loop.
        If intKUBN = 3 Then
            modH0302NZ.gudtGoukei.decTKOSU = 0
            modH0302NZ.gudtGoukei.decTUKEI = 0
            modH0302NZ.gudtGoukei.decTUKEIS = 0
            modH0302NZ.gudtGoukei.decTUKEIN = 0
            modH0302NZ.gudtGoukei.decSZEI_TAISYO_U = 0
            modH0302NZ.gudtGoukei.decUZEI_TAISYO_U = 0
            modH0302NZ.gudtGoukei.decHZEI_TAISYO_U = 0
        End If
        If intKUBN = 4 Then
            modH0302NZ.gudtGoukei.decTKOSU = 0
            modH0302NZ.gudtGoukei.decTDKEI = 0
            modH0302NZ.gudtGoukei.decTDKEIS = 0
            modH0302NZ.gudtGoukei.decTDKEIN = 0
            modH0302NZ.gudtGoukei.decSZEI_TAISYO_D = 0
            modH0302NZ.gudtGoukei.decUZEI_TAISYO_D = 0
            modH0302NZ.gudtGoukei.decHZEI_TAISYO_D = 0
            modH0302NZ.gudtGoukei.decTAXKIN = 0
        End If
        modH0302NZ.gudtGoukei.intITAK = IIf(chkItaku.Checked, 1, 0)
        modH0302NZ.gudtGoukei.intDENPR = IIf(chkPrint.Checked, 1, 0)
        ' Header amounts are reset only for a new slip; in change mode the values already held in
        ' gudtGoukei are kept.
        If 処理Mode.新規 = modH0302NZ.genmMode Then
            modH0302NZ.gudtGoukei.decSKEI = 0    'ヘッダー項目
            modH0302NZ.gudtGoukei.lngTEGATA = 0       'ヘッダー項目
            modH0302NZ.gudtGoukei.intTEDATE = 0       'ヘッダー項目
            modH0302NZ.gudtGoukei.decTESURYO = 0    'ヘッダー項目
            modH0302NZ.gudtGoukei.lngZAN = 0       'ヘッダー項目
        End If
        modH0302NZ.gudtGoukei.strMEMO = RTrim(txtBiko.Text)     '備考

        '区分 1=仕入,3=返品 , 5=移動, 2,4,6は空
        If 4 < intKUBN Then
            ' Maps 5 to 11 and 6 to 12, while 1 to 4 stay the same, so the category 3 and 4 checks
            ' in the loop still match.
            intKUBN = intKUBN + 6
        End If

        With modH0302NZ.gobjSITZ
            .mudtKey.intS_DATE = modMyTool.fncCheck_CInt(txtSDate.Text)
            .mudtKey.intTENPO = intTENPO
            .mudtKey.intKUBN = intKUBN
            .mudtKey.intSIIRE = modMyTool.fncCheck_CInt(txtSiire.Text)

            .mudtKey.intDDATE = modMyTool.fncCheck_CInt(txtDDate.Text)
            .mudtKey.intDENP = modMyTool.fncCheck_CInt(txtDenp.Text)
            .mudtKey.intCYOUAI = modMyTool.fncCheck_CInt(txtTyouai.Text)

            mlstDKIN.Clear()

            ' Grid row intRow corresponds to gudtMeisai(intRow + 1), and the grid's last row is
            ' not visited; for example, with RowCount 4, rows 0 to 2 map to detail entries 1 to 3.
            For intRow = 0 To mrsMeisai.RowCount - 2
                Dim intRow_Work As Integer = intRow + 1
                '原価,定価変更時のみ
                If gint原価変更 = 1 AndAlso genmMode <> 処理Mode.削除 AndAlso Me.chk原価変更.Checked = True AndAlso modH0302NZ.gudtMeisai(intRow_Work).intchkDelete = 0 Then
                    Dim udtDkin As clsDKIN_UPDATE.MclsDkin_UpDate.Syohn
                    udtDkin.intTENPO = intTENPO   '15.06.15 モード=新規の時は、更新先の店舗（単独・全社）を originに合わせなくては

                    udtDkin.lngJAN = gudtMeisai(intRow_Work).lngJAN
                    udtDkin.intDateS = fncCheck_CInt(Me.lbl原価DateStart.Text)
                    udtDkin.intDateE = fncCheck_CInt(Me.lbl原価DateEnd.Text)
                    udtDkin.decDKin = gudtMeisai(intRow_Work).decDKIN
                    udtDkin.decDkinS = gudtMeisai(intRow_Work).decDKINS
                    udtDkin.decDkinN = gudtMeisai(intRow_Work).decDKINN
                    mlstDKIN.Add(udtDkin)
                End If
                ' Only rows with MKUBN 1 that are not deleted, have a nonzero quantity and have no
                ' error flag are expanded into breakdown lines in lstWK_mudtMB.
                If modH0302NZ.gudtMeisai(intRow_Work).intMKUBN = 1 AndAlso
                    modH0302NZ.gudtMeisai(intRow_Work).intchkDelete = 0 AndAlso
                    modH0302NZ.gudtMeisai(intRow_Work).decKOSU <> 0 AndAlso
                    modH0302NZ.gudtMeisai(intRow_Work).intERR = 0 Then      '単価値引き 行は除く
                    '
                    ' 1行--> n行　0は１行、それ以外はn行 SITZ 
                    '
                    intCount = fncAdd仕入バラ(modH0302NZ.gudtMeisai(intRow_Work), lstWK_mudtMB, intTENPO, intKUBN)
                    If intCount < 0 Then Exit For
                End If

                ' The amounts are zeroed after the breakdown lines are built, so fncAdd仕入バラ still
                ' sees the original quantity and amounts.
                If intKUBN = 3 Then
                    gudtMeisai(intRow_Work).decKOSU = 0
                    gudtMeisai(intRow_Work).decUKEI = 0
                    gudtMeisai(intRow_Work).decUKEIS = 0
                    gudtMeisai(intRow_Work).decUKEIN = 0
                End If
                If intKUBN = 4 Then
                    gudtMeisai(intRow_Work).decKOSU = 0
                    gudtMeisai(intRow_Work).decDKEI = 0
                    gudtMeisai(intRow_Work).decDKEIS = 0
                    gudtMeisai(intRow_Work).decDKEIN = 0
                End If
                With gudtMeisai(intRow_Work)
                    ' The K amounts always copy the D amounts, which are already zero for category
                    ' 4 at this point.
                    .decKKEI = .decDKEI
                    .decKKEIS = .decDKEIS
                    .decKKEIN = .decDKEIN
                    .decPKEIN = 0
                    '11.01.24
                    If (.decTAXRATE < 0 Or .decTAXRATE_D < 0) And .intchkDelete = 0 Then
                        ' intRow_Work - 1 equals the 0-based grid row, so the message names the
                        ' row the user sees.
                        Dim strWork As String = CStr(intRow_Work - 1) & "行目の税率が不正です。"
                        MessageBox.Show(strWork, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        intCount = -2   '11.01.24
                        Exit For
                    End If
                    '11.01.24
                End With
            Next

            ' After this ReDim, mudtM is reassigned to the gudtMeisai array itself rather than a
            ' copy, so later changes to gudtMeisai also appear in gobjSITZ.mudtM.
            ReDim .mudtM(gudtMeisai.Length)      'SITZ変更、明細Ｃ毎
            ReDim .mudtMB(lstWK_mudtMB.Count)      'SITZ変更、明細Ｃ毎
            gobjSITZ.mudtM = gudtMeisai

            ' Copying from index 1 leaves slot 0 empty and keeps the 1-based layout; three
            ' breakdown lines give an array of length 4 that uses indices 1 to 3.
            lstWK_mudtMB.CopyTo(gobjSITZ.mudtMB, 1)
        End With

        Return intCount

    End Function

    ''' <summary>
    ''' Rechecks rows flagged with error code 99999999: when the product (if JAN is above 0) and the
    ''' department are both found, the flag is cleared and the grid row is colored GreenYellow; the
    ''' totals are then recomputed.
    ''' </summary>
    Private Sub subCheckUpdateMeisaiErr()
        '右クリックヘッダーの一括更新で変更された商品・部門の
        With mrsMeisai

            Dim blnGet As Boolean, intRow As Integer, Intidx As Integer
            Dim intTENPO = modMyTool.fncCheck_CInt(txtTenpo.Text)
            ReDim gobjSYOHN.mudtSYOHN(0)
            ReDim gobjBumon.mudtBUMON(0)
            ' Loop index intRow addresses gudtMeisai, so its grid row is intRow - 1.
            For intRow = 1 To .RowCount - 1
                With gudtMeisai(intRow)
                    If .intERR = 99999999 And .intchkDelete = 0 Then       'JAN,店舗,仕入,データは場合
                        If 0 < .lngJAN Then
                            'INPUTで指定
                            gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                            gobjSYOHN.mudtSYOHN(0).mintTENPO = intTENPO
                            gobjSYOHN.mudtSYOHN(0).mlngCD = .lngJAN
                            blnGet = gobjSYOHN.fnc商品_get()
                            If blnGet = True Then
                                ' A product that has a nonzero delete date counts as not found.
                                If gobjSYOHN.mudtSYOHN(0).mintDELDATE <> 0 Then '削除商品は不可
                                    blnGet = False
                                End If
                            End If
                        Else
                            ' Rows without a JAN skip the product lookup and are checked on
                            ' department only.
                            blnGet = True
                        End If

                        If blnGet = True Then
                            gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
                            gobjBumon.mudtBUMON(0).mintCD = .intBUMON
                            blnGet = gobjBumon.fnc部門_get()
                            If blnGet = True Then
                                .intERR = 0
                                Intidx = intRow - 1
                                Call ChageRowColor(Intidx, Color.GreenYellow)
                            End If
                        End If
                    End If
                End With

            Next
            subTotal_Mrs(True)
        End With
    End Sub

    ''' <summary>
    ''' Returns the 1-based gudtMeisai index of the first non-deleted row whose product or
    ''' department lookup fails, or 0 when all rows pass; the matching grid row is that value minus
    ''' 1.
    ''' </summary>
    Private Function Check_JanBumon() As Integer
        ' JANも部門も有り得ない場合 0:OK, 
        Dim blnGet As Boolean, intRow As Integer
        Dim intTENPO = modMyTool.fncCheck_CInt(txtTenpo.Text) '15.01.30
        ' Both lookups reuse slot 0 of the product and department arrays for every row, so each
        ' lookup overwrites the previous one.
        ReDim gobjSYOHN.mudtSYOHN(0)
        ReDim gobjBumon.mudtBUMON(0)
        For intRow = 1 To mrsMeisai.RowCount - 1
            If gudtMeisai(intRow).intchkDelete = 0 Then
                If 0 < gudtMeisai(intRow).lngJAN Then
                    'INPUTで指定
                    gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                    gobjSYOHN.mudtSYOHN(0).mintTENPO = intTENPO  '15.01.30
                    gobjSYOHN.mudtSYOHN(0).mlngCD = gudtMeisai(intRow).lngJAN
                    blnGet = gobjSYOHN.fnc商品_get()
                    If blnGet = True Then
                        If gobjSYOHN.mudtSYOHN(0).mintDELDATE <> 0 Then '削除商品は不可
                            blnGet = False
                        End If
                    End If
                Else
                    blnGet = True
                End If

                If blnGet = True Then
                    gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
                    gobjBumon.mudtBUMON(0).mintCD = gudtMeisai(intRow).intBUMON
                    blnGet = gobjBumon.fnc部門_get()
                End If

                If blnGet = False Then
                    Return intRow
                End If
            End If
        Next

        Return 0    '0=OK

    End Function
    ''' <summary>
    ''' Finds the product code for a company, store, supplier and KIKAKU value; returns the CD of
    ''' the first row read, 0 when nothing matches, or -1 when the query throws after the SQL has
    ''' been logged.
    ''' </summary>
    Public Function GetJanByHinban(ByVal strHinban As String) As Int64
        Dim strWork As String, cmdTmp As New Oracle.DataAccess.Client.OracleCommand
        Dim myReader As Oracle.DataAccess.Client.OracleDataReader = Nothing
        Dim lngJan As Int64 = 0

        strWork = ""
        strWork += "select CD from SYOHN"
        ' The company code is built into the SQL text, while store, supplier and KIKAKU are bound
        ' by name from the text boxes and the argument.
        strWork += " where KAISYA  = " & gintIni会社.ToString
        strWork += "   and TENPO = :TENPO"
        strWork += "   and SIIRE = :SIIRE"
        strWork += "   and KIKAKU = :KIKAKU"
        Try
            With cmdTmp
                .CommandText = strWork
                .Connection = gobjCommDB.mcnnMate
                .BindByName = True
                .Parameters.Add("TENPO", txtTenpo.Text)
                .Parameters.Add("SIIRE", txtSiire.Text)
                .Parameters.Add("KIKAKU", strHinban)
            End With
            myReader = cmdTmp.ExecuteReader
            If myReader.Read Then
                lngJan = myReader("CD")
            End If

        Catch Exp As Exception
            gobjCommDB.psbログ出力ERR(gstrPGMID, strWork, Nothing)
            lngJan = -1
        End Try

        ' The reader is closed and the command is disposed after the Try block, on both the
        ' success path and the error path.
        If Not myReader Is Nothing Then
            If Not myReader.IsClosed Then myReader.Close()
        End If
        cmdTmp.Dispose()
        Return lngJan

    End Function
    ''' <summary>
    ''' Resets HSUMI from 1 to 0 in SYOHN_H and updates the change dates for every non-deleted row
    ''' with a nonzero quantity; it returns the row count of the last update, or -1 on an exception.
    ''' </summary>
    Private Function UpdateSyohn_H() As Integer
        Dim intCount As Integer, intTotCount As Integer
        Dim intRow As Integer
        Dim strOracle As String, cmdOracle As New Oracle.DataAccess.Client.OracleCommand

        intCount = 0
        intTotCount = 0
        strOracle = ""
        '少し時間がかかる??
        gobjCommDB.pfcGetSysdate()

        '
        '仕入する商品の非表示フラグを戻す、 未仕入RangeZ の表示フラグも 0: を 1: にする
        '更新日も変更
        '
        For intRow = 1 To mrsMeisai.RowCount - 1
            Try
                With gudtMeisai(intRow)
                    If Not (.intchkDelete = 0) Then
                        Continue For
                    End If
                    If .decKOSU = 0 Then
                        Continue For
                    End If

                    strOracle = "update SYOHN_H set"                        '5.FEB.2009 siirekubnそのままUPDATE
                    strOracle += "  HENDATE = " & gobjCommDB.mintSYSDATE
                    strOracle += " ,KOSDATE = " & gobjCommDB.mintSYSDATE
                    strOracle += " ,KOSTIME = " & gobjCommDB.mintSYSDATE_Time
                    strOracle += " ,HSUMI = 0 "

                    strOracle += " ,TNMTNO = " & gintIni端末.ToString
                    strOracle += " ,PGMID  = '" & gstrPGMID & "'"
                    strOracle += " where KAISYA  = " & gintIni会社.ToString
                    strOracle += "   and TENPO = :TENPO"
                    strOracle += "   and CD = " & .lngJAN.ToString
                    ' Only rows still at HSUMI = 1 are changed, so products already at 0 add
                    ' nothing to intTotCount.
                    strOracle += "   and HSUMI = 1 "
                    With cmdOracle
                        .CommandType = CommandType.Text
                        .CommandText = strOracle
                        .Connection = gobjCommDB.mcnnMate
                        .BindByName = True
                        ' The same command object is reused for every row, so its parameters are
                        ' cleared first to avoid adding a second TENPO binding.
                        .Parameters.Clear()
                        .Parameters.Add("TENPO", txtTenpo.Text)
                    End With
                    intCount = cmdOracle.ExecuteNonQuery()
                    If intCount < 0 Then Exit For
                    intTotCount += intCount
                End With
            Catch exp As Exception
                gobjCommDB.psbログ出力ERR(gstrPGMID, strOracle, Nothing)
                intCount = -1
                Exit For
            End Try
        Next
        cmdOracle.Dispose()


        ' The logged count is the running total across rows, not the value returned.
        gobjCommDB.psbログ出力("仕入でSYOHN_H.HSUMI=0 に " & intTotCount.ToString & "件 更新しました")

        Return intCount

    End Function
    ''' <summary>
    ''' Fetches the slip only when fncGetDenpCount finds exactly one match; a negative count, zero
    ''' or several matches each show a message and return False.
    ''' </summary>
    Private Function fncGet_1仕入伝票(ByVal blnFullKey As Boolean) As Boolean
        Dim strMSG As String = ""
        Dim intCount As Integer
        Dim blnSTS As Boolean = False

        intCount = fncGetDenpCount(blnFullKey)

        If 0 > intCount Then
            strMSG = "伝票番号のチェック エラー。"
        End If
        If 0 = intCount Then           'データ -> 新規登録
            strMSG = "この仕入伝票はありません。"
        End If

        If 1 < intCount Then
            strMSG = "この仕入伝票は複数あります。" & _
                      "  F11 検索 で選択して下さい。"
        End If

        If strMSG <> "" Then
            strMSG &= vbCrLf & "     処理を中止します"
            MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            ' The data read runs only after the SEQ read succeeds, and its result becomes the
            ' return value.
            blnSTS = gobjSITZ.FncSITZ_SEQ_Get()
            If blnSTS Then
                blnSTS = gobjSITZ.FncSITZ_DATA_Get()
            End If
        End If

        Return blnSTS

    End Function

    ''' <summary>
    ''' Shows the slip loaded in gobjSITZ: it refuses unit-price discount slips, copies the detail
    ''' rows into gudtMeisai, fills the header controls and totals, then locks controls and sets the
    ''' function keys according to the mode.
    ''' </summary>
    Private Sub sub表示_1仕入伝票()
        Dim strMSG As String = ""
        If gobjSITZ.mudtM(1).intNFLAG <> 0 Then '通常出ない.... 入力からの場合
            strMSG &= vbCrLf & "単価値引伝票です。処理を中止します。"
            MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        '---------------------------------------------------------
        '行数拡張のため  ※仕入番号で検索時の対応------------
        gintReadMax = gobjSITZ.mintM_Raed_Max '前回読込んだ最高行数
        ' Both arrays are sized to the last read maximum plus 5 (indices 0 to max+5), which leaves
        ' room for rows to be added after loading.
        ReDim gudtMeisai(gintReadMax + 5)
        ReDim gudtIniValue(gintReadMax + 5)
        '--------------------------------------------------------

        gobjSITZ.mudtM.CopyTo(gudtMeisai, 0)

        Dim strHDenp As String
        strHDenp = GetHacyuData()
        If strHDenp <> "" Then

            Me.lblHDenp.Text = strHDenp
            Me.lblHDenp.Visible = True
            Me.lblHDenpNM.Visible = True

        End If
        '-------------------------------------------------------------------------

        subDisp_MrsGrid(gobjSITZ.mudtKey, gobjSITZ.mintM_Raed_Max)

        With Me
            .chkItaku.Checked = IIf(gobjSITZ.mudtT.intITAK = 0, False, True)
            .chkTOKUBAI.Checked = IIf(gudtMeisai(1).intTOKUBAI = 0, False, True) '16.12.20
            .chkPrint.Checked = IIf(gobjSITZ.mudtT.intDENPR = 0, False, True)
            .txtBiko.Text = gobjSITZ.mudtT.strMEMO

            ' The stored dates are integers such as 20240131; the format pattern turns them into
            ' "2024/01/31".
            .txtSDate.Text = Format(gobjSITZ.mudtKey.intS_DATE, "0000/00/00")
            .txtDDate.Text = Format(gobjSITZ.mudtKey.intDDATE, "0000/00/00")
            .lbl原価DateStart.Text = Me.txtSDate.Text
            '原価変更終了日の初期値は、処理日をセット
            .lbl原価DateEnd.Text = Today.ToString("yyyy/MM/dd")

            .txtTanto.Text = gudtMeisai(1).lngTANTO.ToString
            .lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, gudtMeisai(1).lngTANTO)
            If .lblTantoNM.Text = "未登録" Then
                .lblTantoNM.BackColor = Color.Red
            End If

            .lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gobjSITZ.mudtKey.intTENPO)       '14.09.25一覧で追加
            .lbl移動先店舗.Visible = False
            .txtSiire.Text = gobjSITZ.mudtKey.intSIIRE.ToString
            If fncGetSiireInfo(gobjSITZ.mudtKey.intSIIRE) = False Then
                .lblSiireNM.Text = "未登録"
                .lblSiireNM.BackColor = Color.Red
            End If

            '14.09.25一覧で追加
            .txtTyouai.Text = gobjSITZ.mudtKey.intCYOUAI.ToString
            '調達先の名称表示
            .lblTyouaiNM.Text = fncGetNM_MyTable(gdtbSIIRE, gobjSITZ.mudtKey.intCYOUAI)
            If .txtTyouai.Text <> "0" And .lblTyouaiNM.Text = "未登録" Then
                .lblTyouaiNM.BackColor = Color.Red
            End If

        End With

        '移動1は明細の＋.decKOSU 2は単価値引のため無し
        If gobjSITZ.mudtKey.intKUBN = 3 Or gobjSITZ.mudtKey.intKUBN = 4 Then
            Dim decGoukei As Decimal = 0    '17.08.02モジュールの総計変数の数量を表示しないように
            Dim intRow As Integer
            gobjSITZ.mudtT.decTKOSU = 0
            '18.01.16モジュールの総計変数の数量を表示しないように
            For intRow = 0 To mrsMeisai.RowCount - 2
                decGoukei += gudtMeisai(intRow + 1).decKOSU
            Next
            gobjSITZ.mudtT.decTKOSU = decGoukei
            '18.01.16

        End If
        sub表示_合計項目(gobjSITZ.mudtT)
        subTotal_Mrs(False)

        Me.cboKUBUN.Enabled = False

        ' In delete mode, or when header updates are not allowed, the header keys are locked so
        ' the loaded key cannot be edited.
        If genmMode = 処理Mode.削除 OrElse gblnUpdateHedda = False Then
            With Me
                .chkItaku.Enabled = False
                .txtTenpo.Enabled = False
                .cboTenpo.Enabled = False
                .txtSiire.Enabled = False   '0414
                .cboSiire.Enabled = False
                .txtSDate.Enabled = False
            End With
        End If

        ' Saves the key the slip was read with for later comparison.
        mudtReadKey = gobjSITZ.mudtKey
        sub処理区分Fkey設定(genmMode)

        If genmMode = 処理Mode.変更 Then
            mrsMeisai.Focus() : GrapeCity.Win.MultiRow.SelectionActions.MoveToFirstCellByTabOrder.Execute(mrsMeisai)
        ElseIf genmMode = 処理Mode.削除 Then
            txtDDate.Enabled = False
            txtDenp.Enabled = False
            CntFP.mcntFPstrMsg = " F12実行で、この伝票を削除します。"
            CntFP.cntsubFP_Disp(5)
            CntFP.cntsubFP_Focus(12)
        End If


    End Sub

    ''' <summary>
    ''' Opens the slip search dialog with the current category, store, supplier and, if enabled,
    ''' processing date; when the user confirms, it fills the header controls and gobjSITZ.mudtKey
    ''' from the choice and returns True.
    ''' </summary>
    Private Function fnc検索_FrmDENP_GET() As Boolean
        Dim blnFlg As Boolean = False

        Dim intKUBN As Integer
        intKUBN = cboKUBUN.SelectedIndex + 1
        If 4 < intKUBN Then
            intKUBN = intKUBN + 6
        End If

        With mobjDENP_Get
            .mcnnMate = gobjCommDB.mcnnMate
            .gintInMode = 1
            .gintInDenpNo = 37  '工事伝票番号以外で37 
            .gintInIKaisya = gintIni会社
            .gintIn区分 = intKUBN

            ' Processing date 0 is passed when date mode is 0 or the date box is empty.
            If gintS_DateMode = 0 OrElse txtSDate.Text = "" Then
                .gintIn処理日付 = 0
            Else
                .gintIn処理日付 = modMyTool.fncCheck_CInt(txtSDate.Text)
            End If
            .gintIn伝票日付 = 99999999
            .gintIn店舗 = modMyTool.fncCheck_CInt(txtTenpo.Text)

            ' Uses the same store rule as the save routine, but here the category is already
            ' mapped, so 12 appears instead of 6.
            If (intKUBN = 2 Or intKUBN = 12) And .gintIn店舗 \ 100 = 8 Then
                .gintIn店舗 = .gintIn店舗 Mod 100
            End If

            .glngIn担当者 = 0
            .gintIn伝票番号 = 0
            .gintIn仕入先 = modMyTool.fncCheck_CInt(txtSiire.Text)

        End With

        mobjDENP_Get.ShowDialog()
        Refresh()

        If mobjDENP_Get.gblnOutFlag = True Then     'OK
            With mobjDENP_Get
                ' Undoes the forward mapping: category 11 becomes 10, then 4, which selects the
                ' fifth combo entry; category 1 becomes index 0.
                intKUBN = .gintOut区分 - 1
                If 4 < intKUBN Then
                    intKUBN = intKUBN - 6
                End If
                cboKUBUN.SelectedIndex = intKUBN

                txtSDate.Text = Format(.gintOut処理日付, "0000/00/00")
                txtDDate.Text = Format(.gintOut伝票日付, "0000/00/00")
                ' The store comes from the dialog's output, so a store already reduced by the rule
                ' above is shown in its reduced form.
                txtTenpo.Text = .gintOut店舗.ToString
                txtDenp.Text = .gintOut伝票番号.ToString
                txtSiire.Text = .gintOut仕入先.ToString
                gobjSITZ.mintKaisya = gintIni会社
                gobjSITZ.mudtKey.intKAISYA = gintIni会社
                gobjSITZ.mudtKey.intS_DATE = .gintOut処理日付
                gobjSITZ.mudtKey.intTENPO = .gintOut店舗
                gobjSITZ.mudtKey.intKUBN = .gintOut区分
                gobjSITZ.mudtKey.intSIIRE = .gintOut仕入先
                gobjSITZ.mudtKey.intDDATE = .gintOut伝票日付
                gobjSITZ.mudtKey.intDENP = .gintOut伝票番号
                ' The key also receives the sequence number, which fncGet_1仕入伝票 uses together with
                ' the other key fields when reading the slip.
                gobjSITZ.mudtKey.intSEQ = .gintOut連番
            End With
            blnFlg = True
        End If

        Return blnFlg

    End Function

End Class
