' 代替（stand-in）: メーカー製の入力テキストボックス NnsTextBox の代わりに、TextBox を継承した小さな入力欄。
'   Enter で次のコントロールへ移り（Tab と同じ）、離れるときに モード・使える文字・書式・範囲 を調べる。
'   誤りのときは NnsErrValue を True にし、メッセージを出してフォーカスを留める（Validating を取り消す）。
'   共有スイッチ NnsExitCheckSh が False の間（F1/F3/F13 をマウスで押している間）は離れるときの検査をしない。
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Namespace NnsTextBox

    Public Class NnsTextBox
        Inherits TextBox

        ''' <summary>入力できる文字の種類</summary>
        Public Enum CHAR_MODE
            All             ' 何でも
            全てOK          ' 何でも
            NUM             ' 数字のみ
            英数            ' 半角英数字のみ
        End Enum

        ''' <summary>入力欄の使い方（値の検査の種類）</summary>
        Public Enum USE_MODE
            Normal          ' 数値
            半角モード      ' 数値（全角の数字は半角に直す）
            Text            ' 文字列
            全モード        ' 文字列（全角可、NnsMaxByte バイトまで）
            日付            ' 日付 yyyymmdd
            日付入力        ' 日付 yyyymmdd
            [DATE]          ' 日付 yyyymmdd
        End Enum

        ''' <summary>False の間は、どの NnsTextBox も離れるときの検査をしない（F1/F3/F13 のマウス押下中）。</summary>
        Public Shared NnsExitCheckSh As Boolean = True

        Private mblnErrValue As Boolean = False

        Public Property NnsCharMode As CHAR_MODE = CHAR_MODE.All
        Public Property NnsMode As USE_MODE = USE_MODE.Normal
        Public Property NnsDecimal As Integer = 0
        Public Property NnsDefault As String = ""
        Public Property NnsExitCheck As Boolean = True
        Public Property NnsFormat As String = ""
        Public Property NnsMaxByte As Integer = 32767
        Public Property NnsMaxValue As Decimal = 99999999D
        Public Property NnsMinValue As Decimal = 0D
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean = True
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean = True
        ''' <summary>True のとき "-" を打てる（範囲は NnsMinValue で調べる）</summary>
        Public Property Nnsﾏｲﾅｽ As Boolean = False

        ''' <summary>直前の検査で誤りがあれば True</summary>
        Public Property NnsErrValue As Boolean
            Get
                Return mblnErrValue
            End Get
            Set(value As Boolean)
                mblnErrValue = value
            End Set
        End Property

#Region " モードの判定 "
        Private ReadOnly Property fncIsDate As Boolean
            Get
                Return NnsMode = USE_MODE.日付 OrElse NnsMode = USE_MODE.日付入力 OrElse NnsMode = USE_MODE.DATE
            End Get
        End Property

        Private ReadOnly Property fncIsNumber As Boolean
            Get
                Return NnsMode = USE_MODE.Normal OrElse NnsMode = USE_MODE.半角モード
            End Get
        End Property
#End Region

#Region " キー入力 "
        ''' <summary>Enter で次のコントロールへ（NnsNextFocus のとき）。先にフォームの KeyDown ハンドラが走る。</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Exit Sub
            If e.KeyCode = Keys.Enter AndAlso e.Modifiers = Keys.None AndAlso NnsNextFocus Then
                e.Handled = True
                e.SuppressKeyPress = True
                Dim frm As Form = Me.FindForm()
                If frm IsNot Nothing Then
                    frm.SelectNextControl(Me, True, True, True, True)
                End If
            End If
        End Sub

        ''' <summary>使えない文字はここで捨てる。</summary>
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled Then Exit Sub
            If Char.IsControl(e.KeyChar) Then Exit Sub
            If Not fncCharOK(e.KeyChar) Then
                e.Handled = True
                Exit Sub
            End If
            ' バイト数の上限（文字列のとき）
            If Not fncIsNumber AndAlso Not fncIsDate AndAlso NnsMaxByte > 0 Then
                Dim strAfter As String = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                If fncByteCount(strAfter) + fncByteCount(e.KeyChar.ToString) > NnsMaxByte Then
                    e.Handled = True
                End If
            End If
        End Sub

        Private Function fncCharOK(ByVal c As Char) As Boolean
            If NnsOnlyChar <> "" Then
                Return NnsOnlyChar.IndexOf(c) >= 0
            End If
            If fncIsNumber Then
                Dim n As Char = fncNarrow(c.ToString)(0)
                If Char.IsDigit(n) AndAlso n <= "9"c Then Return True
                If n = "-"c Then Return Nnsﾏｲﾅｽ
                If n = "."c Then Return NnsDecimal > 0
                If n = ","c Then Return True
                Return False
            End If
            If fncIsDate Then
                Dim n As Char = fncNarrow(c.ToString)(0)
                Return (Char.IsDigit(n) AndAlso n <= "9"c) OrElse n = "/"c
            End If
            Select Case NnsCharMode
                Case CHAR_MODE.NUM
                    Return c >= "0"c AndAlso c <= "9"c
                Case CHAR_MODE.英数
                    Return (c >= "0"c AndAlso c <= "9"c) OrElse (c >= "A"c AndAlso c <= "Z"c) OrElse (c >= "a"c AndAlso c <= "z"c)
                Case Else
                    Return True
            End Select
        End Function
#End Region

#Region " フォーカス "
        ''' <summary>入ってから、まだ離れる検査を通っていない（検査するのはこの欄を離れるときだけ）</summary>
        Private mblnEntered As Boolean = False
        ''' <summary>入っていない欄への検査（Mono は画面を閉じるとき全部の欄を検査する）を黙って見送った</summary>
        Private mblnSkipValidated As Boolean = False

        ''' <summary>入るとき：数値の桁区切りを外し、全選択する。</summary>
        Protected Overrides Sub OnEnter(e As EventArgs)
            mblnEntered = True
            If fncIsNumber AndAlso Me.Text.Contains(",") AndAlso Not Me.ReadOnly Then
                Me.Text = Me.Text.Replace(",", "")
            End If
            MyBase.OnEnter(e)
            If NnsSelAll Then
                Me.SelectAll()
            End If
        End Sub

        Private mblnSelAllOnUp As Boolean = False

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            ' マウスで入ったときもクリック位置でなく全選択にする
            If NnsSelAll AndAlso Control.MouseButtons <> MouseButtons.None Then
                mblnSelAllOnUp = True
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If mblnSelAllOnUp Then
                mblnSelAllOnUp = False
                If Me.SelectionLength = 0 Then Me.SelectAll()
            End If
        End Sub

        ''' <summary>離れるときの検査。誤りならメッセージを出してフォーカスを留める。</summary>
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            ' 入っていない欄は検査しない（.NET でも検査されるのは離れる欄だけ）
            mblnSkipValidated = Not mblnEntered
            If mblnSkipValidated Then Exit Sub
            If NnsExitCheck AndAlso NnsExitCheckSh AndAlso Me.Enabled AndAlso Not Me.ReadOnly Then
                Dim strErr As String = fncCheck()
                If strErr Is Nothing Then
                    mblnErrValue = False
                Else
                    mblnErrValue = True
                    e.Cancel = True
                    If NnsMsg <> "" Then strErr = NnsMsg
                    Dim frm As Form = Me.FindForm()
                    MessageBox.Show(frm, strErr, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.SelectAll()
                    ' メッセージを閉じたあと、キー入力をこの欄へ戻す（Mono ではメッセージ画面に取られたままになることがある）
                    If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf subRefocus))
                End If
            End If
            MyBase.OnValidating(e)
        End Sub

        Protected Overrides Sub OnValidated(e As EventArgs)
            If mblnSkipValidated Then
                mblnSkipValidated = False
                Exit Sub
            End If
            mblnEntered = False
            MyBase.OnValidated(e)
        End Sub

        Private Sub subRefocus()
            If Not Me.Focused AndAlso Me.CanFocus Then Me.Focus()
        End Sub
#End Region

#Region " 値の検査と書式 "
        ''' <summary>
        ''' 値を調べ、正しければ書式を当てた文字を Text に入れて Nothing を返す。
        ''' 誤りのときは理由の文（NnsMsg が空のときに出す）を返し、Text はそのまま。
        ''' 空欄は NnsDefault を入れる。NnsDefault も空なら空欄のまま正しいとする。
        ''' </summary>
        Private Function fncCheck() As String
            Dim strText As String = Me.Text.Trim()
            If strText = "" Then
                strText = NnsDefault
                If strText = "" Then
                    If Me.Text <> "" Then Me.Text = ""
                    Return Nothing
                End If
            End If

            ' 使える文字（NnsOnlyChar）
            If NnsOnlyChar <> "" Then
                For Each c As Char In strText
                    If NnsOnlyChar.IndexOf(c) < 0 Then
                        Return "入力できる文字は「" & NnsOnlyChar & "」です"
                    End If
                Next
            End If

            If fncIsDate Then
                Return fncCheckDate(strText)
            ElseIf fncIsNumber Then
                Return fncCheckNumber(strText)
            Else
                Return fncCheckText(strText)
            End If
        End Function

        Private Function fncCheckNumber(ByVal strText As String) As String
            Dim strNum As String = fncNarrow(strText).Replace(",", "")
            Dim decValue As Decimal
            If Not Decimal.TryParse(strNum, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint,
                                    Globalization.CultureInfo.InvariantCulture, decValue) Then
                Return "数値を入力してください"
            End If
            If Decimal.Round(decValue, Math.Max(NnsDecimal, 0)) <> decValue Then
                Return "小数は " & NnsDecimal.ToString & " 桁までです"
            End If
            If decValue < NnsMinValue OrElse NnsMaxValue < decValue Then
                Return fncRangeMsg()
            End If
            If NnsFormat <> "" Then
                Me.Text = Format(decValue, NnsFormat)
            Else
                Me.Text = decValue.ToString(Globalization.CultureInfo.InvariantCulture)
            End If
            Return Nothing
        End Function

        Private Function fncCheckDate(ByVal strText As String) As String
            Dim strDate As String = fncNarrow(strText)
            Dim intValue As Integer
            If strDate.Replace("/", "") = New String("0"c, strDate.Replace("/", "").Length) Then
                ' 0000/00/00 は「日付なし」(0)。範囲が 0 を許すときだけ正しい。
                intValue = 0
            ElseIf strDate.Contains("/") Then
                Dim parts() As String = strDate.Split("/"c)
                Dim y, m, d As Integer
                If parts.Length <> 3 OrElse Not Integer.TryParse(parts(0), y) OrElse
                        Not Integer.TryParse(parts(1), m) OrElse Not Integer.TryParse(parts(2), d) OrElse
                        Not fncValidYMD(y, m, d) Then
                    Return "日付を正しく入力してください"
                End If
                intValue = y * 10000 + m * 100 + d
            Else
                If strDate.Length <> 8 OrElse Not Integer.TryParse(strDate, intValue) OrElse
                        Not fncValidYMD(intValue \ 10000, (intValue \ 100) Mod 100, intValue Mod 100) Then
                    Return "日付を年月日の８桁（yyyymmdd）で入力してください"
                End If
            End If
            If intValue < NnsMinValue OrElse NnsMaxValue < intValue Then
                Return fncRangeMsg()
            End If
            If NnsFormat <> "" Then
                Me.Text = Format(intValue, NnsFormat)
            Else
                Me.Text = intValue.ToString
            End If
            Return Nothing
        End Function

        Private Function fncCheckText(ByVal strText As String) As String
            Select Case NnsCharMode
                Case CHAR_MODE.NUM, CHAR_MODE.英数
                    For Each c As Char In strText
                        If Not fncCharOK(c) Then Return "使えない文字があります"
                    Next
            End Select
            If NnsMaxByte > 0 AndAlso fncByteCount(Me.Text) > NnsMaxByte Then
                Return "入力は " & NnsMaxByte.ToString & " バイト（全角 " & (NnsMaxByte \ 2).ToString & " 文字）までです"
            End If
            If Me.Text.Trim() = "" Then Me.Text = strText ' 空欄に NnsDefault
            Return Nothing
        End Function

        Private Function fncRangeMsg() As String
            Return NnsMinValue.ToString & " ～ " & NnsMaxValue.ToString & " の範囲で入力してください"
        End Function

        Private Shared Function fncValidYMD(y As Integer, m As Integer, d As Integer) As Boolean
            If y < 1 OrElse y > 9999 OrElse m < 1 OrElse m > 12 OrElse d < 1 Then Return False
            Return d <= DateTime.DaysInMonth(y, m)
        End Function

        ''' <summary>全角の英数記号・空白を半角に直す。</summary>
        Private Shared Function fncNarrow(ByVal s As String) As String
            Dim sb As New System.Text.StringBuilder(s.Length)
            For Each c As Char In s
                If c >= ChrW(&HFF01) AndAlso c <= ChrW(&HFF5E) Then
                    sb.Append(ChrW(AscW(c) - &HFEE0))
                ElseIf c = ChrW(&H3000) Then
                    sb.Append(" "c)
                Else
                    sb.Append(c)
                End If
            Next
            Return sb.ToString
        End Function

        ''' <summary>Shift_JIS での長さ：半角（ASCII・半角カナ）は 1、ほかは 2 バイト。</summary>
        Private Shared Function fncByteCount(ByVal s As String) As Integer
            Dim n As Integer = 0
            For Each c As Char In s
                If AscW(c) < &H80 OrElse (c >= ChrW(&HFF61) AndAlso c <= ChrW(&HFF9F)) Then
                    n += 1
                Else
                    n += 2
                End If
            Next
            Return n
        End Function
#End Region

    End Class

End Namespace
