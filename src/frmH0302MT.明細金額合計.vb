' Keeps a 1-based per-line work array (gudtMeisai) in step with the 0-based MultiRow grid
' mrsMeisai and computes line and slip totals for cost and selling price. Each line's base price
' (the fields ending in N) is split into a tax-exclusive and a tax-inclusive price according to
' its tax category, then multiplied by the quantity. subDisp_MrsGrid loads the lines into the grid
' and snapshots their prices into gudtIniValue. subCell_DKIN and subCell_UKIN later compare
' against that snapshot so that an unchanged base price reuses the stored split. subTotal_Mrs sums
' the valid lines, groups tax-exclusive cost by tax rate to compute consumption tax, fills
' gudtGoukei and ends by calling subTotal_ALL, which builds the grand total from the on-screen
' labels and text boxes.
Imports GrapeCity.Win.MultiRow
Partial Public Class frmH0302MT
    Inherits System.Windows.Forms.Form

    '総合計額


#Region "新しい処理　金額設定"
    ''' <summary>
    '''満期金額(原価)を計算
    ''' </summary>
    ''' <param name="intMRow">0～</param>
    ''' <param name="decDKINN">{0,1,0}</param>
    ''' <remarks></remarks>
    Private Sub subCell_DKIN(ByVal intMRow As Integer, ByVal decDKINN As Decimal)

        Dim intRow As Integer
        Dim lngHDATE As Integer
        Dim mstrMsg As String

        ' The work array starts at 1 while grid rows start at 0, so grid row 0 maps to
        ' gudtMeisai(1).
        intRow = intMRow + 1 '１～
        lngHDATE = fncCheck_CInt(txtSDate.Text)

        With gudtMeisai(intRow)
            ' The base price is stored first, and the tax category then decides whether it is read
            ' as the tax-exclusive price (DKIN) or the tax-inclusive price (DKINS).
            .decDKINN = decDKINN

            Select Case .intTAXKUBN
                Case 0 '外税
                    .decDKIN = .decDKINN
                    ' When the base equals the value captured at load time by subDisp_MrsGrid, the
                    ' stored tax-inclusive price is reused, so a loaded slip keeps its saved
                    ' amount. Only a changed price is recomputed with the cost rate decTAXRATE_D
                    ' and gint端数処理.
                    If gudtIniValue(intRow).decDKINN = decDKINN Then
                        .decDKINS = gudtIniValue(intRow).decDKINS
                    Else
                        .decDKINS = gobj共通TAX.GetPriceWithTax(.decDKIN, .decTAXRATE_D, 0, gint端数処理)
                    End If

                ' For tax-inclusive lines the base is the tax-inclusive price, and the
                ' tax-exclusive price is derived backwards from it unless the base is unchanged
                ' since loading.
                Case 1  '内税
                    .decDKINS = .decDKINN
                    If gudtIniValue(intRow).decDKINN = decDKINN Then
                        .decDKIN = gudtIniValue(intRow).decDKIN
                    Else
                        .decDKIN = gobj共通TAX.GetPriceWithoutTax(.decDKINS, .decTAXRATE_D, 0, gint端数処理)
                    End If

                ' For tax-exempt lines both prices simply equal the base.
                Case 2  '非課税    
                    .decDKINS = .decDKINN
                    .decDKIN = .decDKINN

                ' An unknown category only shows a warning, and DKIN and DKINS keep whatever they
                ' held before. The three line totals below are still recomputed from those values.
                Case Else
                    mstrMsg = "税区分データが不正です。  TAXKUBN = " & .intTAXKUBN.ToString
                    MessageBox.Show(mstrMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End Select

            '発注数　満期金額（原価）
            .decDKEI = fncRound(.decDKIN * .decKOSU, 0, gintRound原価)

            ' As with DKEI, each total is price times quantity passed to fncRound with 0 and
            ' gintRound原価. For example, 123.4 × 3 = 370.2 goes into fncRound.
            .decDKEIS = fncRound(.decDKINS * .decKOSU, 0, gintRound原価)

            .decDKEIN = fncRound(.decDKINN * .decKOSU, 0, gintRound原価)
        End With

    End Sub

    ''' <summary>
    '''満期金額(売価)を計算
    ''' </summary>
    ''' <param name="intMRow">0～</param> 
    ''' <param name="decUKINN">{0,1,0}</param> 
    ''' <remarks></remarks>
    Private Sub subCell_UKIN(ByVal intMRow As Integer, ByVal decUKINN As Decimal)

        Dim intRow As Integer
        Dim lngHDATE As Integer
        Dim mstrMsg As String

        intRow = intMRow + 1 '１～
        lngHDATE = fncCheck_CInt(txtSDate.Text)

        With gudtMeisai(intRow)
            ' This mirrors subCell_DKIN for the selling side, but it uses the selling rate
            ' decTAXRATE and the rounding mode gintRound売価.
            .decUKINN = decUKINN

            Select Case .intTAXKUBN
                Case 0 '外税
                    .decUKIN = .decUKINN

                    ' An unchanged base since load keeps the stored tax-inclusive selling price,
                    ' and only a new base is recomputed through gobj共通TAX.
                    If gudtIniValue(intRow).decUKINN = decUKINN Then
                        .decUKINS = gudtIniValue(intRow).decUKINS
                    Else
                        .decUKINS = gobj共通TAX.GetPriceWithTax(.decUKIN, .decTAXRATE, 0, gint端数処理)
                    End If

                Case 1  '内税
                    .decUKINS = .decUKINN
                    If gudtIniValue(intRow).decUKINN = decUKINN Then
                        .decUKIN = gudtIniValue(intRow).decUKIN
                    Else
                        .decUKIN = gobj共通TAX.GetPriceWithoutTax(.decUKINS, .decTAXRATE, 0, gint端数処理)
                    End If

                Case 2  '非課税    
                    .decUKINS = .decUKINN
                    .decUKIN = .decUKINN

                ' An unknown category only warns, and UKIN and UKINS keep their previous values
                ' for the totals below.
                Case Else
                    mstrMsg = "税区分データが不正です。  TAXKUBN = " & .intTAXKUBN.ToString
                    MessageBox.Show(mstrMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End Select

            '発注数　満期金額（売価）
            .decUKEI = fncRound(.decUKIN * .decKOSU, 0, gintRound売価)

            ' The tax-inclusive and base selling totals are rounded the same way as UKEI.
            .decUKEIS = fncRound(.decUKINS * .decKOSU, 0, gintRound売価)

            .decUKEIN = fncRound(.decUKINN * .decKOSU, 0, gintRound売価)
        End With

    End Sub

#End Region

#Region "商品マスタより発注明細ワークへセット処理"
    ''' <summary>
    ''' 商品マスタより発注明細ワークと仕入日を取得して発注明細ワークへセット処理
    ''' </summary>
    ''' <param name="intMRow">0～</param>
    ''' <param name="udtSYOHN"></param>
    ''' <remarks></remarks>
    Private Sub subSet_MeisaiArray(ByVal intMRow As Integer, ByVal udtSYOHN As clsSYOHN.mclsSYOHN.Data)
        ' The combo index is 0-based, so adding 1 yields the category numbers. Only 3 and 4 are
        ' handled below.
        Dim intKUBUN As Integer = cboKUBUN.SelectedIndex + 1

        ' The line is filled from the product master record, but decKOSU is not set here, so the
        ' totals below use the quantity the line already holds.
        With gudtMeisai(intMRow + 1)
            .intLine = intMRow + 1      'Grid行Noセット
            .intMKUBN = udtSYOHN.mintSETKUB
            .intBGYO = 0
            .lngTANTO = fncCheck_CInt(txtTanto.Text)    '担当者セット
            .intMAKER = udtSYOHN.mintMAKER
            .intBUMON = udtSYOHN.mintBUMON
            .lngJAN = udtSYOHN.mlngCD
            ' ZKOSIN is cleared only for lines whose intGYO is 0.
            If .intGYO = 0 Then .intZKOSIN = 0

            ' The special-sale checkbox is stored as 1 or 0.
            .intTOKUBAI = IIf(chkTOKUBAI.Checked = True, 1, 0)

            .intHAHOU = gint発注方法
            .intITAK = udtSYOHN.mintITAK
            .intTAXKUBN = udtSYOHN.mintSIRTAX
            .decDKIN = udtSYOHN.mdecDKIN            '原価(配列)
            .decDKINS = udtSYOHN.mdecDKINS          '原価(確定)
            .decUKIN = udtSYOHN.mdecUKIN            '売価(配列)
            .decUKINS = udtSYOHN.mdecUKINS          '売価(確定)

            ' The base prices come from the load-time snapshot rather than from the master, so the
            ' line keeps its loaded base while the master supplies the split prices.
            .decDKINN = gudtIniValue(intMRow + 1).decDKINN
            .decUKINN = gudtIniValue(intMRow + 1).decUKINN

            ' Category 3 zeroes every cost price and category 4 zeroes every selling price, so
            ' that side's totals below become 0. Other categories leave the prices as set.
            Select Case intKUBUN
                Case 3 '仮仕入の場合
                    .decDKIN = 0
                    .decDKINS = 0
                    .decDKINN = 0
                Case 4 '仮売上の場合
                    .decUKIN = 0
                    .decUKINS = 0
                    .decUKINN = 0
            End Select

            '発注数　満期金額（原価）
            .decDKEIN = fncRound(.decKOSU * .decDKINN, 0, gintRound原価)
            ' The base totals are computed first, then the tax-exclusive and tax-inclusive totals,
            ' all as quantity × price with the side's rounding mode.
            .decUKEIN = fncRound(.decKOSU * .decUKINN, 0, gintRound売価)
            '発注数　満期金額（原価）
            .decDKEI = fncRound(.decKOSU * .decDKIN, 0, gintRound原価)
            .decDKEIS = fncRound(.decKOSU * .decDKINS, 0, gintRound原価)
            '発注数　満期金額（売価）
            .decUKEI = fncRound(.decKOSU * .decUKIN, 0, gintRound売価)
            .decUKEIS = fncRound(.decKOSU * .decUKINS, 0, gintRound売価)
            .intKIKAKCD6 = udtSYOHN.mintKIKAKCD6

        End With
    End Sub
#End Region

#Region "発注明細ワーク配→グリッドへ変換処理"
    ''' <summary>
    '''発注明細ワークを画面グリッドへセット処理
    ''' </summary>
    ''' <param name="intMRow">0～</param>
    ''' <remarks></remarks>
    Private Sub subDisp_MeisaiArray(ByVal intMRow As Integer)
        Dim intRow As Integer

        intRow = intMRow + 1   '発注明細ワーク配は１~
        With mrsMeisai
            ' The grid shows the base prices and base totals (the N fields), not the tax-split
            ' ones, so the split values never appear in these columns.
            .Item(intMRow, "JAN").Value = gudtMeisai(intRow).lngJAN            '商品CD
            .Item(intMRow, "BUMON").Value = gudtMeisai(intRow).intBUMON            '部門コード
            .Item(intMRow, "KOSU").Value = gudtMeisai(intRow).decKOSU            '数量
            .Item(intMRow, "DKIN").Value = gudtMeisai(intRow).decDKINN           '原価金額
            .Item(intMRow, "UKIN").Value = gudtMeisai(intRow).decUKINN           '売価金額
            .Item(intMRow, "DKEI").Value = gudtMeisai(intRow).decDKEIN           '原価計
            .Item(intMRow, "UKEI").Value = gudtMeisai(intRow).decUKEIN           '売価計
            ' The colour is applied after the values are written, because SetForeColor works on
            ' the row as it now stands.
            SetForeColor(intMRow)
        End With
    End Sub
#End Region

#Region " DataGridViewデータ設定 "
    ''' <summary>
    ''' DataGridViewデータ設定
    ''' </summary>
    ''' <param name="udtkey">検索条件</param>
    ''' <param name="intReadMax">発注明細ワーク数+1</param>
    ''' <remarks></remarks>
    Private Sub subDisp_MrsGrid(ByVal udtkey As clsSITZ.ClsSITZ.Data_Key, _
                                             ByVal intReadMax As Integer)

        Dim intRow, intMRow As Integer
        Dim blnProduct As Boolean
        Dim lngHDATE As Integer

        lngHDATE = fncCheck_CInt(txtDDate.Text)

        ' The product buffer is reset to a single element, and element 0 is reused as both lookup
        ' key and result for every line in the loop.
        ReDim gobjSYOHN.mudtSYOHN(0)

        '発注ファイルからグリッドへセット
        mrsMeisai.RowCount = intReadMax + 1      'グリッド行数セット

        ' The grid was sized to one row more than the loaded lines, and that last row is not
        ' filled here.
        For intRow = 1 To intReadMax

            intMRow = intRow - 1
            With gudtMeisai(intRow)

                'Grid行Noセット
                .intLine = intRow
                ' For category 3 the quantity is recovered as base cost total ÷ base cost price,
                ' and the selling total is rebuilt from it. For example, DKEIN 1000 and DKINN 250
                ' give KOSU 4 and UKEIN = UKINN × 4. Category 4 does the reverse, and the 0 <
                ' guard skips zero prices, so there is no division by zero.
                If udtkey.intKUBN = 3 Then
                    If 0 < .decDKINN Then
                        .decKOSU = .decDKEIN / .decDKINN
                        .decUKEIN = .decUKINN * .decKOSU
                    End If
                ElseIf udtkey.intKUBN = 4 Then
                    If 0 < .decUKINN Then
                        .decKOSU = .decUKEIN / .decUKINN
                        .decDKEIN = .decDKINN * .decKOSU
                    End If
                End If
                mrsMeisai.Item(intMRow, "JAN").Value = .lngJAN                  'JAN
                mrsMeisai.Item(intMRow, "BUMON").Value = .intBUMON              '部門コード
                mrsMeisai.Item(intMRow, "KOSU").Value = .decKOSU                '数量
                mrsMeisai.Item(intMRow, "DKIN").Value = .decDKINN               '原価金額
                mrsMeisai.Item(intMRow, "UKIN").Value = .decUKINN               '売価金額
                mrsMeisai.Item(intMRow, "DKEI").Value = .decDKEIN               '原価計
                mrsMeisai.Item(intMRow, "UKEI").Value = .decUKEIN               '売価計
                mrsMeisai.Item(intMRow, "BUMON_NM").Value = fncGetNM_MyTable(gdtbBUMON, .intBUMON) '部門名称

                ' The tooltip shows the ordered quantity from gudtHACY_M at the same 1-based
                ' index, and only when lblHDenp is visible.
                If lblHDenp.Visible = True Then
                    mrsMeisai.Item(intMRow, "KOSU").ToolTipText = "発注数:" & gudtHACY_M(intRow).decKOSU     '数量
                End If

                ' A line with a code is looked up by company, store and code. A missing record, or
                ' one with a nonzero DELDATE, shows gstrMsg商品未登録, and either way the department
                ' cell becomes unselectable.
                If 0 < .lngJAN Then 'JAN入力されている
                    '商品コード
                    gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                    gobjSYOHN.mudtSYOHN(0).mintTENPO = udtkey.intTENPO
                    gobjSYOHN.mudtSYOHN(0).mlngCD = .lngJAN
                    blnProduct = gobjSYOHN.fnc商品_get()
                    If blnProduct And gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then '商品が存在する
                        mrsMeisai.Item(intMRow, "JAN_NM").Value = gobjSYOHN.mudtSYOHN(0).mstrNM          '商品名
                        mrsMeisai.Item(intMRow, "EOS").Value = gobjSYOHN.mudtSYOHN(0).mstrKIKAKU

                        .intKIKAKCD6 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD6

                    Else               '商品が存在しない
                        mrsMeisai.Item(intMRow, "JAN_NM").Value = gstrMsg商品未登録
                    End If
                    mrsMeisai(intMRow, "BUMON").Selectable = False
                Else
                    ' A line without a code is treated as a department line. The department's tax
                    ' settings are copied into a fresh product buffer element, so the tax lookup
                    ' below reads the same structure for both kinds of line.
                    mrsMeisai.Item(intMRow, "JAN_NM").Value = gstrMsg部門扱い

                    '部門
                    ReDim gobjBumon.mudtBUMON(0)
                    gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
                    gobjBumon.mudtBUMON(0).mintCD = .intBUMON
                    Call gobjBumon.fnc部門_get()
                    ReDim gobjSYOHN.mudtSYOHN(0)
                    With gobjSYOHN.mudtSYOHN(0)
                        .mintURITAX = gobjBumon.mudtBUMON(0).mintURITAX
                        .mintSIRTAX = gobjBumon.mudtBUMON(0).mintSIRTAX
                        .mintBUMON = gobjBumon.mudtBUMON(0).mintCD
                        .mintITAK = gobjBumon.mudtBUMON(0).mintIKUBN

                        .EffectiveUriTax = .mintURITAX
                        .EffectiveSirTax = .mintSIRTAX
                        .EffectiveTaxNo1 = gobjBumon.mudtBUMON(0).EffectiveTaxNo1
                        .EffectiveTaxNo2 = gobjBumon.mudtBUMON(0).EffectiveTaxNo2
                        .EffectiveTaxNoD = gobjBumon.mudtBUMON(0).EffectiveTaxNoD
                    End With

                End If

                ' Tax numbers are filled only when the line has none yet, but both rates are
                ' always re-fetched for the date in txtDDate. Tax-exempt lines and negative rates
                ' end with a rate of 0.
                If .intTAXNO = 0 Then .intTAXNO = gobjSYOHN.mudtSYOHN(0).EffectiveTaxNo1
                If .intTAXNO_D = 0 Then .intTAXNO_D = gobjSYOHN.mudtSYOHN(0).EffectiveTaxNoD
                .decTAXRATE = GetTaxRate(TaxNo.No1, gobjSYOHN.mudtSYOHN(0), lngHDATE)
                .decTAXRATE_D = GetTaxRate(TaxNo.D, gobjSYOHN.mudtSYOHN(0), lngHDATE)
                If .intTAXKUBN = 2 Or .decTAXRATE < 0 Then .decTAXRATE = 0
                If .intTAXKUBN = 2 Or .decTAXRATE_D < 0 Then .decTAXRATE_D = 0

                ' The tax column text is built from the category and the cost-side rate.
                mrsMeisai.Item(intMRow, "TAX").Value = fncGetTaxName(.intTAXKUBN, .decTAXRATE_D)
                mrsMeisai.Item(intMRow, Template_F03021.CATALOG.CellIndex).Value = .strSYCATA_NM

                ' Rows with this error value are coloured orange. subTotal_Mrs counts only lines
                ' whose intERR is 0, so these rows stay out of the totals.
                If .intERR = 99999999 Then
                    ChageRowColor(intMRow, Color.Orange)                '第1優先
                End If

                SetForeColor(intMRow)

                ' This snapshot is what subCell_DKIN and subCell_UKIN compare against to decide
                ' whether to reuse the stored tax split.
                gudtIniValue(intRow).decDKIN = .decDKIN                  '原価(配列)
                gudtIniValue(intRow).decDKINS = .decDKINS                '原価(確定)
                gudtIniValue(intRow).decDKINN = .decDKINN                '原価BASE
                gudtIniValue(intRow).decUKIN = .decUKIN                  '売価(配列)
                gudtIniValue(intRow).decUKINS = .decUKINS                '売価(確定)
                gudtIniValue(intRow).decUKINN = .decUKINN                '売価BASE
                .lngJan_Old = .lngJAN  'データ更新用に退避
                .decZKOSU_Old = .decKOSU
                .decZDKEI_Old = .decDKEI
                .decZUKEI_Old = .decUKEI
            End With
        Next

        ' The cost-total label is reset to black here, after all rows have been written.
        lblTDkei.ForeColor = Color.Black

        lblTDkei.Refresh()

    End Sub
#End Region

#Region "合計項目表示"
    ''' <summary>
    ''' The stored totals are shown, with the grand total computed as cost base total + tax +
    ''' shipping − discount. For example, 10,000 + 800 + 500 − 300 = 11,000.
    ''' </summary>
    Private Sub sub表示_合計項目(ByVal mudtT As clsSITZ.ClsSITZ.Data_T)
        Dim decDATA As Decimal
        decDATA = mudtT.decTDKEIN + mudtT.decTAXKIN + mudtT.decSORYO - mudtT.decNEBIKI
        ' The quantity gets two decimals only when gbln数量小数桁 is set.
        If gbln数量小数桁 Then
            lblTkosu.Text = Format(mudtT.decTKOSU, "##,###,###,##0.00")              'Key_計　発注数
        Else
            lblTkosu.Text = Format(mudtT.decTKOSU, "##,###,###,##0")                 'Key_計　発注数
        End If
        lblTDkei.Text = Format(mudtT.decTDKEIN, "##,###,###,##0")                'Key_計　満期金額（原価）
        lblTUkei.Text = Format(mudtT.decTUKEIN, "##,###,###,##0")                'Key_計　満期金額（売価）
        txtGoukei.Text = Format(decDATA, "##,###,###,##0")                           '総合計額
        txtTAX.Text = Format(mudtT.decTAXKIN, "##,###,###,##0")                      '消費税
        txtNEBIK.Text = Format(mudtT.decNEBIKI, "##,###,###,##0")                    '値引き
        txtUnsou.Text = Format(mudtT.decSORYO, "##,###,###,##0")                     'Key_送料
    End Sub
#End Region

#Region "----- 合計計算 ヘッダー・フットー表示 -----"
    ''' <summary>
    ''' 合計計算してフッター・ヘッダーに表示
    ''' </summary>
    ''' <param name="blnDsp">画面表示有無</param>
    ''' <remarks></remarks>
    Private Sub subTotal_Mrs(Optional ByVal blnDsp As Boolean = True)

        Dim intRow As Integer
        Dim decKOSU, decDKEI, decDKEIS, decDKEIN As Decimal     'トータル項目数　原価
        Dim decUKEI, decUKEIS, decUKEIN As Decimal              'トータル項目数　売価
        Dim lngHDATE As Integer
        Dim intRow_WK As Integer
        Dim decSyouhizei_WK As Decimal
        Dim decSyouhizei_TTL As Decimal
        Dim lstTax As New List(Of TaxPrice)
        Dim i As Integer

        decKOSU = 0 : decDKEI = 0 : decDKEIS = 0 : decDKEIN = 0
        decUKEI = 0 : decUKEIS = 0 : decUKEIN = 0
        decSyouhizei_TTL = 0 : decSyouhizei_WK = 0

        lngHDATE = fncCheck_CInt(txtDDate.Text)

        ' gudtGoukei is cleared first because the per-category tax bases below are accumulated
        ' into it.
        subClearT(gudtGoukei)

        ' The loop skips the grid's last row, and each row maps to work index row + 1.
        For intRow = 0 To mrsMeisai.RowCount - 2
            intRow_WK = intRow + 1
            With gudtMeisai(intRow_WK)

                ' Only lines not marked deleted and with intERR 0 add to any total.
                If .intchkDelete = 0 And .intERR = 0 Then
                    decKOSU = decKOSU + .decKOSU
                    decDKEI = decDKEI + .decDKEI
                    decDKEIS = decDKEIS + .decDKEIS
                    decDKEIN = decDKEIN + .decDKEIN
                    decUKEI = decUKEI + .decUKEI
                    decUKEIS = decUKEIS + .decUKEIS
                    decUKEIN = decUKEIN + .decUKEIN

                    '非表示項目
                    Select Case .intTAXKUBN
                        ' Tax-exclusive lines add their cost total DKEI to the list grouped by
                        ' cost rate, and consumption tax is computed from that list.
                        Case 0 '外税
                            gudtGoukei.decSZEI_TAISYO_D = gudtGoukei.decSZEI_TAISYO_D + .decDKEI
                            gudtGoukei.decSZEI_TAISYO_U = gudtGoukei.decSZEI_TAISYO_U + .decUKEI
                            ' 消費税 計算
                            SetTaxPrice(lstTax, .decTAXRATE_D, .decDKEI)

                        ' Tax-inclusive lines only add to their taxable bases, and no separate tax
                        ' is computed for them.
                        Case 1  '内税
                            gudtGoukei.decUZEI_TAISYO_D = gudtGoukei.decUZEI_TAISYO_D + .decDKEI
                            gudtGoukei.decUZEI_TAISYO_U = gudtGoukei.decUZEI_TAISYO_U + .decUKEI
                        Case 2  '非課税    
                            gudtGoukei.decHZEI_TAISYO_D = gudtGoukei.decHZEI_TAISYO_D + .decDKEI
                            gudtGoukei.decHZEI_TAISYO_U = gudtGoukei.decHZEI_TAISYO_U + .decUKEI

                        ' Other categories still count in the quantity and amount sums above but
                        ' in no tax base.
                        Case Else

                    End Select

                End If
            End With
        Next

        ' The labels are reset first, so a rate slot with no group shows " %" and 0.
        Me.lbl税率１.Text = " %"
        Me.lbl税率２.Text = " %"
        Me.lbl消費税１.Text = "0"
        Me.lbl消費税２.Text = "0"

        ' Tax is computed only when gintTAXKUBN is 1. Each rate group's tax is GetPriceWithTax of
        ' the group sum (rounded with gintTAXCOMP) minus that sum. All groups add to the total,
        ' but only the first two are shown on the labels.
        If gintTAXKUBN = 1 Then
            For i = 0 To lstTax.Count - 1
                Dim item = lstTax(i)
                decSyouhizei_WK = gobj共通TAX.GetPriceWithTax(item.decSumPrice, item.decTaxRate, 0, gintTAXCOMP)
                decSyouhizei_TTL = decSyouhizei_TTL + (decSyouhizei_WK - item.decSumPrice)
                '画面表示
                Select Case i
                    Case 0
                        Me.lbl税率１.Text = item.decTaxRate.ToString & "%"
                        Me.lbl消費税１.Text = (decSyouhizei_WK - item.decSumPrice).ToString("#,##0")
                    Case 1
                        Me.lbl税率２.Text = item.decTaxRate.ToString & "%"
                        Me.lbl消費税２.Text = (decSyouhizei_WK - item.decSumPrice).ToString("#,##0")
                End Select
            Next
        End If
        ' With blnDsp False the labels and tax box are left alone, but gudtGoukei and mdecOldTax
        ' are still updated.
        If blnDsp Then
            With Me
                If gbln数量小数桁 Then
                    .lblTkosu.Text = Format(decKOSU, "##,###,###,##0.00")      '数量
                Else
                    .lblTkosu.Text = Format(decKOSU, "##,###,###,##0")         '数量
                End If
                .lblTDkei.Text = Format(decDKEIN, "##,###,###,##0")       '原価金額
                .lblTUkei.Text = Format(decUKEIN, "##,###,###,##0")       '売価金額

                ' The tax box is rewritten only when the computed tax differs from the last run,
                ' so a tax typed in by hand stays until line changes move the total. The value
                ' read back below therefore carries any manual edit into the totals.
                If mdecOldTax <> decSyouhizei_TTL Then
                    .txtTAX.Text = Format(decSyouhizei_TTL, "##,###,###,##0")   '消費税額
                End If

            End With
        End If
        ' The tax is remembered even without display, so a later displayed call with the same tax
        ' leaves the box as it is.
        mdecOldTax = decSyouhizei_TTL

        ' The staff code and every box below are parsed with fncCheck_CLng.
        gudtGoukei.lngTANTO = fncCheck_CLng(txtTanto.Text)
        gudtGoukei.decTKOSU = decKOSU       'Key_計　発注数
        gudtGoukei.decTDKEI = decDKEI
        gudtGoukei.decTDKEIS = decDKEIS
        gudtGoukei.decTDKEIN = decDKEIN     'Key_計　満期金額（原価）
        gudtGoukei.decTUKEI = decUKEI
        gudtGoukei.decTUKEIS = decUKEIS
        gudtGoukei.decTUKEIN = decUKEIN     'Key_計　満期金額（売価）
        ' Read like the tax below, so a blank or a non-number counts as 0. Blanks are replaced with
        ' "0" on screen later, in subTotal_ALL.
        gudtGoukei.decNEBIKI = fncCheck_CLng(txtNEBIK.Text)      '値引き
        gudtGoukei.decSORYO = fncCheck_CLng(txtUnsou.Text)       '送料

        gudtGoukei.decTAXKIN = fncCheck_CLng(txtTAX.Text)   '消費税

        ' The K-series totals copy the cost totals, and TPKEIN is always reset to 0.
        gudtGoukei.decTKKEI = gudtGoukei.decTDKEI
        gudtGoukei.decTKKEIS = gudtGoukei.decTDKEIS
        gudtGoukei.decTKKEIN = gudtGoukei.decTDKEIN
        gudtGoukei.decSZEI_TAISYO_K = gudtGoukei.decSZEI_TAISYO_D       '消費税　計算用
        gudtGoukei.decTPKEIN = 0
        gudtGoukei.decTAXKKIN = gudtGoukei.decTAXKIN    '消費税　計算用

        '合計面計（值引き、送料、使用金額）
        Call subTotal_ALL()


    End Sub
#End Region

#Region "------ 合計面の合計 -----"
    ''' <summary>
    ''' The grand total is built from what is on screen rather than from gudtGoukei. Shipping,
    ''' discount and tax are written back into gudtGoukei, and the result is stored in mlng総合計額.
    ''' </summary>
    Private Sub subTotal_ALL()
        Dim lngTTOTAL As Long
        Dim lngBIKI As Long
        Dim lngSORYO As Long
        Dim lngTAX As Long
        Dim lngTOTAL As Long

        lngTTOTAL = 0 : lngBIKI = 0 : lngSORYO = 0 : lngTOTAL = 0

        With Me
            ' Blank boxes are set to "0" first, so the screen shows 0 and the parse below gets a
            ' value.
            If .lblTDkei.Text = "" Then .lblTDkei.Text = "0"     '総合計
            If .txtUnsou.Text = "" Then .txtUnsou.Text = "0"     '送料
            If .txtNEBIK.Text = "" Then .txtNEBIK.Text = "0"     '値引
            If .txtTAX.Text = "" Then .txtTAX.Text = "0"         '消費税


            ' The top total comes from lblTDkei's text, so it is whatever was last displayed.
            ' After subTotal_Mrs runs with blnDsp False, that is the previous value.
            lngTTOTAL = fncCheck_CLng(.lblTDkei.Text)       '総合計(上から・・)
            lngSORYO = fncCheck_CLng(.txtUnsou.Text)        '送料
            lngBIKI = fncCheck_CLng(.txtNEBIK.Text)         '値引き
            lngTAX = fncCheck_CLng(.txtTAX.Text)            '消費税

            ' For example, a total of 10,000 with tax 1,000, shipping 500 and discount 200 gives
            ' 11,300.
            lngTOTAL = lngTTOTAL + lngTAX + lngSORYO - lngBIKI

            ' The grand-total box is updated only when gblnUse is set, but mlng総合計額 is set in
            ' every case.
            If gblnUse Then .txtGoukei.Text = Format(lngTOTAL, "##,###,###,##0")     '総合計額

        End With

        ' Shipping and discount overwrite the values subTotal_Mrs wrote, now as the parsed whole
        ' numbers.
        gudtGoukei.decSORYO = lngSORYO      '送料(計算用)
        gudtGoukei.decNEBIKI = lngBIKI      '値引き(計算用)

        '総合計額
        mlng総合計額 = lngTOTAL
    End Sub
#End Region

End Class
