' Validates edits to the detail grid mrsMeisai and mirrors each accepted value into the row arrays
' gudtMeisai and gudtIniValue, which are indexed one above the grid row. fncCheckSet_MrsValue
' dispatches on the current cell name. Catalog and JAN entries both resolve to a JAN and pass
' through fncCell_JAN, BUMON entries pass through fncSet_CellBUMON, and KOSU, DKIN and UKIN go to
' their subCell routines. fncCell_JAN and fncSet_CellBUMON each build a one-record
' gobjSYOHN.mudtSYOHN, fill the name, BUMON_NM and TAX cells and the row's tax numbers and rates,
' copy amounts into gudtIniValue, and finish with subSet_MeisaiArray. Rejection travels back as
' -1, False or a non-empty message string.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.MultiRow
Imports FrmSyCata_Get
Imports H1210MT

Partial Public Class frmH0302MT
    Inherits System.Windows.Forms.Form

    '2008/06 生鮮対応
    ''' <summary>
    ''' Validates the edited grid cell and copies its result into the row arrays. Returns 0 when
    ''' accepted and -1 when rejected. The BUMON case can also return 1.
    ''' </summary>
    Private Function fncCheckSet_MrsValue(ByVal sender As Object, ByVal e As CellValidatingEventArgs) As Integer

        '処理概要：入力値をセットする
        'Return    　：０　：正常
        '            -1　：異常

        Try

            Dim intRow As Integer '行変数
            Dim strMSG As String '
            Dim intKEN As Integer
            Dim strInput As String

            ' intRow is the zero-based grid row; every array access below uses intRow + 1.
            intRow = mrsMeisai.CurrentRow.Index
            strMSG = ""

            ' Arrays indexed by intRow + 1 need Length greater than RowCount. For example,
            ' RowCount 10 with Length 10 grows both arrays to upper bound 15, which leaves room
            ' for the extra grid row added when the last row is filled.
            If gudtMeisai.Length <= mrsMeisai.RowCount Then
                ReDim Preserve gudtMeisai(mrsMeisai.RowCount + 5)
                ReDim Preserve gudtIniValue(mrsMeisai.RowCount + 5)
            End If


            ' Only the catalog column is matched through the template's Name; the other columns
            ' are matched by literal names.
            Select Case mrsMeisai.CurrentCell.Name

                Case Template_F03021.CATALOG.Name
                    strInput = Trim(CStr(e.FormattedValue))
                    ' A blank catalog entry is accepted without touching the row arrays.
                    If String.IsNullOrEmpty(strInput) Then
                        fncCheckSet_MrsValue = 0
                        Exit Function
                    End If
                    ' strSYCATA_NM is written only after a catalog entry is accepted, so
                    ' re-entering the same text skips the lookup and the picker.
                    If gudtMeisai(intRow + 1).strSYCATA_NM = strInput Then 'カタログの値が前の記録と同じだったら、処理をカットする
                        fncCheckSet_MrsValue = 0
                        Exit Function
                    End If

                    ' ReadFor fills gobjSyCata.mudtSYCATA with the matches for the company and
                    ' input, and returns False when there are none. mblnChk_Cancel only hides the
                    ' warning; the entry is still rejected.
                    If Not gobjSyCata.ReadFor(gintIni会社,
                          strInput) Then

                        'ADD-S 2011/03/22 H1210の場合はチェック不要なので処理を抜ける
                        If Not mblnChk_Cancel Then
                            MessageBox.Show("カタログ番号 未登録", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        'ADD-E 2011/03/22
                        fncCheckSet_MrsValue = -1
                        Exit Function
                    End If

                    intKEN = gobjSyCata.mudtSYCATA.Length 'カタログデータの件数
                    '１件の時
                    Dim cataJan As Long = 0
                    ' A single match supplies its JAN directly. Several matches open the picker
                    ' over the whole list, and cancelling it rejects the entry without changing
                    ' the row.
                    If intKEN = 1 Then
                        cataJan = gobjSyCata.mudtSYCATA(0).mlngJAN
                    Else
                        Dim frmCataGet = New mfrmSyCata_Get
                        frmCataGet.Nm = strInput
                        frmCataGet.DataSouse = gobjSyCata.mudtSYCATA.ToList
                        If frmCataGet.ShowDialog = Windows.Forms.DialogResult.OK Then
                            cataJan = frmCataGet.SelectedData.mlngJAN
                        Else
                            Return -1
                        End If
                    End If
                    ' A row keyed by a catalog JAN has its BUMON cell made non-selectable, the
                    ' same as the non-zero JAN path.
                    mrsMeisai(intRow, "BUMON").Selectable = False
                    ' The JAN is passed as text; any negative result rejects the entry before the
                    ' master is read.
                    Dim RetVal = fncCheckJAN_Tool(cataJan.ToString, mblnChk_Cancel)
                    Dim bRes As Boolean = False
                    If RetVal < 0 Then
                        Return -1
                    End If
                    '金額入力時も同じ処理をする
                    With gudtMeisai(intRow + 1)
                        ' bRes is True only when DKIN differs from DKINS and UKIN also differs
                        ' from UKINS. Because And is used here, both comparisons are always
                        ' evaluated.
                        bRes = (.decDKIN <> .decDKINS) And (.decUKIN <> .decUKINS)
                    End With
                    ' When the resolved JAN equals the stored one, the row has no error and bRes
                    ' holds, only the catalog text is recorded. fncCell_JAN is skipped, so master
                    ' values are not reloaded over the row.
                    If gudtMeisai(intRow + 1).lngJAN = cataJan AndAlso
                        gudtMeisai(intRow + 1).intERR = 0 AndAlso
                        bRes = True Then
                        gudtMeisai(intRow + 1).strSYCATA_NM = strInput
                        Return 0
                    End If
                    ' A changed JAN clears EOS unless mblnEOS is set; fncCell_JAN refills EOS from
                    ' the product's mstrKIKAKU when the lookup succeeds.
                    If Not mblnEOS And gudtMeisai(intRow + 1).lngJAN <> cataJan Then
                        mrsMeisai(intRow, "EOS").Value = ""
                    End If
                    strMSG = fncCell_JAN(intRow, cataJan)

                    ' The user has already answered No to this message in fncCell_JAN's Yes/No
                    ' dialog, so the entry is rejected without a second message.
                    If strMSG = gstrMsg仕入先不一致 Then
                        Return -1
                    Else
                        If strMSG <> "" Then
                            ' Any other message is shown unless mblnChk_Cancel or mblnFlagMT1210
                            ' is set; the entry is rejected either way.
                            If Not mblnChk_Cancel And Not mblnFlagMT1210 Then 'mod 2008/06 生鮮対応
                                MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                            Return -1
                        End If
                    End If

                    ' The catalog value is stored only once its product is accepted, so a
                    ' cancelled pick or a rejected product asks again next time.
                    gudtMeisai(intRow + 1).strSYCATA_NM = strInput

                    ' A row marked orange turns GreenYellow and its intERR is cleared, but not
                    ' while lblTyouaiNM is red.
                    If (mrsMeisai.Rows(intRow).Cells(0).Style.BackColor = Color.Orange) _
                        And lblTyouaiNM.BackColor <> Color.Red Then
                        ChageRowColor(intRow, Color.GreenYellow)
                        gudtMeisai(intRow + 1).intERR = 0
                    End If
                    'MaxRowの手前で、上書き
                    '入力値がenterの時
                    If intRow + 1 = mrsMeisai.RowCount And mrsMeisai.RowCount <= gintMAX仕入伝票行 Then
                        '最大行に達していない時
                        mrsMeisai.RowCount += 1
                    End If
                    'ADD-S 2011/03/16 カタログ番号には部門は関係ないので、そのままJANに行く様に変更
                    If mstrNextFocus = "" Then
                        ' Focus moves to KOSU only when no earlier step has already chosen a
                        ' target, so BUMON is passed over.
                        mstrNextFocus = "KOSU"
                    End If
                    'ADD-E 2011/03/16

                Case "JAN"

                    Dim lngJan As Long
                    Dim bRes As Boolean

                    lngJan = 0
                    ' A Nothing value leaves lngJan at 0 and follows the department path. Text
                    ' that is not numeric is rejected with no message.
                    If IsNothing(e.FormattedValue) = False Then

                        If IsNumeric(e.FormattedValue) = True Then
                            lngJan = CLng(e.FormattedValue)
                        Else
                            Return -1
                        End If
                    End If
                    ' JAN 0 makes the row a department row: BUMON becomes selectable, focus
                    ' defaults to BUMON, and the name cell shows gstrMsg部門扱い.
                    If lngJan = 0 Then
                        mrsMeisai(intRow, "BUMON").Selectable = True 'イネーブル
                        If mstrNextFocus = "" Then
                            mstrNextFocus = "BUMON"
                        End If
                        mrsMeisai(intRow, "JAN_NM").Value = gstrMsg部門扱い
                        ' The row had a product before, so its derived cells and all six
                        ' gudtIniValue amounts are cleared. A default record then overwrites the
                        ' row's product data through subSet_MeisaiArray.
                        If 0 < gudtMeisai(intRow + 1).lngJAN Then
                            mrsMeisai(intRow, "BUMON_NM").Value = ""
                            mrsMeisai(intRow, "TAX").Value = ""
                            mrsMeisai(intRow, Template_F03021.CATALOG.CellIndex).Value = String.Empty 'カタログ クリア
                            gudtIniValue(intRow + 1).decDKINN = 0
                            gudtIniValue(intRow + 1).decUKINN = 0
                            gudtIniValue(intRow + 1).decDKIN = 0
                            gudtIniValue(intRow + 1).decUKIN = 0
                            gudtIniValue(intRow + 1).decDKINS = 0
                            gudtIniValue(intRow + 1).decUKINS = 0
                            gobjSYOHN.mudtSYOHN = New clsSYOHN.mclsSYOHN.Data(0) {}
                            subSet_MeisaiArray(intRow, gobjSYOHN.mudtSYOHN(0))
                        End If

                        fncCheckSet_MrsValue = 0
                        Exit Function
                    Else
                        ' Any non-zero JAN locks BUMON, and the JAN must pass fncCheckJAN_Tool
                        ' before the master is read.
                        mrsMeisai(intRow, "BUMON").Selectable = False 'イネーブル
                        Dim RetVal = fncCheckJAN_Tool(lngJan.ToString, mblnChk_Cancel)
                        If RetVal < 0 Then
                            Return -1
                        End If
                    End If
                    '金額入力時も同じ処理をする
                    With gudtMeisai(intRow + 1)
                        bRes = (.decDKIN <> .decDKINS) And (.decUKIN <> .decUKINS)
                    End With
                    ' This is the same shortcut as the catalog case: an unchanged JAN on an
                    ' error-free row with bRes set is accepted without a master reload.
                    If gudtMeisai(intRow + 1).lngJAN = lngJan AndAlso
                        gudtMeisai(intRow + 1).intERR = 0 AndAlso
                        bRes = True Then
                        Return 0
                    End If
                    ' A new JAN also blanks the catalog cell, because the old catalog no longer
                    ' describes the row.
                    If Not mblnEOS And gudtMeisai(intRow + 1).lngJAN <> lngJan Then
                        mrsMeisai(intRow, "EOS").Value = ""
                        mrsMeisai(intRow, Template_F03021.CATALOG.CellIndex).Value = String.Empty 'カタログ クリア
                    End If
                    strMSG = fncCell_JAN(intRow, lngJan)

                    If strMSG = gstrMsg仕入先不一致 Then
                        Return -1
                    Else
                        If strMSG <> "" Then
                            If Not mblnChk_Cancel And Not mblnFlagMT1210 Then 'mod 2008/06 生鮮対応
                                MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                            Return -1
                        End If
                    End If

                    If (mrsMeisai.Rows(intRow).Cells(0).Style.BackColor = Color.Orange) _
                        And lblTyouaiNM.BackColor <> Color.Red Then
                        ChageRowColor(intRow, Color.GreenYellow)
                        gudtMeisai(intRow + 1).intERR = 0
                    End If
                    'MaxRowの手前で、上書き
                    '入力値がenterの時
                    If intRow + 1 = mrsMeisai.RowCount And mrsMeisai.RowCount <= gintMAX仕入伝票行 Then
                        '最大行に達していない時
                        mrsMeisai.RowCount += 1
                    End If

                ' A department entry applies only to rows without a product; it is validated and
                ' stored through fncSet_CellBUMON.
                Case "BUMON"
                    Dim bRes As Boolean

                    '2008/06 生鮮対応
                    If intRow = mrsMeisai.RowCount - 1 AndAlso CInt(e.FormattedValue) = 0 Then
                        ' A zero department on the last grid row is not processed. It returns 1
                        ' when that row's JAN is also 0 and other rows exist, and 0 otherwise. For
                        ' example, with RowCount 3, editing row index 2 with BUMON 0 and JAN 0
                        ' returns 1.
                        If CLng(mrsMeisai(intRow, "JAN").Value) = 0 AndAlso mrsMeisai.RowCount > 1 Then
                            Return 1
                        Else
                            Return 0
                        End If
                    End If
                    ' The shortcut below also requires a non-zero department, so re-entering 0 is
                    ' never accepted through it.
                    With gudtMeisai(intRow + 1)
                        bRes = (.decDKIN <> .decDKINS) And (.decUKIN <> .decUKINS)
                    End With
                    '金額入力時も同じ処理をする
                    If gudtMeisai(intRow + 1).intBUMON = CInt(e.FormattedValue) _
                        AndAlso CInt(e.FormattedValue) <> 0 _
                        AndAlso gudtMeisai(intRow + 1).intERR = 0 _
                        AndAlso bRes = True Then
                        Return 0
                    End If

                    ' fncSet_CellBUMON shows its own message unless mblnChk_Cancel is set, so a
                    ' failure here only returns -1.
                    If fncSet_CellBUMON(intRow, CInt(e.FormattedValue)) = False Then
                        Return -1
                    End If

                    ' The recolouring matches the JAN case, but uses AndAlso.
                    If (mrsMeisai.Rows(intRow).Cells(0).Style.BackColor = Color.Orange) _
                                          AndAlso lblTyouaiNM.BackColor <> Color.Red Then
                        ChageRowColor(intRow, Color.GreenYellow)
                        gudtMeisai(intRow + 1).intERR = 0
                    End If
                    'MaxRowの手前で、上書き
                    '入力値がenterの時
                    If intRow + 1 = mrsMeisai.RowCount AndAlso mrsMeisai.RowCount <= gintMAX仕入伝票行 Then
                        '最大行に達していない時
                        mrsMeisai.RowCount += 1
                    End If

                Case "KOSU"

                    ' Entering KOSU only recomputes the row's line totals from the amounts already
                    ' held in gudtMeisai.
                    subCell_KOSU(intRow, CDec(e.FormattedValue))

                Case "DKIN"

                    '2014/07/28 ADD -S-
                    With gudtMeisai(intRow + 1)
                        ' Where intKIKAKCD6 is 1, only the master cost decDKINN is accepted. A
                        ' mismatch is rejected like any other bad cell, so the cell keeps the edit.
                        If .intKIKAKCD6 = 1 _
                            AndAlso .decDKINN <> CDec(e.FormattedValue) Then 'この商品は商品マスターの原価の価格以外では登録出来ません。
                            strMSG = "この商品は商品マスターの原価の価格以外では登録出来ません。"
                            MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return -1
                        End If
                    End With
                    '2014/07/28 ADD -E-
                    subCell_DKIN(intRow, CDec(e.FormattedValue))

                Case "UKIN"

                    subCell_UKIN(intRow, CDec(e.FormattedValue))

            End Select
            ' Cases that finish without an early return, and cell names that are not listed,
            ' report success.
            Return 0

        Catch ex As System.ApplicationException
            Dim strErrMSG As String
            ' Only ApplicationException is caught here. Other exceptions, such as conversion
            ' failures from CInt or CDec, propagate to the caller. The message shows the raw cell
            ' value between > and < and is also written to the error log under gstrPGMID.
            strErrMSG = "セルの値>" & e.FormattedValue.ToString & "<  " & ex.Message
            MessageBox.Show(strErrMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            'ログを残す
            gobjCommDB.psbログ出力ERR_LOG(gstrPGMID, strErrMSG, Nothing)
            Return -1
        End Try

    End Function
    ''' <summary>
    ''' Looks up the product for the JAN and returns "" on success or the first failing check's
    ''' message otherwise. On success it has filled the name, EOS, BUMON_NM and TAX cells, the row's
    ''' tax numbers and rates, and the gudtIniValue amounts, then stored the record through
    ''' subSet_MeisaiArray.
    ''' </summary>
    Private Function fncCell_JAN(ByVal intMRow As Integer, ByVal lngJan As Long) As String

        '名称：fncCellJAN
        '機能：商品マスター該当JANがあるかどうかのチェック
        '　　　商品マスターの取得
        '返値：エラーメッセージ

        Dim intZEIKBN As Integer
        Dim intDATE As Integer

        Dim intTENCD As Integer

        Dim strBangou As String

        Try
            strBangou = ""

            ' The store code from txtTenpo is part of the product key and is also passed to
            ' fncCheck_Bara.
            intTENCD = fncCheck_CInt(txtTenpo.Text)

            With gobjSYOHN

                ' A one-element key record (company, store, JAN) is filled in by fnc商品_get. A
                ' product with a non-zero mintDELDATE counts as unregistered.
                ReDim .mudtSYOHN(0)
                .mudtSYOHN(0).mintKAISYA = gintIni会社
                .mudtSYOHN(0).mintTENPO = intTENCD
                .mudtSYOHN(0).mlngCD = lngJan

                If .fnc商品_get = True And .mudtSYOHN(0).mintDELDATE = 0 Then

                Else
                    'JANマスターがない時
                    Return gstrMsg商品未登録
                End If

                '-----------------------------------------------------------
                'add start 仮伝票時はあったマスタでも消えている場合の処理 20111018
                mrsMeisai(intMRow, "JAN_NM").Value = .mudtSYOHN(0).mstrNM
                ' Name and EOS are written before the remaining checks, so a later rejection still
                ' leaves them displayed.
                mrsMeisai(intMRow, "EOS").Value = .mudtSYOHN(0).mstrKIKAKU
                '-----------------------------------------------------------

                If Not .mudtSYOHN(0).mintSIIRE = fncCheck_CInt(txtSiire.Text) _
                        And Not mblnChk_Cancel _
                        And gblnDiffSiire Then
                    ' The supplier check runs only when gblnDiffSiire is set and mblnChk_Cancel is
                    ' not. No is the default button, and choosing it returns gstrMsg仕入先不一致, which
                    ' the caller rejects silently; Yes continues.
                    If DialogResult.No = MessageBox.Show(gstrMsg仕入先不一致,
                                                             "確認",
                                                             MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then
                        Return gstrMsg仕入先不一致
                    End If
                End If
                ' The chkItaku state must agree with the product's mintITAK in both directions.
                If chkItaku.Checked = True Then
                    If .mudtSYOHN(0).mintITAK = 0 Then '0:非委託 1:委託
                        Return "委託商品ではありません。 登録出来ません。"
                    End If
                Else
                    If .mudtSYOHN(0).mintITAK = 1 Then '0:非委託 1:委託
                        Return "委託商品です。 登録出来ません。"
                    End If
                End If


                '一個扱い　商品コントロールの個数チェック
                If .mudtSYOHN(0).mintSETKUB = 1 Then
                    ' Products with mintSETKUB 1 must also pass fncCheck_Bara, whose non-empty
                    ' result is returned as the message.
                    strBangou = fncCheck_Bara(intTENCD, lngJan)
                    If strBangou <> "" Then
                        Return strBangou
                    End If
                End If

                '部門マスタより取得
                gobjBumon.mudtBUMON = New clsBUMON.mclsBUMON.Data(0) {}
                ' The department comes from the product's mintBUMON and supplies BUMON_NM and,
                ' when needed, the tax class.
                gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
                gobjBumon.mudtBUMON(0).mintCD = .mudtSYOHN(0).mintBUMON
                If Not gobjBumon.fnc部門_get Then
                    Return gstrMsg部門未登録
                End If

                mrsMeisai(intMRow, "BUMON_NM").Value = gobjBumon.mudtBUMON(0).mstrNM

                '税区分
                If .mudtSYOHN(0).mintSIRTAX = 9 Then
                    ' A product class of 9 takes the department's class. For example, product 9
                    ' with department 0 resolves to 0.
                    intZEIKBN = gobjBumon.mudtBUMON(0).mintSIRTAX
                Else
                    intZEIKBN = .mudtSYOHN(0).mintSIRTAX
                End If

                '総額表示は非課税のみの処理となる
                If lblSOUGAKU.Text.Trim <> "" And
                        intZEIKBN <> 2 Then
                    ' While lblSOUGAKU has text, every class except 2 becomes 1. For example, 0
                    ' becomes 1 and 2 stays 2.
                    intZEIKBN = 1
                End If

                Dim strTaxNoD As String = ""

                '日付
                intDATE = fncCheck_CInt(txtDDate.Text)

                '税率
                With gudtMeisai(intMRow + 1)

                    ' A negative rate from GetTaxRate is treated as a missing tax-master entry.
                    ' The No1 rate is checked before the D rate.
                    .intTAXNO = gobjSYOHN.mudtSYOHN(0).EffectiveTaxNo1
                    .decTAXRATE = GetTaxRate(TaxNo.No1, gobjSYOHN.mudtSYOHN(0), intDATE)
                    If .decTAXRATE < 0 Then
                        Return "税マスターに該当の売上税コードが在りません"
                    End If

                    .intTAXNO_D = gobjSYOHN.mudtSYOHN(0).EffectiveTaxNoD
                    .decTAXRATE_D = GetTaxRate(TaxNo.D, gobjSYOHN.mudtSYOHN(0), intDATE)
                    If .decTAXRATE_D < 0 Then
                        Return "税マスターに該当の仕入税コードが在りません"
                    End If
                    ' With MultipleTax 1, the D rate is appended after a space, right-aligned to
                    ' width 2 and followed by %.
                    If gobjCommDB.MultipleTax = 1 Then strTaxNoD = String.Format(" {0,2}%", .decTAXRATE_D)

                End With

                'TAX
                Select Case intZEIKBN
                    ' Class 0 takes DKINN/UKINN from the product's DKIN/UKIN; classes 1 and 2 take
                    ' them from DKINS/UKINS. Any other class returns gstrMsg税区分不正 before amounts
                    ' are stored.
                    Case 0 '総額計算の外税は、あり得ない。定数が同じだから

                        mrsMeisai(intMRow, "TAX").Value = "外税" & strTaxNoD
                        gudtIniValue(intMRow + 1).decDKINN = .mudtSYOHN(0).mdecDKIN
                        gudtIniValue(intMRow + 1).decUKINN = .mudtSYOHN(0).mdecUKIN

                    Case 1

                        mrsMeisai(intMRow, "TAX").Value = "内税" & strTaxNoD

                        'COMPのため金額セット
                        gudtIniValue(intMRow + 1).decDKINN = .mudtSYOHN(0).mdecDKINS
                        gudtIniValue(intMRow + 1).decUKINN = .mudtSYOHN(0).mdecUKINS

                    Case 2

                        mrsMeisai(intMRow, "TAX").Value = "非課税"

                        'COMPのため金額セット
                        gudtIniValue(intMRow + 1).decDKINN = .mudtSYOHN(0).mdecDKINS
                        gudtIniValue(intMRow + 1).decUKINN = .mudtSYOHN(0).mdecUKINS

                    Case Else

                        Return gstrMsg税区分不正

                End Select


                'COMPのため金額セット
                gudtIniValue(intMRow + 1).decDKIN = .mudtSYOHN(0).mdecDKIN
                ' All four master amounts are copied whatever the tax class, so gudtIniValue keeps
                ' both column sets.
                gudtIniValue(intMRow + 1).decUKIN = .mudtSYOHN(0).mdecUKIN
                gudtIniValue(intMRow + 1).decDKINS = .mudtSYOHN(0).mdecDKINS
                gudtIniValue(intMRow + 1).decUKINS = .mudtSYOHN(0).mdecUKINS

                '税区分
                .mudtSYOHN(0).mintSIRTAX = intZEIKBN

                '配列に保存
                subSet_MeisaiArray(intMRow, .mudtSYOHN(0))

            End With

            ' Before this point the resolved class has been written back to mintSIRTAX, so
            ' subSet_MeisaiArray stores the class that was actually used.
            Return ""

        Catch ex As System.ApplicationException
            strBangou = "セルの値>" & lngJan.ToString & "<  " & ex.Message
            MessageBox.Show(strBangou, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            'ログを残す
            gobjCommDB.psbログ出力ERR_LOG(gstrPGMID, strBangou, Nothing)
            ' The caller receives ex.Message and handles it like any other rejection message.
            fncCell_JAN = ex.Message
        End Try

    End Function
    ''' <summary>
    ''' Builds a product record with no JAN from the department for intBUMON. The checks do not stop
    ''' early: each failing check overwrites strMSG, the TAX cell and the record are still filled,
    ''' and only the last message is shown before False is returned.
    ''' </summary>
    Private Function fncSet_CellBUMON(ByVal intMRow As Integer, ByVal intBUMON As Integer) As Boolean

        '返値：TRUE:正常
        '　　　FALSE:異常

        Dim intZEIKBN As Integer
        Dim strMSG As String = ""
        Dim intDATE As Integer

        gobjBumon.mudtBUMON = New clsBUMON.mclsBUMON.Data(0) {}

        gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
        gobjBumon.mudtBUMON(0).mintCD = intBUMON
        If gobjBumon.fnc部門_get = True Then
            ' The chkItaku state must agree with the department's mintIKUBN.
            If chkItaku.Checked = True AndAlso gobjBumon.mudtBUMON(0).mintIKUBN = 0 Then '0:非委託 1:委託
                strMSG = "委託商品ではありません。 登録出来ません。"
            ElseIf chkItaku.Checked = False AndAlso gobjBumon.mudtBUMON(0).mintIKUBN = 1 Then '0:非委託 1:委託
                strMSG = "委託商品です。 登録出来ません。"
            Else

                mrsMeisai(intMRow, "BUMON_NM").Value = gobjBumon.mudtBUMON(0).mstrNM

                '総額表示は非課税のみの処理となる
                If lblSOUGAKU.Text.Trim <> "" And
                        gobjBumon.mudtBUMON(0).mintSIRTAX <> 2 Then
                    ' While lblSOUGAKU has text, every department class except 2 becomes 1, the
                    ' same rule as in fncCell_JAN.
                    intZEIKBN = 1
                Else
                    intZEIKBN = gobjBumon.mudtBUMON(0).mintSIRTAX
                End If
            End If

        Else
            strMSG = gstrMsg部門未登録
        End If

        ' The new record carries only department data: tax class, department code, consignment
        ' flag and tax numbers.
        gobjSYOHN.mudtSYOHN = New clsSYOHN.mclsSYOHN.Data(0) {}

        '税区分
        gobjSYOHN.mudtSYOHN(0).mintSIRTAX = intZEIKBN
        gobjSYOHN.mudtSYOHN(0).mintBUMON = gobjBumon.mudtBUMON(0).mintCD
        '委託
        gobjSYOHN.mudtSYOHN(0).mintITAK = gobjBumon.mudtBUMON(0).mintIKUBN

        'ADD-S 2009/05/14 消費税率対応
        gobjSYOHN.mudtSYOHN(0).EffectiveTaxNo1 = gobjBumon.mudtBUMON(0).EffectiveTaxNo1
        gobjSYOHN.mudtSYOHN(0).EffectiveTaxNoD = gobjBumon.mudtBUMON(0).EffectiveTaxNoD
        'ADD-E 2009/05/14

        'COMPのため金額セット
        gobjSYOHN.mudtSYOHN(0).mdecDKIN = gudtMeisai(intMRow + 1).decDKIN
        ' The amounts come from the row's current values, not from a master, so a department row
        ' keeps the prices already entered.
        gobjSYOHN.mudtSYOHN(0).mdecDKINS = gudtMeisai(intMRow + 1).decDKINS
        gobjSYOHN.mudtSYOHN(0).mdecUKIN = gudtMeisai(intMRow + 1).decUKIN
        gobjSYOHN.mudtSYOHN(0).mdecUKINS = gudtMeisai(intMRow + 1).decUKINS


        'TAX

        Dim strTaxNoD As String = ""

        intDATE = fncCheck_CInt(txtDDate.Text)
        With gudtMeisai(intMRow + 1)


            .intTAXNO = gobjSYOHN.mudtSYOHN(0).EffectiveTaxNo1
            .decTAXRATE = GetTaxRate(TaxNo.No1, gobjSYOHN.mudtSYOHN(0), intDATE)
            If .decTAXRATE < 0 Then
                strMSG = "税マスターに該当の売上税コードが在りません"
            End If

            .intTAXNO_D = gobjSYOHN.mudtSYOHN(0).EffectiveTaxNoD
            .decTAXRATE_D = GetTaxRate(TaxNo.D, gobjSYOHN.mudtSYOHN(0), intDATE)
            If .decTAXRATE_D < 0 Then
                strMSG = "税マスターに該当の仕入税コードが在りません"
            End If
            If gobjCommDB.MultipleTax = 1 Then strTaxNoD = String.Format(" {0,2}%", .decTAXRATE_D)


            ' The TAX cell follows the resolved class; a class outside 0 to 2 sets gstrMsg税区分不正.
            Select Case gobjSYOHN.mudtSYOHN(0).mintSIRTAX
                Case 0
                    mrsMeisai(intMRow, "TAX").Value = "外税" & strTaxNoD
                Case 1
                    mrsMeisai(intMRow, "TAX").Value = "内税" & strTaxNoD
                Case 2
                    mrsMeisai(intMRow, "TAX").Value = "非課税"
                Case Else
                    strMSG = gstrMsg税区分不正
            End Select

        End With

        ' Any message from the steps above causes a rejection, and gudtIniValue and the row arrays
        ' are left untouched.
        If strMSG <> "" Then
            If Not mblnChk_Cancel Then
                MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return False
        End If

        'COMPのため金額セット
        gudtIniValue(intMRow + 1).decDKINN = gudtMeisai(intMRow + 1).decDKINN
        ' DKINN/UKINN are kept from the row itself, while the other four amounts are taken from
        ' the record, which holds the same row values.
        gudtIniValue(intMRow + 1).decUKINN = gudtMeisai(intMRow + 1).decUKINN
        gudtIniValue(intMRow + 1).decDKIN = gobjSYOHN.mudtSYOHN(0).mdecDKIN
        gudtIniValue(intMRow + 1).decUKIN = gobjSYOHN.mudtSYOHN(0).mdecUKIN
        gudtIniValue(intMRow + 1).decDKINS = gobjSYOHN.mudtSYOHN(0).mdecDKINS
        gudtIniValue(intMRow + 1).decUKINS = gobjSYOHN.mudtSYOHN(0).mdecUKINS

        '配列に保存
        subSet_MeisaiArray(intMRow, gobjSYOHN.mudtSYOHN(0))

        Return True

    End Function
    ''' <summary>
    ''' Stores decKOSU and recomputes the row's six line totals, each being a unit amount times
    ''' decKOSU passed to fncRound with 0 and gintRound原価 or gintRound売価. For example, decDKIN 12.5
    ''' with decKOSU 3 passes 37.5 to fncRound.
    ''' </summary>
    Private Sub subCell_KOSU(ByVal intMRow As Integer, ByVal decKOSU As Decimal)

        Dim intR As Integer

        ' intR is the array index, one above the grid row.
        intR = intMRow + 1


        'COMPのため金額セット
        gudtMeisai(intR).decKOSU = decKOSU

        '原価明細計
        gudtMeisai(intR).decDKEI = fncRound(gudtMeisai(intR).decDKIN * gudtMeisai(intR).decKOSU, 0, gintRound原価)
        ' The S total uses DKINS with the same rounding mode as DKEI.
        gudtMeisai(intR).decDKEIS = fncRound(gudtMeisai(intR).decDKINS * gudtMeisai(intR).decKOSU, 0, gintRound原価)
        '売価明細計
        gudtMeisai(intR).decUKEI = fncRound(gudtMeisai(intR).decUKIN * gudtMeisai(intR).decKOSU, 0, gintRound売価)
        ' The UKIN-based totals round with gintRound売価.
        gudtMeisai(intR).decUKEIS = fncRound(gudtMeisai(intR).decUKINS * gudtMeisai(intR).decKOSU, 0, gintRound売価)

        '現価明細計
        gudtMeisai(intR).decDKEIN = fncRound(gudtMeisai(intR).decDKINN * gudtMeisai(intR).decKOSU, 0, gintRound原価)
        ' The N totals use the DKINN/UKINN values held in gudtMeisai, each with the rounding mode
        ' of its column.
        gudtMeisai(intR).decUKEIN = fncRound(gudtMeisai(intR).decUKINN * gudtMeisai(intR).decKOSU, 0, gintRound売価)

    End Sub
End Class
