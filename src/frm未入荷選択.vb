' Lets the user pick outstanding order lines for one store and one supplier and copies the picked
' lines into the caller's detail grid and the shared detail arrays. The caller must set mintTenpo,
' mintSiire and mMrs before showing the form. When the form is shown, and again on F10 or the
' search button, the HACYU query fills the global table gdtbHACY, which the grid is bound to. F12
' or the confirm button runs fnc実行 over the selected grid rows and then closes with
' DialogResult.Yes. F1 or the exit button closes with Cancel and leaves the caller's grid and
' arrays untouched.
Option Strict On
Option Explicit On

Public Class frm未入荷選択

    ''' <summary>
    ''' Store code used both in the WHERE clause of the order query and as the TENPO part of the key
    ''' passed to fnc表示MrsGrid.
    ''' </summary>
    Public mintTenpo As Integer
    ''' <summary>
    ''' Supplier code used only as a filter in the order query.
    ''' </summary>
    Public mintSiire As Integer
    ''' <summary>
    ''' The caller's detail grid: its RowCount gives the next 1-based detail index, and fnc実行 adds
    ''' one row to it for each order line it accepts, so it must be set before confirming.
    ''' </summary>
    Public mMrs As GrapeCity.Win.MultiRow.GcMultiRow

    Public Sub New()
        MyBase.New()
        '
        ' Windows フォーム デザイナで必要です。
        InitializeComponent()
        '
        With Me
            ' With no control box, the only ways out are F1 or the exit button (Cancel) and F12 or
            ' the confirm button (Yes).
            .MaximizeBox = False
            .MinimizeBox = False
            .ControlBox = False
            .StartPosition = FormStartPosition.Manual
            ' KeyPreview lets the form's KeyDown handler receive F1, F10 and F12 even while the
            ' grid has focus.
            .KeyPreview = True
            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        End With
        '
        With dgv発注伝票
            .AllowUserToAddRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .MultiSelect = True
            ' Read-only, full-row, multi-select grid: fnc実行 only looks at Rows(i).Selected, so
            ' whole rows are the unit of choice.
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
    End Sub
    Private Sub frm発注選択_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frm発注選択_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' The search runs on Shown, not Load, so the query uses whatever the date range text boxes
        ' hold once the form is visible.
        Call sub未入荷Search_View()        ' 未入荷データ検索

    End Sub

    Private Sub frm未入荷選択_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed


    End Sub

    Private Sub frm発注選択_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        '------------------------------------------------------------------------------
        '   機能    :   ファンクション
        '   注意    :
        '   引数    :   なし
        '   戻値    :   なし
        '------------------------------------------------------------------------------
        Select Case e.KeyCode
            Case Keys.F1
                '戻る
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            ' F10 repeats the search with the current date range.
            Case Keys.F10
                '再検索
                Call sub未入荷Search_View()
            Case Keys.F12
                '選択確定
                Call fnc実行()
                Me.DialogResult = DialogResult.Yes
                Me.Close()
            Case Else
                'なにもしない
        End Select
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dgv発注伝票_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv発注伝票.KeyDown
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    Private Sub btn検索_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn検索.Click
        Call sub未入荷Search_View()
    End Sub

    Private Sub btn選択確定_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn選択確定.Click
        Call fnc実行()
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs the query, sizes the grid from the row count, binds the result and sets the guidance
    ''' text.
    ''' </summary>
    Private Sub sub未入荷Search_View()
        '------------------------------------------------------------------------------
        '   機能    :   入荷未処理の発注データを検索する
        '   注意    :
        '   引数    :   なし
        '   戻値    :   なし
        '------------------------------------------------------------------------------
        Dim intCnt As Integer
        intCnt = Me.fncGet未入荷FromHACY(Me.mintTenpo, Me.mintSiire)
        ' The grid is 904 wide for fewer than 20 rows and 918 for 20 or more, for example 19 rows
        ' gives 904 and 20 rows gives 918.
        Me.dgv発注伝票.Width = CInt(IIf(intCnt < 20, 904, 918))
        ' A count of zero or less only changes the message, and the grid's DataSource is not
        ' reassigned in that case.
        If 0 < intCnt Then 'No.2549 
            ' The grid shows the global gdtbHACY, the same table that fncGet未入荷FromHACY has just
            ' refilled.
            Me.dgv発注伝票.DataSource = gdtbHACY ' No.2142 
            Me.dgv発注伝票.Refresh()
            Me.dgv発注伝票.Focus()
            Me.lblMessage.Text = "データを マウスで選択します。 （ドラッグ 又は ctrl ＋ クリック で個別選択）"
        Else
            Me.lblMessage.Text = "該当の発注データはありません"
        End If
    End Sub
    ''' <summary>
    ''' Builds the outstanding-order SQL and returns the row count reported by
    ''' FncSQL_DataTable_EXEC, which fills gdtbHACY.
    ''' </summary>
    Private Function fncGet未入荷FromHACY(ByVal intTenpo As Integer, ByVal intSiire As Integer) As Integer
        Dim strSQL As String = ""
        Dim intRtn As Integer = 0
        Dim intHSDATEF As Integer
        Dim intHSDATET As Integer

        intHSDATEF = fncCheck_CInt(txt発注日From.Text)
        intHSDATET = fncCheck_CInt(txt発注日To.Text)

        'No.2142↓↓↓↓↓↓
        strSQL = ""
        strSQL = " SELECT "
        ' Every column is wrapped in NVL (0 for numbers, a space for the memos), so the CInt,
        ' CLng, CDec and CStr conversions in fnc実行 never meet a database null.
        strSQL = strSQL & "   NVL(A.S_DATE  ,0  ) AS S_DATE   "
        strSQL = strSQL & "  ,NVL(A.TENPO   ,0  ) AS TENPO    "
        strSQL = strSQL & "  ,NVL(A.KUBN    ,0  ) AS KUBN     "
        strSQL = strSQL & "  ,NVL(A.SIIRE   ,0  ) AS SIIRE    "
        strSQL = strSQL & "  ,NVL(A.DENP    ,0  ) AS DENP     "
        strSQL = strSQL & "  ,NVL(A.GYO     ,0  ) AS GYO      "
        strSQL = strSQL & "  ,NVL(A.NDATE   ,0  ) AS NDATE    "
        strSQL = strSQL & "  ,NVL(A.TANTO   ,0  ) AS TANTO    "
        strSQL = strSQL & "  ,NVL(A.ITAK    ,0  ) AS ITAK     "
        strSQL = strSQL & "  ,NVL(A.MAKER   ,0  ) AS MAKER    "
        strSQL = strSQL & "  ,NVL(A.BUMON   ,0  ) AS BUMON    "
        strSQL = strSQL & "  ,NVL(A.JAN     ,0  ) AS JAN      "
        strSQL = strSQL & "  ,NVL(B.NM     ,0  ) AS NM      "
        strSQL = strSQL & "  ,NVL(A.TOKUBAI ,0  ) AS TOKUBAI  "
        strSQL = strSQL & "  ,NVL(A.HAKUBN  ,0  ) AS HAKUBN   "
        strSQL = strSQL & "  ,NVL(A.HAHOU   ,0  ) AS HAHOU    "
        strSQL = strSQL & "  ,NVL(A.TAXKUBN ,0  ) AS TAXKUBN  "
        strSQL = strSQL & "  ,NVL(A.KOSU    ,0  ) AS KOSU     "
        strSQL = strSQL & "  ,NVL(A.SIKOSU  ,0  ) AS SIKOSU   "
        strSQL = strSQL & "  ,NVL(A.IRISUU  ,0  ) AS IRISUU   "
        strSQL = strSQL & "  ,NVL(A.UKIN    ,0  ) AS UKIN     "
        strSQL = strSQL & "  ,NVL(A.UKINS   ,0  ) AS UKINS    "
        strSQL = strSQL & "  ,NVL(A.DKIN    ,0  ) AS DKIN     "
        strSQL = strSQL & "  ,NVL(A.DKINS   ,0  ) AS DKINS    "
        strSQL = strSQL & "  ,NVL(A.SIDATE  ,0  ) AS SIDATE   "
        strSQL = strSQL & "  ,NVL(A.SIDENP  ,0  ) AS SIDENP   "
        strSQL = strSQL & "  ,NVL(A.SENDDATE,0  ) AS SENDDATE "
        strSQL = strSQL & "  ,NVL(A.MEMO1   ,' ') AS MEMO1    "
        strSQL = strSQL & "  ,NVL(A.MEMO2   ,' ') AS MEMO2    "
        ' SYOHN is joined only to get the product name NM, and the (+) outer join below keeps
        ' order lines that have no matching product; for those lines NM comes back as 0.
        strSQL = strSQL & " FROM HACYU A, SYOHN B "
        'No.3825↓↓↓↓
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & "       A.KAISYA  = " & gintIni会社
        ' Only lines with SIENDDATE and DELDATE both 0 are listed, which excludes lines that carry
        ' a receipt-end or deletion date.
        strSQL = strSQL & "   AND A.SIENDDATE = 0 "
        strSQL = strSQL & "   AND A.DELDATE = 0 "
        strSQL = strSQL & "   AND A.TENPO = " & intTenpo.ToString
        strSQL = strSQL & "   AND A.SIIRE =" & intSiire.ToString
        ' The date filter is left out only when From is 0 and To is 99999999. For example, From 0
        ' with To 99999999 adds no BETWEEN, while changing either bound adds A.S_DATE BETWEEN From
        ' AND To.
        If intHSDATEF <> 0 Or intHSDATET <> 99999999 Then
            strSQL = strSQL & " AND A.S_DATE BETWEEN " & intHSDATEF.ToString & " AND " & intHSDATET.ToString
        End If
        'No.3825↑↑↑↑
        strSQL = strSQL & "  AND A.KAISYA  = B.KAISYA(+) "
        strSQL = strSQL & "  AND A.TENPO  = B.TENPO(+) "
        strSQL = strSQL & "  AND A.JAN  = B.CD(+) "
        'No.2338↓↓↓↓
        strSQL = strSQL & " ORDER BY A.TENPO, A.SIIRE, A.S_DATE, A.DENP, A.GYO"
        'No.2338↑↑↑↑
        intRtn = gobjHACY.FncSQL_DataTable_EXEC(strSQL, gdtbHACY)
        'No.2142↑↑↑↑
        '
        Return intRtn
    End Function
    ''' <summary>
    ''' For each selected grid row, appends one detail entry at the next 1-based index after mMrs's
    ''' current rows. The same row is filled in gudtMeisai, gudtHACY_Key, gudtHACY_M and
    ''' gobjHACY.mudtM, and then fnc表示MrsGrid draws it.
    ''' </summary>
    Private Sub fnc実行()
        '------------------------------------------------------------------------------
        '   機能    :   発注残   
        '   注意    :
        '   引数    :   なし
        '   戻値    :   なし
        '------------------------------------------------------------------------------
        Dim intMaxMRow As Integer
        Dim intDispRow As Integer = -1
        Dim dec仕入数 As Decimal = 0
        Dim intRow As Integer
        Dim intIniRow As Integer
        Dim strMsg As String = ""
        Dim key As clsHACY.ClsHACY.Data_Key
        key.intKAISYA = gintIni会社
        ' Only the company and store parts of the key are set here, and the same key is passed for
        ' every appended row.
        key.intTENPO = mintTenpo

        With Me.dgv発注伝票
            Dim objCell As DataGridViewCellCollection
            For intRow = 0 To Me.dgv発注伝票.RowCount - 1
                objCell = .Rows(intRow).Cells
                'dgv発注伝票の選択行について一覧表示
                If .Rows(intRow).Selected Then
                    intIniRow = Me.mMrs.RowCount    '20150410　初期表示行
                    ' A JAN already held in gudtMeisai is not added again; it is collected for the
                    ' warning shown after the loop.
                    If Me.fncCheckSameJAN(CLng(objCell.Item("JAN").Value), intIniRow) = True Then
                        strMsg = strMsg & CStr(objCell.Item("JAN").Value) & vbCrLf
                        Continue For
                    End If
                    ' The target grid grows before the arrays are filled, so RowCount and
                    ' intMaxMRow agree. For example, 3 existing rows become 4 rows and the new
                    ' data goes to index 4.
                    Me.mMrs.RowCount = Me.mMrs.RowCount + 1
                    '依頼によりプロパティを増やしている
                    If gudtMeisai.Length <= intIniRow + 5 Then
                        ReDim Preserve gudtMeisai(intIniRow + 5)
                        ReDim Preserve gudtIniValue(intIniRow + 5)
                        ReDim Preserve gudtHACY_Key(intIniRow + 5)
                        ReDim Preserve gudtHACY_M(intIniRow + 5)
                        ReDim Preserve gobjHACY.mudtM(intIniRow + 5)
                    End If
                    intMaxMRow = intIniRow + 1
                    gudtMeisai(intMaxMRow).intLine = intMaxMRow
                    gudtMeisai(intMaxMRow).intMKUBN = 0
                    gudtMeisai(intMaxMRow).intGYO = 0
                    gudtMeisai(intMaxMRow).intBGYO = 0
                    gudtMeisai(intMaxMRow).lngTANTO = CLng(objCell.Item("TANTO").Value)
                    gudtMeisai(intMaxMRow).intMAKER = CInt(objCell.Item("MAKER").Value)
                    gudtMeisai(intMaxMRow).intBUMON = CInt(objCell.Item("BUMON").Value)
                    gudtMeisai(intMaxMRow).lngJAN = CLng(objCell.Item("JAN").Value)
                    gudtMeisai(intMaxMRow).intZKOSIN = 0
                    gudtMeisai(intMaxMRow).intTOKUBAI = CInt(objCell.Item("TOKUBAI").Value)
                    gudtMeisai(intMaxMRow).intHAHOU = CInt(objCell.Item("HAHOU").Value)
                    gudtMeisai(intMaxMRow).intITAK = CInt(objCell.Item("ITAK").Value)
                    gudtMeisai(intMaxMRow).intTAXKUBN = CInt(objCell.Item("TAXKUBN").Value)
                    gudtMeisai(intMaxMRow).decDKIN = CDec(objCell.Item("DKIN").Value)
                    gudtMeisai(intMaxMRow).decDKINS = CDec(objCell.Item("DKINS").Value)
                    gudtMeisai(intMaxMRow).decUKIN = CDec(objCell.Item("UKIN").Value)
                    gudtMeisai(intMaxMRow).decUKINS = CDec(objCell.Item("UKINS").Value)
                    ' When TAXKUBN is 1, the price used for the line totals (DKINN, UKINN) comes
                    ' from the DKINS and UKINS columns; any other value uses DKIN and UKIN.
                    If gudtMeisai(intMaxMRow).intTAXKUBN = 1 Then
                        gudtMeisai(intMaxMRow).decDKINN = CDec(objCell.Item("DKINS").Value)
                        gudtMeisai(intMaxMRow).decUKINN = CDec(objCell.Item("UKINS").Value)
                    Else
                        gudtMeisai(intMaxMRow).decDKINN = CDec(objCell.Item("DKIN").Value)
                        gudtMeisai(intMaxMRow).decUKINN = CDec(objCell.Item("UKIN").Value)
                    End If
                    'No.3811 -----S
                    dec仕入数 = CDec(objCell.Item("KOSU").Value) - CDec(objCell.Item("SIKOSU").Value)
                    ' Over-receipt is clamped, so KOSU 10 with SIKOSU 12 gives 0 rather than -2,
                    ' and every amount below becomes 0.
                    If dec仕入数 < 0 Then dec仕入数 = 0
                    'No.3811 -----E
                    gudtMeisai(intMaxMRow).decKOSU = dec仕入数
                    ' Each amount is unit price times the remaining quantity, with cost amounts
                    ' rounded by gintRound原価 and selling amounts by gintRound売価. For example,
                    ' DKINN 12.5 with a quantity of 6 gives 75.
                    gudtMeisai(intMaxMRow).decDKEIN = fncRound(gudtMeisai(intMaxMRow).decDKINN * dec仕入数, 0, gintRound原価)
                    gudtMeisai(intMaxMRow).decUKEIN = fncRound(gudtMeisai(intMaxMRow).decUKINN * dec仕入数, 0, gintRound売価)

                    gudtMeisai(intMaxMRow).decDKEI = fncRound(gudtMeisai(intMaxMRow).decDKIN * dec仕入数, 0, gintRound原価)
                    gudtMeisai(intMaxMRow).decDKEIS = fncRound(gudtMeisai(intMaxMRow).decDKINS * dec仕入数, 0, gintRound原価)
                    gudtMeisai(intMaxMRow).decUKEI = fncRound(gudtMeisai(intMaxMRow).decUKIN * dec仕入数, 0, gintRound売価)
                    gudtMeisai(intMaxMRow).decUKEIS = fncRound(gudtMeisai(intMaxMRow).decUKINS * dec仕入数, 0, gintRound売価)
                    gudtMeisai(intMaxMRow).intNDATE = CInt(objCell.Item("NDATE").Value)
                    gudtMeisai(intMaxMRow).intHSDate = CInt(objCell.Item("S_DATE").Value)
                    gudtMeisai(intMaxMRow).intHDenp = CInt(objCell.Item("DENP").Value)
                    gudtMeisai(intMaxMRow).intHGyo = CInt(objCell.Item("GYO").Value)
                    '
                    gudtHACY_Key(intMaxMRow).intKAISYA = gintIni会社
                    ' The order header key is kept per detail index, in step with gudtMeisai.
                    gudtHACY_Key(intMaxMRow).intS_DATE = CInt(objCell.Item("S_DATE").Value)
                    gudtHACY_Key(intMaxMRow).intTENPO = CInt(objCell.Item("TENPO").Value)
                    gudtHACY_Key(intMaxMRow).intKUBN = CInt(objCell.Item("KUBN").Value)
                    gudtHACY_Key(intMaxMRow).intSIIRE = CInt(objCell.Item("SIIRE").Value)
                    gudtHACY_Key(intMaxMRow).intDENP = CInt(objCell.Item("DENP").Value)

                    gudtHACY_M(intMaxMRow).intGYO = CInt(objCell.Item("GYO").Value)
                    gudtHACY_M(intMaxMRow).intNDATE = CInt(objCell.Item("NDATE").Value)
                    gudtHACY_M(intMaxMRow).lngTANTO = gudtMeisai(intMaxMRow).lngTANTO
                    gudtHACY_M(intMaxMRow).intITAK = gudtMeisai(intMaxMRow).intITAK
                    gudtHACY_M(intMaxMRow).intMAKER = gudtMeisai(intMaxMRow).intMAKER
                    gudtHACY_M(intMaxMRow).intBUMON = gudtMeisai(intMaxMRow).intBUMON
                    gudtHACY_M(intMaxMRow).lngJAN = gudtMeisai(intMaxMRow).lngJAN
                    gudtHACY_M(intMaxMRow).intTOKUBAI = gudtMeisai(intMaxMRow).intTOKUBAI
                    gudtHACY_M(intMaxMRow).intHAKUBN = CInt(objCell.Item("HAKUBN").Value)
                    gudtHACY_M(intMaxMRow).intHAHOU = gudtMeisai(intMaxMRow).intHAHOU
                    gudtHACY_M(intMaxMRow).intTAXKUBN = gudtMeisai(intMaxMRow).intTAXKUBN
                    ' gudtHACY_M keeps the original ordered KOSU and received SIKOSU, unlike
                    ' gudtMeisai, which holds the remaining quantity.
                    gudtHACY_M(intMaxMRow).decKOSU = CDec(objCell.Item("KOSU").Value)
                    gudtHACY_M(intMaxMRow).intIRISUU = CInt(objCell.Item("IRISUU").Value)
                    gudtHACY_M(intMaxMRow).decUKIN = gudtMeisai(intMaxMRow).decUKIN
                    gudtHACY_M(intMaxMRow).decUKINS = gudtMeisai(intMaxMRow).decUKINS
                    gudtHACY_M(intMaxMRow).decDKIN = gudtMeisai(intMaxMRow).decDKIN
                    gudtHACY_M(intMaxMRow).decDKINS = gudtMeisai(intMaxMRow).decDKINS
                    gudtHACY_M(intMaxMRow).intSIDATE = CInt(objCell.Item("SIDATE").Value)
                    gudtHACY_M(intMaxMRow).decSIKOSU = CDec(objCell.Item("SIKOSU").Value)
                    gudtHACY_M(intMaxMRow).intSIDENP = CInt(objCell.Item("SIDENP").Value)
                    gudtHACY_M(intMaxMRow).intSENDDATE = CInt(objCell.Item("SENDDATE").Value)
                    gudtHACY_M(intMaxMRow).strMEMO1 = CStr(objCell.Item("MEMO1").Value)
                    gudtHACY_M(intMaxMRow).strMEMO2 = CStr(objCell.Item("MEMO2").Value)

                    '
                    gobjHACY.mudtM(intMaxMRow) = gudtHACY_M(intMaxMRow)
                    Call fnc表示MrsGrid(key, intDispRow, Me.mMrs)
                End If
                objCell = Nothing
            Next
        End With
        ' Each skipped JAN is listed on its own line, followed by one notice that those lines were
        ' not added.
        If Not strMsg = "" Then
            strMsg = strMsg & "  は既に登録されています。  " & "このデータは登録を除外しました。"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub
    ''' <summary>
    ''' Returns True if lngJAN equals the JAN at any gudtMeisai index from 1 to intMaxMRow + 1;
    ''' index 0 is never checked. The scan reads gudtMeisai(intMaxMRow + 1), so the array must
    ''' already reach that index when this is called.
    ''' </summary>
    Private Function fncCheckSameJAN(ByVal lngJAN As Long, ByVal intMaxMRow As Integer) As Boolean
        Dim intIdx As Integer
        For intIdx = 1 To intMaxMRow + 1
            If lngJAN = gudtMeisai(intIdx).lngJAN Then
                Return True
            End If
        Next
        Return False
    End Function

End Class
