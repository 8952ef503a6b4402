' Looks up master codes and slips through modal selection dialogs and shared data objects, then
' fills this form's text boxes and MultiRow detail grid. Each lookup writes key fields into a
' shared global object (gobjSITZ, gobjIDOTZ or gobjHACY) and then calls that object's check or
' read method, so the key must be set first and each call overwrites the previous key. A transfer
' slip is loaded in this order: count check, last-sequence read, data read, then display. The
' display step copies the slip's header into the purchase slip key and pulls in the linked order
' data. Grid editing handlers limit which keystrokes numeric cells accept.
Imports GrapeCity.Win.MultiRow

Partial Public Class frmH0302MT
	Inherits System.Windows.Forms.Form

#Region "マスタを取得"
	''' <summary>
	''' マスタを取得
	''' </summary>
	''' <param name="intMaster">マスタ番号</param>
	''' <param name="lblNM">用途名称（省略可）</param>
	''' <returns>取得マスタコード</returns>
	Private Function fnc検索ByMasterGet(intMaster As Integer,
										   Optional lblNM As Label = Nothing) As Long


		' The result stays -1 unless the dialog reports a selection through mblnOutFlag.
		fnc検索ByMasterGet = -1

		With gFrmMs_Get

			' gFrmMs_Get is a shared dialog that keeps its field values between calls, so both
			' condition sets are cleared first. Without this, a range left by an earlier master
			' would carry over.
			.mblnInCond1_Flag = False
			.mstrInCond1_Name = ""
			.mlngInCond1_From = 0
			.mlngInCond1_To = 0

			.mblnInCond2_Flag = False
			.mstrInCond2_Name = ""
			.mlngInCond2_From = 0
			.mlngInCond2_To = 0

			' A negative number opens the same master as its absolute value, and the sign survives
			' in intMaster for the post-selection switch. For example, -14 opens master 14 and
			' then takes the Case -14 branch.
			If intMaster < 0 Then
				.mintInMaster = intMaster * -1
			Else
				.mintInMaster = intMaster
			End If

			.mintInKaisya = gintIni会社

			' Only masters 3, 5 and 8 get a range condition. Every other master opens with no
			' condition.
			Select Case .mintInMaster
				Case 3                  '店舗マスタ
					.mblnInCond1_Flag = True
					.mstrInCond1_Name = mXml画面定義.XmlTENPO & ":"
					.mlngInCond1_From = 0
					.mlngInCond1_To = 999
				Case 5                  '分類マスタ
					.mblnInCond1_Flag = True
					.mstrInCond1_Name = "分類" & ":"
					.mlngInCond1_From = 0
					.mlngInCond1_To = 9999
				Case 8                  '仕入先マスタ
					.mblnInCond1_Flag = True
					.mstrInCond1_Name = mXml画面定義.XmlSIIRE & ":"
					.mlngInCond1_From = 1
					.mlngInCond1_To = 999999

			End Select
			' Cond2 is cleared above and set nowhere in this method, so here only the 500 height
			' can apply.
			If .mblnInCond1_Flag Then
				.Height = 500
				If .mblnInCond2_Flag Then
					.Height = 525
				End If
			End If

		End With

		' Cancel is allowed only while the dialog is open, and the flag is reset right after it
		' closes.
		mblnChk_Cancel = True           'キャンセル許可
		gFrmMs_Get.ShowDialog()     'マスタ参照
		Me.Refresh()                    'この画面を更新
		mblnChk_Cancel = False

		With gFrmMs_Get
			If .mblnOutFlag Then
				' This switches on the signed caller value, not on mintInMaster.
				Select Case intMaster
					Case -14 '発注先マスタ
						' For -14 the selected code goes into CntHP.mcntHP_NAME(8), and the
						' person-in-charge lookup then runs.
						CntHP.mcntHP_NAME(8) = .mlngOutCD.ToString
						Call subTANTO_Get(True)
					' Master 5 leaves focus where it is. Every other master except -14 moves focus
					' to the next control.
					Case 5 '分類マスタ
					Case Else
						Call Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
				End Select

				fnc検索ByMasterGet = .mlngOutCD
				If lblNM IsNot Nothing Then
					lblNM.Text = .mstrOutNM.TrimEnd()
				End If
			End If
		End With

	End Function
#End Region

#Region "仕入伝票の該当伝票数を返す"
	''' <summary>
	''' 仕入伝票の該当伝票数を返す
	''' </summary>
	''' <param name="blnFullKey">  false:SDATE・DDATE以外の項目 True:全項目</param>
	''' <returns>該当伝票数</returns>
	''' <remarks></remarks>
	Private Function fncGetDenpCount(blnFullKey As Boolean) As Integer
		Dim intKUBN As Integer
		Dim intSDATE As Integer
		Dim intDDATE As Integer
		' The combo index maps to a category code. Indices 0–3 give 1–4, and later indices are
		' shifted by 6, so index 4 gives 11 and index 5 gives 12.
		intKUBN = cboKUBUN.SelectedIndex + 1
		intSDATE = fncCheck_CInt(txtSDate.Text)
		intDDATE = fncCheck_CInt(txtDDate.Text)

		If intKUBN > 4 Then intKUBN = intKUBN + 6

		With gobjSITZ
			.mintKaisya = gintIni会社

			With .mudtKey
				.intKAISYA = gintIni会社
				' With blnFullKey False, both dates go into the key as 0, so only the other fields
				' identify the slip.
				.intS_DATE = CInt(IIf(blnFullKey, intSDATE, 0))
				.intTENPO = fncCheck_CInt(txtTenpo.Text)
				.intKUBN = intKUBN
				.intSIIRE = fncCheck_CInt(txtSiire.Text)
				.intDDATE = CInt(IIf(blnFullKey, intDDATE, 0))
				.intDENP = fncCheck_CInt(txtDenp.Text)
				' For category 2 or 12, a store code from 800 to 899 is cut to its last two
				' digits. For example, 812 becomes 12.
				If (intKUBN = 2 Or intKUBN = 12) And .intTENPO \ 100 = 8 Then
					.intTENPO = .intTENPO Mod 100
				End If
			End With
			'チェック
			Return .FncSITZ_Check_SEQ()
		End With

	End Function
#End Region

#Region "発注書きデータ取得"
	''' <summary>
	''' 発注書きデータを取得する
	''' </summary>
	Private Function GetHacyuData() As String

		Dim blnRead As Boolean = False
		Dim intMitsuDenp As Integer
		Dim intHacyuDenp As Integer
		Dim strHacyu As String = ""

		intHacyuDenp = 0
		' Both arrays are sized from gudtMeisai, so their indices match the detail rows. Index 0
		' stays unused because the loop starts at 1.
		ReDim gudtHACY_Key(gudtMeisai.Length)
		ReDim gudtHACY_M(gudtMeisai.Length)

		For intMitsuDenp = 1 To (gudtMeisai.Length - 1)
			' A row is looked up only when its order date, order number and order line are all
			' positive.
			If gudtMeisai(intMitsuDenp).intHSDate > 0 And gudtMeisai(intMitsuDenp).intHDenp > 0 And gudtMeisai(intMitsuDenp).intHGyo > 0 Then
				With gobjHACY
					.mintKaisya = gintIni会社
					With .mudtKey
						.intKAISYA = gintIni会社
						.intS_DATE = gudtMeisai(intMitsuDenp).intHSDate
						.intTENPO = 0
						.intKUBN = 1
						.intSIIRE = 0
						.intDENP = gudtMeisai(intMitsuDenp).intHDenp
						' The line number is passed separately from the key, so only that order
						' line is requested.
						blnRead = gobjHACY.FncHACYU_DATA_Get(gudtMeisai(intMitsuDenp).intHGyo)
						' Results are stored only when the read succeeds and returns exactly one
						' line.
						If blnRead = True And gobjHACY.mintM_Raed_Max = 1 Then
							gudtHACY_Key(intMitsuDenp) = gobjHACY.mudtKey
							gudtHACY_M(intMitsuDenp) = gobjHACY.mudtM(1)
							' The first order number found is kept. Any later row pointing to a
							' different number adds " 他". For example, rows linking to 105, 105
							' and 107 give "105 他".
							If intHacyuDenp = 0 Then
								intHacyuDenp = gobjHACY.mudtKey.intDENP
							End If
							If intHacyuDenp <> gobjHACY.mudtKey.intDENP Then
								strHacyu = " 他"
							End If
						End If
					End With
				End With
			End If
		Next

		' An empty string means no detail row produced a single-line read.
		If intHacyuDenp = 0 Then
			Return ""
		Else
			Return intHacyuDenp.ToString & strHacyu
		End If

	End Function
#End Region

#Region "マルチロー画面へ書き込む"

	Private Sub mrsMeisai_EditingControlShowing(sender As Object, e As EditingControlShowingEventArgs) Handles mrsMeisai.EditingControlShowing
		'イベントハンドラを一度削除してから追加する
		If e.Control Is Nothing Then
			Exit Sub
		End If
		' The editing control may be reused, so each handler is removed before it is added.
		' Otherwise it could be attached again on every edit and fire more than once.
		RemoveHandler e.Control.KeyDown, AddressOf EditingControl_KeyDown
		AddHandler e.Control.KeyDown, AddressOf EditingControl_KeyDown
		RemoveHandler e.Control.DoubleClick, AddressOf EditingControl_DoubleClick
		AddHandler e.Control.DoubleClick, AddressOf EditingControl_DoubleClick
		' The keystroke filter is attached only while a numeric cell is being edited.
		If TypeOf mrsMeisai.CurrentCell Is GrapeCity.Win.MultiRow.NumericUpDownCell Then
			RemoveHandler e.Control.KeyPress, AddressOf EditingControl_KeyPress
			AddHandler e.Control.KeyPress, AddressOf EditingControl_KeyPress
		End If
	End Sub
	''' <summary>
	''' Backspace and Enter always pass through. A minus sign is blocked when the cell allows no
	''' negatives, and a decimal point is blocked when it allows no decimals. Any other key is
	''' blocked when the integer part of the current text has more digits than the Maximum.
	''' </summary>
	Private Sub EditingControl_KeyPress(sender As Object, e As KeyPressEventArgs)
		Dim clsValue As NumericUpDownCell = CType(mrsMeisai.CurrentCell, NumericUpDownCell)
		Dim ctlControl As Windows.Forms.Control
		Dim data As String
		Dim idx As Integer
		Select Case e.KeyChar
			Case ControlChars.Back
			Case ControlChars.Cr
			Case "-"c
				If clsValue.Minimum >= 0 Then
					e.Handled = True
				End If
			Case "."c
				If clsValue.DecimalPlaces = 0 Then
					e.Handled = True
				End If
			Case Else
				'数値のみの場合、小数点以下を除外して桁数を数える
				ctlControl = CType(sender, Windows.Forms.Control)
				If ctlControl.Text IsNot Nothing Then
					data = ctlControl.Text
					idx = data.IndexOf("."c)
					If idx >= 0 Then
						data = data.Substring(0, idx)
					End If
					data = data.Replace(",", "")
					If Len(data) > clsValue.Maximum.ToString.Length Then
						e.Handled = True
					End If
				End If
		End Select
	End Sub

	''' <summary>
	''' The gradient is turned off so the flat colour shows. The disabled back colour is set too, so
	''' disabled cells match the rest of the row.
	''' </summary>
	Private Sub ChageRowColor(intMRow As Integer, color As Color)

		For Each cell As GrapeCity.Win.MultiRow.Cell In mrsMeisai.Rows(intMRow).Cells
			cell.Style.GradientStyle = GradientStyle.None
			cell.Style.BackColor = color
			cell.Style.DisabledBackColor = color
		Next cell

	End Sub

	''' <summary>
	''' 文字色を設定する
	''' </summary>
	''' <param name="intMRow"></param>
	Private Sub SetForeColor(intMRow As Integer)
		For Each cell As GrapeCity.Win.MultiRow.Cell In mrsMeisai.Rows(intMRow).Cells
			If TypeOf cell Is GrapeCity.Win.MultiRow.NumericUpDownCell Then
				' Only numeric cells are recoloured: red when negative, black for zero or
				' positive.
				If CDec(cell.Value) < 0 Then
					cell.Style.ForeColor = Color.Red
				Else
					cell.Style.ForeColor = Color.Black
				End If
			End If
		Next
	End Sub
#End Region
#Region "発注書きデータの作成"
	Private Function Make発注Data(intHacyuDenp As Integer, _
									   enmMode As 処理Mode) As String
		Dim intMRow As Integer

		'明細数と発注書きの数が合わない場合のために、
		If enmMode = 処理Mode.新規 Then
			ReDim gobjHACY.mudtM(gudtMeisai.Length)
		Else
			ReDim Preserve gobjHACY.mudtM(gudtMeisai.Length)
		End If

		With gobjHACY
			' 800 is added to the store code for the order record. For example, store 12 gives
			' 812, which the \100 = 8 checks elsewhere reverse.
			.mudtKey.intTENPO = fncCheck_CInt(txtTenpo.Text) + 800    '発注データ
			.mudtKey.intS_DATE = fncCheck_CInt(txtSDate.Text)
			.mudtKey.intKUBN = 2
			.mudtKey.intSIIRE = fncCheck_CInt(txtSiire.Text)
			.mudtKey.intDENP = intHacyuDenp           '発注伝番
			For intMRow = 1 To mrsMeisai.RowCount - 1
				.mudtM(intMRow).intchkDelete = gudtMeisai(intMRow).intchkDelete
				.mudtM(intMRow).intLine = intMRow
				.mudtM(intMRow).intNDATE = 0

				.mudtM(intMRow).lngTANTO = fncCheck_CLng(txtTanto.Text)
				.mudtM(intMRow).intITAK = gudtMeisai(intMRow).intITAK
				.mudtM(intMRow).intMAKER = gudtMeisai(intMRow).intMAKER
				.mudtM(intMRow).intBUMON = gudtMeisai(intMRow).intBUMON
				.mudtM(intMRow).lngJAN = gudtMeisai(intMRow).lngJAN
				.mudtM(intMRow).intTOKUBAI = gudtMeisai(intMRow).intTOKUBAI

				.mudtM(intMRow).intHAKUBN = gint発注区分
				.mudtM(intMRow).intHAHOU = gint発注方法
				.mudtM(intMRow).intTAXKUBN = gudtMeisai(intMRow).intTAXKUBN

				.mudtM(intMRow).decKOSU = gudtMeisai(intMRow).decKOSU
				.mudtM(intMRow).intIRISUU = 0
				.mudtM(intMRow).decUKIN = gudtMeisai(intMRow).decUKIN
				.mudtM(intMRow).decUKINS = gudtMeisai(intMRow).decUKINS
				.mudtM(intMRow).decDKIN = gudtMeisai(intMRow).decDKIN
				.mudtM(intMRow).decDKINS = gudtMeisai(intMRow).decDKINS
				.mudtM(intMRow).intKIKAKCD6 = gudtMeisai(intMRow).intKIKAKCD6

				'仕入伝票行が０（仕入伝票に書かれていない品名である）なら仕入伝票関連項目はブランクにする.V3.04
				If gudtMeisai(intMRow).intGYO = 0 Then
					.mudtM(intMRow).intSIDATE = 0
					.mudtM(intMRow).decSIKOSU = 0
					.mudtM(intMRow).intSIDENP = 0
					.mudtM(intMRow).intSENDDATE = 0
					.mudtM(intMRow).strMEMO2 = " "
				End If
			Next intMRow

			.mudtM(1).strMEMO1 = RTrim(txtBiko.Text)
			.mintTNMTNO = gintIni端末
			.mlngTANTO = fncCheck_CLng(txtTanto.Text)
			.mintKaisya = gintIni会社
			.mstrPGMID = gstrPGMID
			.mintM_udt_Max = mrsMeisai.RowCount - 1
			.mintM_Raed_Max = gintReadMax

		End With

		' The result is left in gobjHACY; the string return carries nothing.
		Return ""

	End Function
#End Region

#Region "伝票選択　PG"

	Private Function 検索_移動FrmDENP_GET() As Boolean

		'参照ボタンが押されました
		'   伝票選択画面を呼び出し
		'*****************************

		Dim intTENPOin As Integer
		Dim intTENPO As Integer
		intTENPO = fncCheck_CInt(txtTenpo.Text)
		' The store sent to the dialog is offset in the opposite direction from the store entered.
		' 12 gives 812, and 812 gives 12.
		intTENPOin = intTENPO + 800
		If intTENPO \ 100 = 8 Then
			intTENPOin = intTENPO Mod 100
		End If

		With mobjDENP_Get
			.mcnnMate = gobjCommDB.mcnnMate   '共通DBコネクション設定
			.gintInMode = 1

			.gintInDenpNo = 38 '移動伝票
			.gintInIKaisya = gintIni会社
			.gintIn区分 = 1
			.gintIn処理日付 = 0
			.gintIn伝票日付 = 0
			.gintIn店舗 = fncCheck_CInt(txtTenpo.Text)
			.glngIn担当者 = 0
			.gintIn伝票番号 = 0
			.gintIn店舗in = intTENPOin

		End With

		mobjDENP_Get.ShowDialog()

		' Only a confirmed selection fills the text boxes and the transfer key, including the
		' sequence in intSEQ, which the later reads rely on.
		If mobjDENP_Get.gblnOutFlag = True Then
			With mobjDENP_Get
				' The format pattern inserts slashes into the eight-digit integer.
				txtSDate.Text = Format(.gintOut処理日付, "0000/00/00")
				txtDDate.Text = Format(.gintOut伝票日付, "0000/00/00")
				txtTenpo.Text = .gintOut店舗.ToString
				txtDenp.Text = .gintOut伝票番号.ToString
			End With
			With gobjIDOTZ
				.mintKaisya = gintIni会社
				With .mudtKey
					.intKAISYA = gintIni会社
					.intS_DATE = mobjDENP_Get.gintOut処理日付
					.intTENPO = mobjDENP_Get.gintOut店舗
					.intKUBN = mobjDENP_Get.gintOut区分
					.intDDATE = mobjDENP_Get.gintOut伝票日付
					.intDENP = mobjDENP_Get.gintOut伝票番号
					.intSEQ = mobjDENP_Get.gintOut連番
				End With
				検索_移動FrmDENP_GET = True
			End With
		Else
			検索_移動FrmDENP_GET = False
		End If
		Me.Refresh()

	End Function

	Private Function GetIdoDenpCount(blnFullKey As Boolean) As Integer
		Dim intDDATE As Integer
		intDDATE = fncCheck_CInt(txtDDate.Text)

		With gobjIDOTZ
			.mintKaisya = gintIni会社
			With .mudtKey
				.intKAISYA = gintIni会社
				.intS_DATE = fncCheck_CInt(txtSDate.Text)
				.intTENPO = fncCheck_CInt(txtTenpo.Text)
				.intKUBN = 1
				' Category is fixed at 1. When blnFullKey is False, the slip date goes in as 0.
				.intDDATE = CInt(IIf(blnFullKey, intDDATE, 0))
				.intDENP = fncCheck_CInt(txtDenp.Text)
			End With
			Return .FncIdotz_Check_SEQ()
		End With
	End Function

	''' <summary>
	''' 移動伝票データを取得する。
	''' </summary>
	''' <param name="blnFullKey">  false:DDATE以外の項目 True:全項目</param>
	''' <returns>True:取得成功 False:取得失敗</returns>
	''' <remarks></remarks>
	Private Function fncGet_1移動伝票(blnFullKey As Boolean) As Boolean
		Dim msg As String = ""

		fncGet_1移動伝票 = False
		Dim intData As Integer
		intData = GetIdoDenpCount(blnFullKey)

		' Exactly one matching slip is required. A negative count means the check failed, 0 means
		' none was found, and more than 1 means the user must choose one with F11.
		If intData < 0 Then msg = "伝票番号のチェック エラー。"
		If intData = 0 Then msg = "この移動伝票はありません。"
		If intData > 1 Then msg = "この移動伝票は複数あります。  F11 検索 で選択して下さい。"
		If msg <> "" Then
			msg = msg & vbCrLf & "     処理を中止します"
			MessageBox.Show(msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
		End If

		' The data read runs only when the last-sequence read succeeds, and its result becomes the
		' return value.
		fncGet_1移動伝票 = gobjIDOTZ.FncIdotz_SEQ_Get()      '指定伝票番号の最終枝番を読み込む
		If fncGet_1移動伝票 Then
			fncGet_1移動伝票 = gobjIDOTZ.FncIdotz_DATA_Get()      '1移動伝票データの読み込み
		End If

	End Function
	''' <summary>
	''' 移動伝票データ→画面へ表示
	''' </summary>
	''' <remarks></remarks>
	Private Sub sub表示_1移動伝票()
		Dim intKUBN, intTENPO As Integer
		Dim msg As String = ""
		intKUBN = cboKUBUN.SelectedIndex + 1
		intTENPO = fncCheck_CInt(txtTenpo.Text)
		' This uses the same combo-to-category mapping as fncGetDenpCount.
		If intKUBN > 4 Then intKUBN = intKUBN + 6

		With gobjSITZ
			.mintKaisya = gintIni会社
			With .mudtKey
				.intKAISYA = gintIni会社
				.intS_DATE = fncCheck_CInt(txtSDate.Text)
				.intTENPO = intTENPO
				.intKUBN = intKUBN
				.intSIIRE = CInt(gobjIDOTZ.mudtM(1).decBUDUMI_PKIN) '移動伝票の場合は分類コードを入れる。
				.intDDATE = fncCheck_CInt(txtDDate.Text)
				.intDENP = fncCheck_CInt(txtDenp.Text)
			End With

			' For a store from 800 upward, the purchase slip is read with the full key and shown
			' directly, with no order lookup. Store 812, for example, shows "店舗 12 へ移動".
			If intTENPO >= 800 Then
				'800番台は移動先店舗コード
				If fncGet_1仕入伝票(True) Then
					sub表示_1仕入伝票()
				End If
				lbl移動先店舗.Text = "店舗 " & (intTENPO Mod 100).ToString & " へ移動"
				lbl移動先店舗.Visible = True
				Exit Sub
			Else
				lbl移動先店舗.Visible = False
			End If

			With gobjHACY
				.mintKaisya = gintIni会社
				With .mudtKey
					.intKAISYA = gintIni会社
					.intS_DATE = gobjIDOTZ.mudtKey.intS_DATE
					.intTENPO = gobjIDOTZ.mudtKey.intTENPO
					.intKUBN = 2
					.intSIIRE = CInt(gobjIDOTZ.mudtM(1).decBUDUMI_PKIN)
					.intDENP = CInt(gobjIDOTZ.mudtM(1).decBUDUMI_KIN)
					If gobjHACY.FncHACYU_DATA_Get(0) = False Then
						msg = "該当の発注伝票番号:" & gobjHACY.mudtKey.intDENP.ToString & " が在りませんでした"
						MessageBox.Show(msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Exit Sub
					End If

					'発注データの必要項目を仕入伝票へ表示
					chkItaku.Checked = False
					chkTOKUBAI.Checked = False
					chkPrint.Checked = False 'V4.01()
					txtBiko.Text = gobjIDOTZ.mudtM(1).strMEMO 'V3.02
					' These fields are reformatted from gobjSITZ.mudtKey, which was filled from
					' the text boxes above.
					txtSDate.Text = Format(gobjSITZ.mudtKey.intS_DATE, "0000/00/00")
					'V4.01↓
					txtDDate.Text = Format(gobjSITZ.mudtKey.intDDATE, "0000/00/00")
					lbl原価DateStart.Text = txtSDate.Text
					lbl原価DateEnd.Text = Today.ToString("yyyy/MM/dd")
					'V4.01↑
					txtTanto.Text = gobjIDOTZ.mudtM(1).lngTANTO.ToString
					lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, txtTanto.Text)
					' Names not found in the lookup table are flagged by a red background.
					If lblTantoNM.Text = "未登録" Then
						lblTantoNM.BackColor = Color.Red
					End If
					lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gobjSITZ.mudtKey.intTENPO)
					txtSiire.Text = gobjSITZ.mudtKey.intSIIRE.ToString
					If fncGetSiireInfo(gobjSITZ.mudtKey.intSIIRE) = False Then    'V3.60
						lblSiireNM.Text = "未登録"
						lblSiireNM.BackColor = Color.Red
					End If
					txtTyouai.Text = gobjSITZ.mudtKey.intCYOUAI.ToString
					lblTyouaiNM.Text = fncGetNM_MyTable(gdtbSIIRE, gobjSITZ.mudtKey.intCYOUAI)
					If txtTyouai.Text <> "0" And lblTyouaiNM.Text = "未登録" Then
						lblTyouaiNM.BackColor = Color.Red
					End If
				End With
			End With

			' The detail arrays are resized from the transfer slip's line count, with 5 spare
			' slots.
			gintReadMax = gobjIDOTZ.mintM_Raed_Max      '発注書きカウント

			'続行の場合は配列をクリア
			ReDim gudtMeisai(gintReadMax + 5)           'V1.10
			ReDim gudtIniValue(gintReadMax + 5)         'V1.10

			'以下行処理始まり

			Call SetMeisaiFromIdo(gintReadMax)

			'**************************************************************
			'*   移動伝票が読めた場合、すぐ、仕入伝票の表示を行う
			'**************************************************************
			subDisp_MrsGrid(gobjSITZ.mudtKey, gintReadMax)                 'グリッド表示
			' Totals are recalculated only after the grid has been filled.
			subTotal_Mrs(True)
			cboKUBUN.Enabled = False

			' In delete mode, or when header updates are turned off, the store, supplier and
			' processing date are locked.
			If genmMode = 処理Mode.削除 Or gblnUpdateHedda = False Then
				chkItaku.Enabled = False
				txtTenpo.Enabled = False
				cboTenpo.Enabled = False
				txtSiire.Enabled = False
				cboSiire.Enabled = False
				txtSDate.Enabled = False
			End If

			' The key the slip was read with is saved for later steps.
			mudtReadKey = gobjSITZ.mudtKey
			sub処理区分Fkey設定(genmMode)

			' Change mode moves to the first grid cell. Delete mode locks the date and slip number
			' and puts focus on F12 to confirm.
			If genmMode = 処理Mode.変更 Then
				mrsMeisai.Focus()
				GrapeCity.Win.MultiRow.SelectionActions.MoveToFirstCellByTabOrder.Execute(Me.mrsMeisai)
			ElseIf genmMode = 処理Mode.削除 Then
				txtDDate.Enabled = False
				txtDenp.Enabled = False
				CntFP.mcntFPstrMsg = " F12実行で、この伝票を削除します。"
				CntFP.cntsubFP_Disp(5)
				CntFP.cntsubFP_Focus(12)
			End If

		End With


	End Sub
#End Region

End Class
