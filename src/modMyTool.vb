''' <summary>
''' 共通ツール（数値変換・プリンター・税名称・端数処理・カレンダー・JANチェック）
''' </summary>
Module modMyTool

    ''' <summary>
    ''' 文字を Integer に変換する。日付の "/"、金額の "," は除く。数値でなければ 0。
    ''' </summary>
    Public Function fncCheck_CInt(ByVal objValue As Object) As Integer
        ' CInt of the Long throws OverflowException for values outside Integer range, e.g.
        ' "3,000,000,000", rather than returning 0.
        Return CInt(fncCheck_CLng(objValue))
    End Function

    ''' <summary>
    ''' 文字を Long に変換する。日付の "/"、金額の "," は除く。数値でなければ 0。
    ''' </summary>
    Public Function fncCheck_CLng(ByVal objValue As Object) As Long
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return 0
        ' Stripping the separators first turns "2,500" into 2500 and a slash-separated date into
        ' its yyyyMMdd digits; Trim drops surrounding spaces.
        Dim strValue As String = objValue.ToString().Replace("/", "").Replace(",", "").Trim()
        ' IsNumeric also accepts decimals, so "12.7" passes and CLng rounds it to 13.
        If strValue = "" OrElse Not IsNumeric(strValue) Then Return 0
        Return CLng(strValue)
    End Function

    ''' <summary>
    ''' 表示するプリンター名。画面定義に名前がなければ既定のプリンター。
    ''' </summary>
    Public Function fncCheckPrinter(ByVal strPrinter As String) As String
        ' An empty string, or Nothing, which VB compares equal to "", falls through to the default
        ' printer.
        If strPrinter <> "" Then Return strPrinter
        Return New System.Drawing.Printing.PrinterSettings().PrinterName
    End Function

    ''' <summary>
    ''' 税区分の表示名（0:外税 1:内税 2:非課税）。複数税率の時は率を付ける。
    ''' </summary>
    Public Function fncGetTaxName(ByVal intTAXKUBN As Integer, ByVal decTAXRATE As Decimal) As String
        Dim strRate As String = ""
        ' The rate is appended only when MultipleTax is 1, right-aligned in two places, so 8 gives
        ' "  8%" and 10 gives " 10%".
        If gobjCommDB.MultipleTax = 1 Then strRate = String.Format(" {0,2}%", decTAXRATE)
        Select Case intTAXKUBN
            Case 0
                Return "外税" & strRate
            Case 1
                Return "内税" & strRate
            Case 2
                ' Non-taxable never carries a rate, even with multiple rates.
                Return "非課税"
            Case Else
                ' Any other code yields an empty name rather than an error.
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' 端数処理（intMode 0:切り捨て 1:四捨五入 2:切り上げ）、intKeta は小数桁。
    ''' </summary>
    Public Function fncRound(ByVal decValue As Decimal, ByVal intKeta As Integer, ByVal intMode As Integer) As Decimal
        ' Rounding is delegated entirely to gobj共通4Out5in, with the digits and mode passed through
        ' unchanged.
        Return gobj共通4Out5in.fncRound(decValue, intKeta, intMode)
    End Function

    ''' <summary>
    ''' 日付入力欄のカレンダー。選んだ日付を書き込むと True。
    ''' </summary>
    Public Function subShowCalendar(ByVal sender As Object, ByVal frmOwner As Form) As Boolean
        Dim txtDate As Control = CType(sender, Control)
        ' A one-day limit makes SelectionStart the single chosen day, which is written back below.
        Dim calDate As New MonthCalendar With {.MaxSelectionCount = 1}
        Dim frmCal As New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .Text = "カレンダー",
                                     .StartPosition = FormStartPosition.Manual, .ShowInTaskbar = False,
                                     .KeyPreview = True}
        Dim blnSelect As Boolean = False

        ' A box that is not a date leaves the calendar on its own default date.
        If IsDate(txtDate.Text) Then calDate.SetDate(CDate(txtDate.Text))
        frmCal.Controls.Add(calDate)
        frmCal.ClientSize = calDate.Size
        ' The popup opens just below the input's bottom-left corner, converted to screen
        ' coordinates because it is a separate form.
        frmCal.Location = txtDate.PointToScreen(New Point(0, txtDate.Height))
        ' Both handlers capture blnSelect and frmCal: a mouse pick or Enter marks a selection,
        ' while Escape or the close box leaves it False.
        AddHandler calDate.DateSelected, Sub(s As Object, e As DateRangeEventArgs)
                                             blnSelect = True
                                             frmCal.Close()
                                         End Sub
        ' KeyPreview, set above, lets the form see Enter and Escape before the calendar control
        ' handles them.
        AddHandler frmCal.KeyDown, Sub(s As Object, e As KeyEventArgs)
                                       If e.KeyCode = Keys.Enter Then
                                           blnSelect = True
                                           frmCal.Close()
                                       ElseIf e.KeyCode = Keys.Escape Then
                                           frmCal.Close()
                                       End If
                                   End Sub
        frmCal.ShowDialog(frmOwner)
        ' The text is written only after the modal dialog returns, in yyyy/MM/dd form, which
        ' fncCheck_CLng reduces to digits.
        If blnSelect Then
            txtDate.Text = calDate.SelectionStart.ToString("yyyy/MM/dd")
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is disposed here.
        frmCal.Dispose()
        Return blnSelect
    End Function

    ''' <summary>
    ''' JAN のチェック（cls共通.mClsＪＡＮ管理）。不正なら確認を出して -1、正しければ 0。
    ''' </summary>
    Public Function fncCheckJAN_Tool(ByVal strJAN As String, ByVal blnCancel As Boolean) As Integer
        ' With cancel set, validation is skipped and the code counts as valid.
        If blnCancel Then Return 0
        If gobj共通JAN.fncCheckJAN(strJAN) Then Return 0
        MessageBox.Show("JANコードが正しくありません。" & vbCrLf & strJAN, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ' -1 is returned only after the user dismisses the warning; the caller decides what
        ' follows.
        Return -1
    End Function

End Module
