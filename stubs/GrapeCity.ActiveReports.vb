' 代替（stand-in）: GrapeCity.ActiveReports（帳票エンジンとビューア）の代わり。
' Run が DataSource（DataTable）の行を帳票のセクション・フィールドでページ（mm 単位の文字と罫線）に割り付け、
' ビューアがそのページをスクロールできるパネルに描く。プリンター装置は動かさない。

Namespace GrapeCity.ActiveReports

    ''' <summary>
    ''' 帳票の基底。派生クラスはコンストラクタで各セクションにフィールドを置く。
    ''' 座標は mm（左余白からの X、セクション上端からの Y）、文字の大きさはポイント。
    ''' </summary>
    Public Class SectionReport

        ''' <summary>
        ''' Margins are fixed at 10 mm on every side, and a 6 mm strip at the foot is kept for the
        ''' page number. ActiveReports takes its margins from the report's PageSettings instead.
        ''' </summary>
        Private Const mcMARGIN As Single = 10       '上下左右の余白(mm)
        Private Const mcPAGE_NO As Single = 6       'ページ番号の行(mm)

        Private ReadOnly mDocument As New Global.GrapeCity.ActiveReports.Document.SectionDocument

        ''' <summary>行を持つ DataTable。</summary>
        Public Property DataSource As Object

        ''' <summary>Run が割り付けたページ（Run の前から同じインスタンス）。</summary>
        Public ReadOnly Property Document As Global.GrapeCity.ActiveReports.Document.SectionDocument
            Get
                Return mDocument
            End Get
        End Property

        ''' <summary>各ページの先頭（そのページ最初の行の値）。</summary>
        Protected ReadOnly Property PageHeader As New Global.GrapeCity.ActiveReports.SectionReportModel.Section
        ''' <summary>1 行ごと。</summary>
        Protected ReadOnly Property Detail As New Global.GrapeCity.ActiveReports.SectionReportModel.Section
        ''' <summary>グループの最後（合計はグループの行）。</summary>
        Protected ReadOnly Property GroupFooter As New Global.GrapeCity.ActiveReports.SectionReportModel.Section
        ''' <summary>帳票の最後（合計は全行）。</summary>
        Protected ReadOnly Property ReportFooter As New Global.GrapeCity.ActiveReports.SectionReportModel.Section
        ''' <summary>この列の値が替わるとグループが替わる。空なら全行で 1 グループ。</summary>
        Protected Property GroupFields As String() = {}
        ''' <summary>グループごとに改ページする。</summary>
        Protected Property NewPageOnGroup As Boolean = False
        ''' <summary>AddColumn が見出しを置く PageHeader 内の Y(mm)。</summary>
        Protected Property ColumnTitleTop As Single = 0

        Private msngColumnX As Single = 0          '次の AddColumn の X
        Private mPage As Global.GrapeCity.ActiveReports.Document.Section.Page
        Private msngY As Single
        Private msngPageW As Single                 '用紙(mm)
        Private msngPageH As Single
        Private msngWidth As Single                 '余白の内側の幅
        Private msngBottom As Single                '明細を置ける下限

        ''' <summary>
        ''' 明細の列を 1 つ左から順に置く。見出しは PageHeader の ColumnTitleTop、値は Detail の 0 に置く。
        ''' 戻り値の X と幅で合計などを同じ位置に置ける。
        ''' </summary>
        Protected Function AddColumn(ByVal strTitle As String, ByVal sngWidth As Single, ByVal strDataField As String, _
                                     Optional ByVal strFormat As String = "", _
                                     Optional ByVal enmAlign As StringAlignment = StringAlignment.Near) As RectangleF
            Return AddColumn(strTitle, sngWidth, Function(r) r(0)(strDataField), strFormat, enmAlign)
        End Function

        ''' <summary>値を行から計算する列（関数はその行 1 つの配列を受け取る）。</summary>
        Protected Function AddColumn(ByVal strTitle As String, ByVal sngWidth As Single, _
                                     ByVal fncValue As Func(Of DataRow(), Object), _
                                     Optional ByVal strFormat As String = "", _
                                     Optional ByVal enmAlign As StringAlignment = StringAlignment.Near) As RectangleF
            ' Positions and widths here are in millimetres, and each column simply follows the
            ' previous one with 1 mm between them: a 30 mm column at X 0 puts the next one at X
            ' 31. ActiveReports places its controls in inches.
            Dim rect As New RectangleF(msngColumnX, 0, sngWidth, 0)
            PageHeader.AddLabel(rect.X, ColumnTitleTop, sngWidth, strTitle, PageHeader.FontSize, enmAlign)
            Detail.AddCalc(rect.X, 0, sngWidth, fncValue, strFormat, enmAlign)
            msngColumnX += sngWidth + 1
            Return rect
        End Function

        ''' <summary>DataSource の行をページに割り付ける。</summary>
        Public Sub Run()
            Dim rows As New List(Of DataRow)
            ' Only a DataTable is read. Any other DataSource, such as a DataView or DataSet, gives
            ' no rows and so no pages here, while ActiveReports can bind those sources as well.
            ' Rows marked Deleted are skipped.
            Dim dtb As DataTable = TryCast(DataSource, DataTable)
            If dtb IsNot Nothing Then
                For Each r As DataRow In dtb.Rows
                    If r.RowState <> DataRowState.Deleted Then rows.Add(r)
                Next
            End If

            ' A4
            msngPageW = 210
            msngPageH = 297
            ' Paper is always A4 here and is only turned sideways when Printer.Landscape is set. A
            ' report set up for another paper size still lays out on 210 by 297 mm, whereas
            ' ActiveReports uses the paper size from its page settings.
            If mDocument.Printer.Landscape Then
                msngPageW = 297
                msngPageH = 210
            End If
            msngWidth = msngPageW - mcMARGIN * 2
            msngBottom = msngPageH - mcMARGIN - mcPAGE_NO
            mDocument.Pages.Clear()
            mPage = Nothing

            Dim lstGroup As New List(Of DataRow)
            For i As Integer = 0 To rows.Count - 1
                Dim r As DataRow = rows(i)
                If mPage Is Nothing OrElse (NewPageOnGroup AndAlso lstGroup.Count = 0) Then
                    subNewPage(r)
                End If
                subPut(Detail, {r})
                lstGroup.Add(r)
                If i = rows.Count - 1 OrElse fncGroupKey(r) <> fncGroupKey(rows(i + 1)) Then
                    subPut(GroupFooter, lstGroup.ToArray())
                    lstGroup.Clear()
                End If
            Next
            If rows.Count > 0 Then
                subPut(ReportFooter, rows.ToArray())
            End If

            ' ページ番号（n / 全ページ）
            Dim intCount As Integer = mDocument.Pages.Count
            ' Every page gets an "n / total" line at its foot even though no section placed one.
            ' ActiveReports prints page numbers only where the report puts a field for them.
            For i As Integer = 0 To intCount - 1
                mDocument.Pages(i).Items.Add(New Global.GrapeCity.ActiveReports.Document.PageItem With {
                    .X = mcMARGIN, .Y = msngPageH - mcMARGIN - mcPAGE_NO + 1, .Width = msngWidth, .Height = 5,
                    .Text = String.Format("{0} / {1}", i + 1, intCount), .FontSize = 8, .Align = StringAlignment.Center})
            Next
            mDocument.subPagesChanged()
        End Sub

        Private Function fncGroupKey(ByVal r As DataRow) As String
            Dim lst As New List(Of String)
            For Each strField As String In GroupFields
                lst.Add(r(strField).ToString())
            Next
            Return String.Join(vbTab, lst)
        End Function

        Private Sub subNewPage(ByVal r As DataRow)
            mPage = New Global.GrapeCity.ActiveReports.Document.Section.Page With {.Width = msngPageW, .Height = msngPageH}
            mDocument.Pages.Add(mPage)
            msngY = mcMARGIN
            PageHeader.subDraw(mPage, mcMARGIN, msngY, msngWidth, {r})
            msngY += PageHeader.Height
        End Sub

        ''' <summary>セクションを今の位置に置く。入らなければ改ページする。</summary>
        Private Sub subPut(ByVal sec As Global.GrapeCity.ActiveReports.SectionReportModel.Section, ByVal rows As DataRow())
            If sec.Height <= 0 Then Return
            If msngY + sec.Height > msngBottom Then
                subNewPage(rows(rows.Length - 1))
            End If
            sec.subDraw(mPage, mcMARGIN, msngY, msngWidth, rows)
            msngY += sec.Height
        End Sub
    End Class

End Namespace

Namespace GrapeCity.ActiveReports.SectionReportModel

    ''' <summary>帳票の 1 区画。高さ(mm)とその中のフィールド。</summary>
    Public Class Section

        ''' <summary>高さ(mm)。0 なら置かない。</summary>
        Public Property Height As Single = 0
        ''' <summary>文字の既定の大きさ(pt)。</summary>
        Public Property FontSize As Single = 9

        Private ReadOnly mlstField As New List(Of FieldDef)

        ''' <summary>置いたもの 1 つ。文字は Calc がセクションの行から値を出す。</summary>
        Private Class FieldDef
            Public X As Single
            Public Y As Single
            Public Width As Single          '0 以下は右余白まで
            Public Size As Single           '0 はセクションの FontSize
            Public Bold As Boolean
            Public Align As StringAlignment
            Public Format As String = ""
            Public IsLine As Boolean
            Public Calc As Func(Of DataRow(), Object)
        End Class

        ''' <summary>固定の文字。</summary>
        Public Sub AddLabel(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal strText As String, _
                            Optional ByVal sngSize As Single = 0, _
                            Optional ByVal enmAlign As StringAlignment = StringAlignment.Near, _
                            Optional ByVal blnBold As Boolean = False)
            mlstField.Add(New FieldDef With {.X = x, .Y = y, .Width = w, .Calc = Function(rows) strText, .Size = sngSize, .Align = enmAlign, .Bold = blnBold})
        End Sub

        ''' <summary>行の列の値（フッターではその区切りの最後の行）。</summary>
        Public Sub AddField(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal strDataField As String, _
                            Optional ByVal strFormat As String = "", _
                            Optional ByVal enmAlign As StringAlignment = StringAlignment.Near, _
                            Optional ByVal sngSize As Single = 0)
            AddCalc(x, y, w, Function(rows) rows(rows.Length - 1)(strDataField), strFormat, enmAlign, sngSize)
        End Sub

        ''' <summary>セクションの行（グループフッターはグループ、帳票フッターは全行）の列の合計（右寄せ）。</summary>
        Public Sub AddSum(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal strDataField As String, _
                          Optional ByVal strFormat As String = "#,##0")
            AddCalc(x, y, w, Function(rows) rows.Sum(Function(r) fncDec(r(strDataField))), strFormat, StringAlignment.Far)
        End Sub

        ''' <summary>セクションの行から計算する値。</summary>
        Public Sub AddCalc(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal fncValue As Func(Of DataRow(), Object), _
                           Optional ByVal strFormat As String = "", _
                           Optional ByVal enmAlign As StringAlignment = StringAlignment.Near, _
                           Optional ByVal sngSize As Single = 0)
            mlstField.Add(New FieldDef With {.X = x, .Y = y, .Width = w, .Calc = fncValue, .Format = strFormat, .Align = enmAlign, .Size = sngSize})
        End Sub

        ''' <summary>横罫線（w が 0 以下なら右余白まで）。</summary>
        Public Sub AddLine(ByVal x As Single, ByVal y As Single, Optional ByVal w As Single = 0)
            mlstField.Add(New FieldDef With {.X = x, .Y = y, .Width = w, .IsLine = True})
        End Sub

        ''' <summary>数（DBNull・文字は 0）。</summary>
        Private Shared Function fncDec(ByVal obj As Object) As Decimal
            If obj Is Nothing OrElse IsDBNull(obj) OrElse Not IsNumeric(obj) Then Return 0
            Return CDec(obj)
        End Function

        ''' <summary>値を文字にする。書式は数の時だけ当てる。</summary>
        Private Shared Function fncText(ByVal f As FieldDef, ByVal rows As DataRow()) As String
            Dim obj As Object = f.Calc(rows)
            If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
            If f.Format <> "" AndAlso Not TypeOf obj Is String AndAlso IsNumeric(obj) Then
                Return CDec(obj).ToString(f.Format)
            End If
            Return obj.ToString().Trim()
        End Function

        ''' <summary>ページの (x0, y0) を左上としてフィールドを描き込む。</summary>
        Friend Sub subDraw(ByVal page As Global.GrapeCity.ActiveReports.Document.Section.Page, _
                           ByVal x0 As Single, ByVal y0 As Single, ByVal sngWidth As Single, ByVal rows As DataRow())
            For Each f As FieldDef In mlstField
                Dim w As Single = f.Width
                If w <= 0 Then w = sngWidth - f.X
                Dim item As New Global.GrapeCity.ActiveReports.Document.PageItem With {
                    .X = x0 + f.X, .Y = y0 + f.Y, .Width = w, .IsLine = f.IsLine}
                If Not f.IsLine Then
                    item.FontSize = If(f.Size > 0, f.Size, FontSize)
                    item.Height = item.FontSize * 0.3528F * 1.5F
                    item.Bold = f.Bold
                    item.Align = f.Align
                    item.Text = fncText(f, rows)
                    If item.Text = "" Then Continue For
                End If
                page.Items.Add(item)
            Next
        End Sub
    End Class

End Namespace

Namespace GrapeCity.ActiveReports.Document

    ''' <summary>割り付けたページの集まり。</summary>
    Public Class SectionDocument
        Public ReadOnly Property Pages As New List(Of Global.GrapeCity.ActiveReports.Document.Section.Page)
        Public ReadOnly Property Printer As New Global.GrapeCity.ActiveReports.Printing.Printer

        ''' <summary>Run がページを作り直した。</summary>
        Public Event PagesChanged As EventHandler

        Friend Sub subPagesChanged()
            RaiseEvent PagesChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>ページ上の文字 1 つ、または横罫線（mm、文字はポイント）。</summary>
    Public Class PageItem
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Text As String = ""
        Public Property FontSize As Single = 9
        Public Property Bold As Boolean
        Public Property Align As StringAlignment = StringAlignment.Near
        Public Property IsLine As Boolean
    End Class

End Namespace

Namespace GrapeCity.ActiveReports.Document.Section

    ''' <summary>1 ページ（mm）。</summary>
    Public Class Page
        Public Property Width As Single
        Public Property Height As Single
        Public ReadOnly Property Items As New List(Of Global.GrapeCity.ActiveReports.Document.PageItem)
    End Class

End Namespace

Namespace GrapeCity.ActiveReports.Printing

    ''' <summary>用紙の向き（装置は動かさない）。</summary>
    Public Class Printer
        Public Property Landscape As Boolean = False
    End Class

End Namespace

Namespace GrapeCity.ActiveReports.Viewer.Win

    ''' <summary>Document のページを上から順に並べて見せるスクロールパネル。幅に合わせて縮小する。</summary>
    Public Class Viewer
        Inherits Panel

        Private Const mcGAP As Integer = 12          'ページの間(px)
        Private mDocument As Global.GrapeCity.ActiveReports.Document.SectionDocument

        ''' <summary>
        ''' This viewer has no toolbar, zoom or print commands. It only stacks the pages, scales
        ''' them to the panel width (never below 1 pixel per mm) and scrolls. The ActiveReports
        ''' viewer comes with its own toolbar for these.
        ''' </summary>
        Public Sub New()
            AutoScroll = True
            BackColor = Color.DimGray
            TabStop = True
            SetStyle(ControlStyles.Selectable, True)
        End Sub

        ''' <summary>見せる文書。Run が後から埋めても描き直す。</summary>
        Public Property Document As Global.GrapeCity.ActiveReports.Document.SectionDocument
            Get
                Return mDocument
            End Get
            Set(value As Global.GrapeCity.ActiveReports.Document.SectionDocument)
                If mDocument IsNot Nothing Then RemoveHandler mDocument.PagesChanged, AddressOf subPagesChanged
                mDocument = value
                If mDocument IsNot Nothing Then AddHandler mDocument.PagesChanged, AddressOf subPagesChanged
                subBuild()
            End Set
        End Property

        Private Sub subPagesChanged(sender As Object, e As EventArgs)
            subBuild()
        End Sub

        Private Sub subBuild()
            SuspendLayout()
            Do While Controls.Count > 0
                Dim ctl As Control = Controls(0)
                Controls.Remove(ctl)
                ctl.Dispose()
            Loop
            If mDocument IsNot Nothing Then
                For Each page In mDocument.Pages
                    Controls.Add(New PageView(page))
                Next
            End If
            AutoScrollPosition = New Point(0, 0)
            ResumeLayout()
            subArrange()
        End Sub

        ''' <summary>ページを幅に合わせた大きさで縦に並べる。</summary>
        Private Sub subArrange()
            If Controls.Count = 0 Then Return
            Dim intAvail As Integer = ClientSize.Width - mcGAP * 2 - SystemInformation.VerticalScrollBarWidth
            Dim y As Integer = mcGAP
            Dim pos As Point = AutoScrollPosition
            For Each pv As PageView In Controls
                Dim sngScale As Single = Math.Max(1.0F, intAvail / pv.Page.Width)   'px / mm
                pv.sngScale = sngScale
                pv.Size = New Size(CInt(pv.Page.Width * sngScale), CInt(pv.Page.Height * sngScale))
                pv.Location = New Point(mcGAP + pos.X, y + pos.Y)
                y += pv.Height + mcGAP
            Next
            AutoScrollMinSize = New Size(Controls(0).Width + mcGAP * 2, y)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            subArrange()
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>矢印・PageUp/PageDown・Home/End で縦に送る。</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            Dim y As Integer = -AutoScrollPosition.Y
            Select Case e.KeyCode
                Case Keys.Up : y -= 40
                Case Keys.Down : y += 40
                Case Keys.PageUp : y -= ClientSize.Height
                Case Keys.PageDown : y += ClientSize.Height
                Case Keys.Home : y = 0
                Case Keys.End : y = AutoScrollMinSize.Height
                Case Else
                    MyBase.OnKeyDown(e)
                    Return
            End Select
            AutoScrollPosition = New Point(-AutoScrollPosition.X, Math.Max(0, y))
            e.Handled = True
        End Sub

        ''' <summary>1 ページを白い紙として描く。</summary>
        Private Class PageView
            Inherits Control

            Public ReadOnly Page As Global.GrapeCity.ActiveReports.Document.Section.Page
            Public sngScale As Single = 3

            Public Sub New(ByVal p As Global.GrapeCity.ActiveReports.Document.Section.Page)
                Page = p
                BackColor = Color.White
                SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
            End Sub

            Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
                Parent.Focus()
                MyBase.OnMouseDown(e)
            End Sub

            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                Dim g As Graphics = e.Graphics
                Dim dicFont As New Dictionary(Of String, Font)
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
                Using sf As New StringFormat(StringFormatFlags.NoWrap)
                    sf.LineAlignment = StringAlignment.Center
                    sf.Trimming = StringTrimming.Character
                    For Each item In Page.Items
                        If item.IsLine Then
                            g.DrawLine(Pens.Black, item.X * sngScale, item.Y * sngScale, (item.X + item.Width) * sngScale, item.Y * sngScale)
                        Else
                            ' 大きさ pt → mm → px。同じ大きさの書体は使い回す
                            Dim strKey As String = item.FontSize.ToString() & item.Bold.ToString()
                            If Not dicFont.ContainsKey(strKey) Then
                                ' Every text item is drawn in this one fixed typeface, whatever
                                ' the report asked for, while ActiveReports draws each control in
                                ' its own font.
                                dicFont(strKey) = New Font("ＭＳ ゴシック", Math.Max(1.0F, item.FontSize * 0.3528F * sngScale), _
                                                           If(item.Bold, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.Pixel)
                            End If
                            sf.Alignment = item.Align
                            g.DrawString(item.Text, dicFont(strKey), Brushes.Black, _
                                         New RectangleF(item.X * sngScale, item.Y * sngScale, item.Width * sngScale, item.Height * sngScale), sf)
                        End If
                    Next
                End Using
                For Each fnt As Font In dicFont.Values
                    fnt.Dispose()
                Next
                MyBase.OnPaint(e)
            End Sub
        End Class
    End Class

End Namespace
