' 代替（stand-in）: GrapeCity.Win.MultiRow の代わりに DataGridView で動く小さなグリッド。
' このファイルはグリッド本体 GcMultiRow と、その編集コントロール（TextBoxEditingControl,
' NumericUpDownEditingControl）。テンプレートの各セルが DataGridView の一列になり、一行が伝票の一明細。
' 二段組みのテンプレートは一段に並べ替える（上段の左から右、続いて下段の左から右）。横にはみ出す分は
' 横スクロールで見る。表示は DataGridView が受け持ち、カーソル移動・検証・編集はこのクラスが受け持つ
' （DataGridView 自身の選択と編集は使わず、編集中のセルの上に編集コントロールを重ねる）。
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Reflection

Namespace GrapeCity.Win.MultiRow

    ''' <summary>グリッドの行の並び（読み取り専用。行の数は RowCount で変える）。</summary>
    Public Class RowCollection
        Inherits ReadOnlyCollection(Of Row)

        ''' <summary>
        ''' MultiRow's own row collection also lets code add, insert and remove rows. Here code has
        ''' to set RowCount, which only appends template rows or trims rows from the end.
        ''' </summary>
        Friend Sub New(ByVal list As IList(Of Row))
            MyBase.New(list)
        End Sub
    End Class

    ''' <summary>
    ''' 明細グリッド。Template の Row.Cells が一行のセル、RowCount が行数。
    ''' カーソルは Selectable なセル（行も Selectable）にだけ止まる。Enter（既定、または
    ''' ShortcutKeyManager で登録したキー）でタブ順の次のセルへ、行の最後のセルからは次の行の最初の
    ''' セルへ進む。セルを離れる前に CellValidating が起き、Cancel されるとカーソルはそのセルに留まる。
    ''' </summary>
    Public Class GcMultiRow
        Inherits UserControl
        Implements ISupportInitialize

        Private WithEvents mdgv As InnerGrid
        Private mTemplate As Template
        Private ReadOnly mlstRows As New List(Of Row)()
        Private ReadOnly mRows As RowCollection

        Private mintColOfCell As Integer() = New Integer() {}   ' セル番号 → DataGridView の列（非表示は -1）
        Private mintCellOfCol As Integer() = New Integer() {}   ' DataGridView の列 → セル番号
        Private mintTabOrder As Integer() = New Integer() {}    ' タブ順のセル番号

        Private mintCurRow As Integer = -1          ' カーソルの行（なければ -1）
        Private mintCurCell As Integer = -1         ' カーソルのセル番号

        Private mEditor As Control                  ' 表示中の編集コントロール（なければ Nothing）
        Private mstrEditStartText As String = ""    ' 編集開始時の文字（変わっていなければ値を書き戻さない）
        Private ReadOnly mTextEditor As TextBoxEditingControl
        Private ReadOnly mNumEditor As NumericUpDownEditingControl

        Private mblnInEnter As Boolean              ' CellEnter の中（入ったばかりのセルからの移動は検証しない）
        Private mblnInValidating As Boolean         ' CellValidating の中（重ねて検証しない）
        Private mintEnterCount As Integer           ' CellEnter を起こした回数
        Private mintEnterAtFocus As Integer
        Private mblnSelectOnFocus As Boolean        ' 検証で止められた後、編集コントロールにフォーカスが戻ったら全選択する
        Private mblnLeaveValidated As Boolean       ' フォーカスが出るときの検証を済ませた（Mono は Validating を重ねて起こすことがある）

        ' ダブルクリックの一打目（グリッド上）の時刻と位置。二打目は編集コントロールに当たる
        Private mdtLastDown As DateTime = DateTime.MinValue
        Private mintLastDownRow As Integer = -1
        Private mintLastDownCell As Integer = -1

        ''' <summary>
        ''' The cursor cell is always painted in this fixed colour. The selection colours of the
        ''' cell styles are never shown, because CellFormatting sets them equal to the normal
        ''' colours. In MultiRow the current and selected cells take their look from the cell
        ''' styles.
        ''' </summary>
        Private Shared ReadOnly sclrCurrent As Color = Color.FromArgb(255, 255, 192)   ' カーソルのセルと編集コントロールの背景

        Private mblnReadOnly As Boolean
        Private menmScrollBars As ScrollBars = ScrollBars.Both
        Private ReadOnly mAltStyle As CellStyle
        Private ReadOnly mShortcut As New ShortcutKeyManager()
        Private ReadOnly mToolTip As New ToolTip()
        Private mintTipRow As Integer = -1           ' マウスの下のセル（ツールチップ用）
        Private mintTipCol As Integer = -1

        Public Event CellEnter As EventHandler(Of CellEventArgs)
        Public Event CellLeave As EventHandler(Of CellEventArgs)
        Public Event CellValidating As EventHandler(Of CellValidatingEventArgs)
        Public Event CellContentClick As EventHandler(Of CellEventArgs)
        Public Event EditingControlShowing As EventHandler(Of EditingControlShowingEventArgs)

        Public Sub New()
            mRows = New RowCollection(mlstRows)
            mAltStyle = New CellStyle()
            mAltStyle.mGrid = Me

            mdgv = New InnerGrid()
            mdgv.mOwner = Me
            With mdgv
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .AllowUserToResizeColumns = False
                .AllowUserToOrderColumns = False
                .ReadOnly = True
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .RowHeadersVisible = False
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .ColumnHeadersHeight = 28
                .EnableHeadersVisualStyles = False
                .ScrollBars = ScrollBars.Both
                .GridColor = Color.LightGray
                .BackgroundColor = SystemColors.AppWorkspace
                .ShowCellToolTips = False
            End With

            mTextEditor = New TextBoxEditingControl()
            mTextEditor.mOwner = Me
            mTextEditor.Visible = False
            mTextEditor.BorderStyle = BorderStyle.None

            mNumEditor = New NumericUpDownEditingControl()
            mNumEditor.mOwner = Me
            mNumEditor.Visible = False
            mNumEditor.BorderStyle = BorderStyle.None

            mdgv.Controls.Add(mTextEditor)
            mdgv.Controls.Add(mNumEditor)
            Me.Controls.Add(mdgv)
        End Sub

#Region "デザイナーが設定するもの"
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>行の追加をユーザーに許すか（この代替では行は RowCount でだけ増えるので保持するだけ）。</summary>
        Public Property AllowUserToAddRows As Boolean
        ''' <summary>
        ''' These three are stored and never read. Users cannot delete rows, resize cells or zoom
        ''' here whatever they are set to, while in MultiRow they switch those user actions on or
        ''' off.
        ''' </summary>
        Public Property AllowUserToDeleteRows As Boolean
        Public Property AllowUserToResize As Boolean
        Public Property AllowUserToZoom As Boolean

        ''' <summary>編集の始め方（EditMode の説明のとおり、どの値でもセルに入ると編集が始まる）。</summary>
        Public Property EditMode As EditMode = EditMode.EditOnEnter

        ''' <summary>
        ''' スクロールバー。None 以外は縦横とも必要なときに出す（二段組みを一段に並べるので横にはみ出すため）。
        ''' </summary>
        Public Property ScrollBars As ScrollBars
            Get
                Return menmScrollBars
            End Get
            Set(value As ScrollBars)
                menmScrollBars = value
                mdgv.ScrollBars = If(value = ScrollBars.None, ScrollBars.None, ScrollBars.Both)
            End Set
        End Property

        ''' <summary>
        ''' 型紙。代入すると列と見出し（ColumnHeaderCell の Value）を作り直し、各行のセルを新しい型紙から
        ''' 作り直す（値・ツールチップ・行の Selectable は同じ名前のセルへ引き継ぐ）。
        ''' </summary>
        Public Property Template As Template
            Get
                Return mTemplate
            End Get
            Set(value As Template)
                subCloseEditor(True)
                ' 値の引き継ぎ
                Dim lstValues As New List(Of Dictionary(Of String, Object))()
                Dim lstTips As New List(Of Dictionary(Of String, String))()
                Dim lstSelectable As New List(Of Boolean)()
                For Each objRow As Row In mlstRows
                    Dim dicV As New Dictionary(Of String, Object)()
                    Dim dicT As New Dictionary(Of String, String)()
                    For Each objCell As Cell In objRow.Cells
                        If objCell.Name <> "" AndAlso Not dicV.ContainsKey(objCell.Name) Then
                            dicV(objCell.Name) = objCell.Value
                            dicT(objCell.Name) = objCell.ToolTipText
                        End If
                    Next
                    lstValues.Add(dicV)
                    lstTips.Add(dicT)
                    lstSelectable.Add(objRow.Selectable)
                Next
                Dim strCurName As String = ""
                If CurrentCell IsNot Nothing Then strCurName = CurrentCell.Name
                Dim intCurRow As Integer = mintCurRow

                subRemoveRows(0)
                mTemplate = value
                subBuildColumns()
                If mTemplate Is Nothing Then
                    mintCurRow = -1
                    mintCurCell = -1
                    Return
                End If
                subAddRows(lstValues.Count)
                For intR As Integer = 0 To lstValues.Count - 1
                    Dim objRow As Row = mlstRows(intR)
                    objRow.Selectable = lstSelectable(intR)
                    For Each objCell As Cell In objRow.Cells
                        If lstValues(intR).ContainsKey(objCell.Name) Then
                            objCell.Value = lstValues(intR)(objCell.Name)
                            objCell.ToolTipText = lstTips(intR)(objCell.Name)
                        End If
                    Next
                Next
                ' カーソルは同じ名前のセルに戻す（止まれなければ消す）
                mintCurRow = -1
                mintCurCell = -1
                If intCurRow >= 0 AndAlso intCurRow < mlstRows.Count Then
                    Dim intCell As Integer = mTemplate.Row.Cells.fncIndexOf(strCurName)
                    If fncCanStop(intCurRow, intCell, False) Then
                        mintCurRow = intCurRow
                        mintCurCell = intCell
                        subShowCurrent()
                        subBeginEditIfFocused()
                    End If
                End If
                mdgv.Invalidate()
            End Set
        End Property
#End Region

#Region "行とセル"
        ''' <summary>行数。増やすと型紙のセル（初期値つき）で行が加わり、減らすと末尾の行が消える。</summary>
        Public Property RowCount As Integer
            Get
                Return mlstRows.Count
            End Get
            Set(value As Integer)
                If value < 0 Then value = 0
                If mTemplate Is Nothing Then Return
                If value > mlstRows.Count Then
                    subAddRows(value - mlstRows.Count)
                ElseIf value < mlstRows.Count Then
                    subRemoveRows(value)
                End If
            End Set
        End Property

        Public ReadOnly Property Rows As RowCollection
            Get
                Return mRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal rowIndex As Integer, ByVal cellName As String) As Cell
            Get
                Dim intCell As Integer = -1
                If mTemplate IsNot Nothing Then intCell = mTemplate.Row.Cells.fncIndexOf(cellName)
                If intCell < 0 Then Throw New ArgumentException("セル名がありません: " & cellName, NameOf(cellName))
                Return mlstRows(rowIndex).Cells(intCell)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal rowIndex As Integer, ByVal cellIndex As Integer) As Cell
            Get
                Return mlstRows(rowIndex).Cells(cellIndex)
            End Get
        End Property

        Public ReadOnly Property CurrentRow As Row
            Get
                If mintCurRow < 0 OrElse mintCurRow >= mlstRows.Count Then Return Nothing
                Return mlstRows(mintCurRow)
            End Get
        End Property

        Public ReadOnly Property CurrentCell As Cell
            Get
                If mintCurRow < 0 OrElse mintCurRow >= mlstRows.Count Then Return Nothing
                Return mlstRows(mintCurRow).Cells(mintCurCell)
            End Get
        End Property

        ''' <summary>カーソルの位置。設定すると（止まれるセルなら）今のセルを検証してから移る。</summary>
        Public Property CurrentCellPosition As CellPosition
            Get
                If CurrentCell Is Nothing Then Return New CellPosition(-1, "")
                Return New CellPosition(mintCurRow, CurrentCell.Name)
            End Get
            Set(value As CellPosition)
                If mTemplate Is Nothing Then Return
                Dim intCell As Integer = mTemplate.Row.Cells.fncIndexOf(value.CellName)
                If Not fncCanStop(value.RowIndex, intCell, False) Then Return
                If value.RowIndex = mintCurRow AndAlso intCell = mintCurCell Then Return
                If Not fncValidateForMove() Then Return
                If Not fncCanStop(value.RowIndex, intCell, False) Then Return
                subGoTo(value.RowIndex, intCell)
            End Set
        End Property

        ''' <summary>表示中の編集コントロール（TextBoxEditingControl か NumericUpDownEditingControl）。</summary>
        Public ReadOnly Property EditingControl As Control
            Get
                Return mEditor
            End Get
        End Property

        ''' <summary>編集中の値をセルへ確定して編集を終える。</summary>
        Public Function EndEdit() As Boolean
            subCloseEditor(True)
            Return True
        End Function

        Public Sub ClearSelection()
            mdgv.ClearSelection()
        End Sub

        ''' <summary>True の間はどのセルも編集できない（カーソル移動とチェックのクリックイベントはそのまま）。</summary>
        Public Property [ReadOnly] As Boolean
            Get
                Return mblnReadOnly
            End Get
            Set(value As Boolean)
                mblnReadOnly = value
                If value Then
                    subCloseEditor(True)
                Else
                    subBeginEditIfFocused()
                End If
            End Set
        End Property

        ''' <summary>奇数行（2 行目、4 行目…）のスタイル。GradientStyle を明示していないセルの背景になる。</summary>
        Public ReadOnly Property AlternatingRowsDefaultCellStyle As CellStyle
            Get
                Return mAltStyle
            End Get
        End Property

        Public ReadOnly Property ShortcutKeyManager As ShortcutKeyManager
            Get
                Return mShortcut
            End Get
        End Property
#End Region

#Region "列と行を作る"
        Private Sub subBuildColumns()
            mdgv.RowCount = 0
            mdgv.Columns.Clear()
            mintColOfCell = New Integer() {}
            mintCellOfCol = New Integer() {}
            mintTabOrder = New Integer() {}
            If mTemplate Is Nothing Then Return

            Dim objCells As CellCollection = mTemplate.Row.Cells
            mintColOfCell = Enumerable.Repeat(-1, objCells.Count).ToArray()

            ' 表示順: 上の段から、同じ段は左から
            Dim lstShow As List(Of Cell) = objCells.Where(Function(c) c.Visible) _
                                                  .OrderBy(Function(c) c.Location.Y) _
                                                  .ThenBy(Function(c) c.Location.X) _
                                                  .ThenBy(Function(c) c.CellIndex).ToList()
            Dim lstCol As New List(Of Integer)()
            ' Every row gets one height: 22 px, or the tallest cell font height plus 8 if that is
            ' larger (a font 19 px high gives 27). Neither the template row's Height nor any
            ' cell's height is used, whereas MultiRow sizes rows from the template.
            Dim intRowHeight As Integer = 22
            Dim intHeadHeight As Integer = 24
            ' 行ヘッダーのセルは DataGridView の行ヘッダー（行番号）にする
            mdgv.RowHeadersVisible = False
            For Each objCell As Cell In lstShow
                If TypeOf objCell Is RowHeaderCell Then
                    subSetRowHeader(DirectCast(objCell, RowHeaderCell))
                    Continue For
                End If
                Dim objCol As DataGridViewColumn
                If TypeOf objCell Is CheckBoxCell Then
                    objCol = New DataGridViewCheckBoxColumn()
                Else
                    objCol = New DataGridViewTextBoxColumn()
                End If
                objCol.Name = objCell.Name
                objCol.Width = Math.Max(objCell.Size.Width, 8)
                objCol.SortMode = DataGridViewColumnSortMode.NotSortable
                objCol.ReadOnly = True

                Dim objHead As ColumnHeaderCell = fncHeaderFor(objCell)
                If objHead IsNot Nothing Then
                    objCol.HeaderText = objHead.DisplayText
                    Dim st As CellStyle = objHead.Style
                    With objCol.HeaderCell.Style
                        If st.BackColor <> Color.Empty Then .BackColor = st.BackColor : .SelectionBackColor = st.BackColor
                        If st.ForeColor <> Color.Empty Then .ForeColor = st.ForeColor : .SelectionForeColor = st.ForeColor
                        If st.Font IsNot Nothing Then
                            .Font = st.Font
                            intHeadHeight = Math.Max(intHeadHeight, st.Font.Height + 10)
                        End If
                        .Alignment = fncAlign(st.TextAlign)
                        .WrapMode = DataGridViewTriState.False
                    End With
                Else
                    objCol.HeaderText = ""
                End If
                If objCell.Style.Font IsNot Nothing Then intRowHeight = Math.Max(intRowHeight, objCell.Style.Font.Height + 8)

                mdgv.Columns.Add(objCol)
                mintColOfCell(objCell.CellIndex) = objCol.Index
                lstCol.Add(objCell.CellIndex)
            Next
            mintCellOfCol = lstCol.ToArray()
            mdgv.RowTemplate.Height = intRowHeight
            mdgv.ColumnHeadersHeight = intHeadHeight

            ' タブ順: TabIndex、同じなら並びの順（見出し・行ヘッダーは除く）
            mintTabOrder = objCells.Where(Function(c) Not TypeOf c Is RowHeaderCell AndAlso Not TypeOf c Is ColumnHeaderCell) _
                                   .OrderBy(Function(c) c.TabIndex) _
                                   .ThenBy(Function(c) c.CellIndex) _
                                   .Select(Function(c) c.CellIndex).ToArray()
        End Sub

        ''' <summary>行ヘッダー（行番号の欄）の幅と色を、行ヘッダーのセルとその上の見出しセルから決める。</summary>
        Private Sub subSetRowHeader(ByVal objCell As RowHeaderCell)
            mdgv.RowHeadersVisible = True
            mdgv.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            mdgv.RowHeadersWidth = Math.Max(objCell.Size.Width, 8)
            Dim st As CellStyle = objCell.Style
            With mdgv.RowHeadersDefaultCellStyle
                If st.BackColor <> Color.Empty Then .BackColor = st.BackColor : .SelectionBackColor = st.BackColor
                If st.ForeColor <> Color.Empty Then .ForeColor = st.ForeColor : .SelectionForeColor = st.ForeColor
                If st.Font IsNot Nothing Then .Font = st.Font
                .Alignment = fncAlign(st.TextAlign)
            End With
            Dim objHead As ColumnHeaderCell = fncHeaderFor(objCell)
            If objHead IsNot Nothing Then
                With mdgv.TopLeftHeaderCell.Style
                    If objHead.Style.BackColor <> Color.Empty Then .BackColor = objHead.Style.BackColor
                    If objHead.Style.ForeColor <> Color.Empty Then .ForeColor = objHead.Style.ForeColor
                End With
                mdgv.TopLeftHeaderCell.Value = objHead.DisplayText
            End If
        End Sub

        ''' <summary>行のセルの位置に重なる見出しセル（二段の見出しは段の高さの割合で合わせる）。</summary>
        Private Function fncHeaderFor(ByVal objCell As Cell) As ColumnHeaderCell
            ' A column keeps at most one header text, taken from the header cell that covers both
            ' its X and its vertical place. The other tier of a two-tier header is therefore
            ' dropped, while MultiRow shows every tier. Example: a cell at Y 20 in a 40 px row
            ' gives 20.5 / 40 = 0.51. In a 40 px header section, the header cell spanning Y 20 to
            ' 40 covers 0.5 to 1 and is chosen, and the one spanning 0 to 20 is not.
            Dim dblRowH As Double = Math.Max(1, If(mTemplate.Row.Height > 0, mTemplate.Row.Height, objCell.Location.Y + objCell.Size.Height))
            Dim dblPos As Double = (objCell.Location.Y + 0.5) / dblRowH
            Dim intX As Integer = objCell.Location.X
            For Each objSec As ColumnHeaderSection In mTemplate.ColumnHeaders
                Dim dblSecH As Double = Math.Max(1, objSec.Height)
                For Each objHead As Cell In objSec.Cells
                    Dim objCH As ColumnHeaderCell = TryCast(objHead, ColumnHeaderCell)
                    If objCH Is Nothing Then Continue For
                    If intX < objCH.Location.X OrElse intX >= objCH.Location.X + objCH.Size.Width Then Continue For
                    Dim dblTop As Double = objCH.Location.Y / dblSecH
                    Dim dblBottom As Double = (objCH.Location.Y + objCH.Size.Height) / dblSecH
                    If dblPos >= dblTop AndAlso dblPos < dblBottom Then Return objCH
                Next
            Next
            Return Nothing
        End Function

        Private Sub subAddRows(ByVal intCount As Integer)
            If intCount <= 0 OrElse mTemplate Is Nothing Then Return
            For intI As Integer = 1 To intCount
                Dim objRow As New Row()
                objRow.mintIndex = mlstRows.Count
                objRow.Height = mTemplate.Row.Height
                objRow.Width = mTemplate.Row.Width
                objRow.Border = mTemplate.Row.Border
                For Each objCell As Cell In mTemplate.Row.Cells
                    objRow.Cells.Add(objCell.fncCloneFor(objRow, Me))
                Next
                mlstRows.Add(objRow)
            Next
            If mintCellOfCol.Length > 0 Then mdgv.RowCount = mlstRows.Count
            For intR As Integer = mlstRows.Count - intCount To mlstRows.Count - 1
                For Each objCell As Cell In mlstRows(intR).Cells
                    If TypeOf objCell Is RowHeaderCell AndAlso intR < mdgv.RowCount Then
                        mdgv.Rows(intR).HeaderCell.Value = objCell.DisplayText
                    End If
                    If TypeOf objCell Is CheckBoxCell Then subCellValueChanged(objCell)
                Next
            Next
            subSyncDgvCurrent()
        End Sub

        Private Sub subRemoveRows(ByVal intFrom As Integer)
            If intFrom >= mlstRows.Count Then Return
            If mintCurRow >= intFrom Then
                subCloseEditor(False)
                mintCurRow = -1
                mintCurCell = -1
            End If
            For intR As Integer = intFrom To mlstRows.Count - 1
                For Each objCell As Cell In mlstRows(intR).Cells
                    objCell.mGrid = Nothing
                    objCell.Style.mGrid = Nothing
                Next
                mlstRows(intR).mintIndex = -1
            Next
            mlstRows.RemoveRange(intFrom, mlstRows.Count - intFrom)
            If mintCellOfCol.Length > 0 Then mdgv.RowCount = mlstRows.Count
            If mlstRows.Count = 0 Then mdgv.subScrollH(0)    ' 空になったら左端（一段目）に戻す
            subSyncDgvCurrent()
        End Sub
#End Region

#Region "カーソル移動"
        ''' <summary>行 intRow のセル intCell にカーソルを置けるか（キーでの移動なら TabStop も要る）。</summary>
        Private Function fncCanStop(ByVal intRow As Integer, ByVal intCell As Integer, ByVal blnByKey As Boolean) As Boolean
            If intRow < 0 OrElse intRow >= mlstRows.Count Then Return False
            If intCell < 0 OrElse intCell >= mintColOfCell.Length Then Return False
            If mintColOfCell(intCell) < 0 Then Return False
            Dim objRow As Row = mlstRows(intRow)
            If Not objRow.Selectable Then Return False
            Dim objCell As Cell = objRow.Cells(intCell)
            If TypeOf objCell Is RowHeaderCell OrElse TypeOf objCell Is ColumnHeaderCell Then Return False
            If Not objCell.Selectable OrElse Not objCell.Visible Then Return False
            If blnByKey AndAlso Not objCell.TabStop Then Return False
            Return True
        End Function

        Private Function fncFindFirst(ByVal intFromRow As Integer, ByRef intRow As Integer, ByRef intCell As Integer) As Boolean
            For intR As Integer = Math.Max(0, intFromRow) To mlstRows.Count - 1
                For Each intC As Integer In mintTabOrder
                    If fncCanStop(intR, intC, True) Then
                        intRow = intR
                        intCell = intC
                        Return True
                    End If
                Next
            Next
            Return False
        End Function

        Private Function fncFindNext(ByRef intRow As Integer, ByRef intCell As Integer) As Boolean
            If mintCurRow < 0 Then Return fncFindFirst(0, intRow, intCell)
            Dim intPos As Integer = Array.IndexOf(mintTabOrder, mintCurCell)
            For intR As Integer = mintCurRow To mlstRows.Count - 1
                Dim intStart As Integer = If(intR = mintCurRow, intPos + 1, 0)
                For intK As Integer = intStart To mintTabOrder.Length - 1
                    If fncCanStop(intR, mintTabOrder(intK), True) Then
                        intRow = intR
                        intCell = mintTabOrder(intK)
                        Return True
                    End If
                Next
            Next
            Return False
        End Function

        Private Function fncFindPrevious(ByRef intRow As Integer, ByRef intCell As Integer) As Boolean
            If mintCurRow < 0 Then Return False
            Dim intPos As Integer = Array.IndexOf(mintTabOrder, mintCurCell)
            For intR As Integer = mintCurRow To 0 Step -1
                Dim intStart As Integer = If(intR = mintCurRow, intPos - 1, mintTabOrder.Length - 1)
                For intK As Integer = intStart To 0 Step -1
                    If fncCanStop(intR, mintTabOrder(intK), True) Then
                        intRow = intR
                        intCell = mintTabOrder(intK)
                        Return True
                    End If
                Next
            Next
            Return False
        End Function

        ''' <summary>タブ順で次のセルへ。先に今のセルを検証する（検証で行や選択可否が変わるため、行き先はその後で決める）。</summary>
        Friend Sub subMoveToNextCell()
            If mTemplate Is Nothing Then Return
            If Not fncValidateForMove() Then Return
            Dim intRow, intCell As Integer
            If fncFindNext(intRow, intCell) Then
                subGoTo(intRow, intCell)
            Else
                subStay()
            End If
        End Sub

        Private Sub subMoveToPreviousCell()
            If Not fncValidateForMove() Then Return
            Dim intRow, intCell As Integer
            If fncFindPrevious(intRow, intCell) Then
                subGoTo(intRow, intCell)
            Else
                subStay()
            End If
        End Sub

        ''' <summary>タブ順で最初に止まれるセル（先頭行から探す）へ。</summary>
        Friend Sub subMoveToFirstCell()
            If mTemplate Is Nothing Then Return
            If Not fncValidateForMove() Then Return
            Dim intRow, intCell As Integer
            If fncFindFirst(0, intRow, intCell) Then subGoTo(intRow, intCell)
        End Sub

        ''' <summary>
        ''' 上（-1）または下（+1）の、選択できる行へ。同じセルに止まれればそこへ、止まれなければその行の
        ''' タブ順の最初のセルへ。
        ''' </summary>
        Friend Sub subMoveRow(ByVal intStep As Integer)
            If mTemplate Is Nothing OrElse mintCurRow < 0 Then Return
            Dim intRow, intCell As Integer
            If Not fncFindRow(intStep, intRow, intCell) Then Return      ' 行き先がなければ何もしない
            If Not fncValidateForMove() Then Return
            If mintCurRow < 0 Then Return
            If fncFindRow(intStep, intRow, intCell) Then subGoTo(intRow, intCell) Else subStay()
        End Sub

        Private Function fncFindRow(ByVal intStep As Integer, ByRef intRow As Integer, ByRef intCell As Integer) As Boolean
            Dim intR As Integer = mintCurRow + intStep
            Do While intR >= 0 AndAlso intR < mlstRows.Count
                If fncCanStop(intR, mintCurCell, False) Then
                    intRow = intR
                    intCell = mintCurCell
                    Return True
                End If
                For Each intC As Integer In mintTabOrder
                    If fncCanStop(intR, intC, True) Then
                        intRow = intR
                        intCell = intC
                        Return True
                    End If
                Next
                intR += intStep
            Loop
            Return False
        End Function

        ''' <summary>移動の前の検証。CellEnter の中（入ったばかりのセル）からの移動では検証しない。</summary>
        Private Function fncValidateForMove() As Boolean
            If mintCurRow < 0 OrElse mintCurRow >= mlstRows.Count Then Return True
            If mblnInEnter Then Return True
            Return fncValidateCurrent(True)
        End Function

        ''' <summary>今のセルの CellValidating を起こす。Cancel なら False（編集はそのまま）。</summary>
        Private Function fncValidateCurrent(ByVal blnRefocus As Boolean) As Boolean
            If mblnInValidating Then Return True
            Dim objCell As Cell = CurrentCell
            If objCell Is Nothing Then Return True
            Dim objValue As Object
            If mEditor IsNot Nothing Then
                objValue = fncEditorValue(objCell)
            Else
                objValue = fncCellFormattedValue(objCell)
            End If
            Dim e As New CellValidatingEventArgs(mintCurRow, mintCurCell, objCell.Name, objValue)
            mblnInValidating = True
            Try
                RaiseEvent CellValidating(Me, e)
            Finally
                mblnInValidating = False
            End Try
            If e.Cancel Then
                ' メッセージボックスが出たあとはフォーカスがまだ戻っていないことがあるので、戻ってから編集に戻す
                If mEditor IsNot Nothing Then subSelectAll()
                If blnRefocus AndAlso CurrentCell IsNot Nothing AndAlso Me.IsHandleCreated Then
                    mblnSelectOnFocus = True
                    Me.BeginInvoke(New MethodInvoker(AddressOf subBackToEdit))
                End If
                Return False
            End If
            Return True
        End Function

        ''' <summary>検証で止められたセルの編集に戻る（フォームが前面にあるときだけフォーカスを取る）。</summary>
        Private Sub subBackToEdit()
            If CurrentCell Is Nothing Then Return
            If Not Me.ContainsFocus Then
                Dim frm As Form = Me.FindForm()
                If frm Is Nothing OrElse Form.ActiveForm IsNot frm OrElse frm.ActiveControl IsNot Me Then Return
            End If
            If mEditor Is Nothing Then
                subBeginEdit()
            Else
                If Not mEditor.ContainsFocus Then mEditor.Focus()
                subSelectAll()
            End If
            mblnSelectOnFocus = False
        End Sub

        ''' <summary>編集コントロールにフォーカスが戻った: 検証で止められた後なら文字を全選択する（打ち直しやすいように）。</summary>
        Friend Sub subEditorGotFocus()
            If Not mblnSelectOnFocus Then Return
            mblnSelectOnFocus = False
            subSelectAll()
        End Sub

        ''' <summary>検証済みとして移る（編集中の値は確定し、CellLeave → CellEnter → 編集開始）。</summary>
        Private Sub subGoTo(ByVal intRow As Integer, ByVal intCell As Integer)
            If intRow = mintCurRow AndAlso intCell = mintCurCell Then
                If mEditor Is Nothing Then subBeginEditIfFocused()
                Return
            End If
            If mintCurRow >= 0 AndAlso mintCurRow < mlstRows.Count Then
                Dim intOldRow As Integer = mintCurRow
                Dim intOldCell As Integer = mintCurCell
                subCloseEditor(True)
                RaiseEvent CellLeave(Me, New CellEventArgs(intOldRow, intOldCell, mlstRows(intOldRow).Cells(intOldCell).Name))
            End If
            If intRow < 0 OrElse intRow >= mlstRows.Count Then Return
            mintCurRow = intRow
            mintCurCell = intCell
            subShowCurrent()
            subRaiseCellEnter()
            If mintCurRow = intRow AndAlso mintCurCell = intCell Then subBeginEditIfFocused()
        End Sub

        ''' <summary>行き先がないとき（最後のセル）: 値を確定してそのセルで編集を続ける。</summary>
        Private Sub subStay()
            subCloseEditor(True)
            subBeginEditIfFocused()
        End Sub

        Private Sub subRaiseCellEnter()
            If CurrentCell Is Nothing Then Return
            mintEnterCount += 1
            Dim blnSaved As Boolean = mblnInEnter
            mblnInEnter = True
            Try
                RaiseEvent CellEnter(Me, New CellEventArgs(mintCurRow, mintCurCell, CurrentCell.Name))
            Finally
                mblnInEnter = blnSaved
            End Try
        End Sub

        ''' <summary>カーソルのセルが見えるようにスクロールし、描き直す。</summary>
        Private Sub subShowCurrent()
            subSyncDgvCurrent()
            mdgv.Invalidate()
            subPlaceEditor()
        End Sub

        ''' <summary>カーソルのセルが見える位置まで縦横にスクロールする（横は列単位）。</summary>
        Private Sub subSyncDgvCurrent()
            If mintCurRow < 0 OrElse mintCurRow >= mdgv.RowCount OrElse mintCurCell < 0 OrElse
               mintCurCell >= mintColOfCell.Length OrElse mintColOfCell(mintCurCell) < 0 Then Return
            Dim intCol As Integer = mintColOfCell(mintCurCell)
            ' 横: 表示の先頭の列を、カーソルの列が右端まで収まるところへ
            Dim intView As Integer = mdgv.ClientSize.Width - If(mdgv.RowHeadersVisible, mdgv.RowHeadersWidth, 0) - mdgv.fncVScrollWidth()
            Dim intFirst As Integer = mdgv.fncColumnAt(mdgv.HorizontalScrollingOffset)
            Dim intTarget As Integer = intFirst
            If intCol < intFirst Then
                intTarget = intCol
            ElseIf mdgv.fncColumnStart(intCol) + mdgv.Columns(intCol).Width - mdgv.fncColumnStart(intFirst) > intView Then
                ' 右へ送るときは、右端の列まで収まるところまで一度に送る（二段組みの下の段がまとめて見える）
                Dim intRight As Integer = mdgv.fncColumnStart(mdgv.Columns.Count)
                Do While intTarget < intCol AndAlso intRight - mdgv.fncColumnStart(intTarget) > intView
                    intTarget += 1
                Loop
            End If
            If mdgv.HorizontalScrollingOffset <> mdgv.fncColumnStart(intTarget) Then mdgv.subScrollH(mdgv.fncColumnStart(intTarget))
            ' 縦: 行が表示範囲に入るように
            Dim intRowH As Integer = Math.Max(1, mdgv.RowTemplate.Height)
            Dim intViewH As Integer = mdgv.ClientSize.Height - If(mdgv.ColumnHeadersVisible, mdgv.ColumnHeadersHeight, 0) - mdgv.fncHScrollHeight()
            Dim intRows As Integer = Math.Max(1, intViewH \ intRowH)
            Dim intTop As Integer = mdgv.fncFirstRow()
            If mintCurRow < intTop Then
                mdgv.subScrollV(mintCurRow)
            ElseIf mintCurRow >= intTop + intRows Then
                mdgv.subScrollV(mintCurRow - intRows + 1)
            End If
        End Sub
#End Region

#Region "編集"
        Private Sub subBeginEditIfFocused()
            If Me.ContainsFocus Then subBeginEdit()
        End Sub

        ''' <summary>カーソルのセルが編集できれば、その上に編集コントロールを出してフォーカスを渡す。</summary>
        Private Sub subBeginEdit()
            Dim objCell As Cell = CurrentCell
            If objCell Is Nothing Then Return
            ' Only text box and numeric cells ever get an editor. Check boxes are toggled by click
            ' or Space, and any other cell type shows its text but cannot be edited here. MultiRow
            ' gives combo box, date and other cells their own editing controls.
            Dim blnEditable As Boolean = Not mblnReadOnly AndAlso Not objCell.ReadOnly AndAlso
                                         (TypeOf objCell Is TextBoxCell OrElse TypeOf objCell Is NumericUpDownCell)
            If Not blnEditable Then
                subCloseEditor(True)
                If Not mdgv.Focused Then mdgv.Focus()
                Return
            End If
            If mEditor IsNot Nothing Then
                If mEditor.ContainsFocus Then Return
                mEditor.Focus()
                Return
            End If

            Dim st As CellStyle = objCell.Style
            Dim objFont As Font = If(st.Font, mdgv.Font)
            Dim ctl As Control
            If TypeOf objCell Is TextBoxCell Then
                Dim objText As TextBoxCell = DirectCast(objCell, TextBoxCell)
                With mTextEditor
                    .Font = objFont
                    .MaxLength = If(objText.MaxLength > 0, objText.MaxLength, 32767)
                    .TextAlign = fncHAlign(st.TextAlign)
                    .ImeMode = st.ImeMode
                    .Text = objCell.DisplayText
                End With
                ctl = mTextEditor
            Else
                Dim objNum As NumericUpDownCell = DirectCast(objCell, NumericUpDownCell)
                Dim decValue As Decimal = 0D
                If objCell.Value IsNot Nothing AndAlso Not TypeOf objCell.Value Is DBNull AndAlso IsNumeric(objCell.Value) Then decValue = CDec(objCell.Value)
                With mNumEditor
                    .Font = objFont
                    .Minimum = Decimal.MinValue
                    .Maximum = Decimal.MaxValue
                    .DecimalPlaces = Math.Max(0, Math.Min(objNum.DecimalPlaces, 28))
                    .ThousandsSeparator = objNum.ThousandsSeparator
                    .Increment = Math.Max(0D, objNum.Increment)
                    .InterceptArrowKeys = objNum.InterceptArrowKeys
                    .TextAlign = fncHAlign(st.TextAlign)
                    .ImeMode = st.ImeMode
                    ' 増減の幅が 0 ならスピンボタンは役に立たないので、NotShown と同じく出さない
                    .subShowSpinButton(objNum.ShowSpinButton <> CellButtonVisibility.NotShown AndAlso objNum.Increment > 0D)
                    .Value = decValue
                    .Minimum = Math.Min(objNum.Minimum, decValue)
                    .Maximum = Math.Max(objNum.Maximum, decValue)
                    .Text = objCell.DisplayText
                End With
                ctl = mNumEditor
            End If
            ctl.BackColor = sclrCurrent
            ctl.ForeColor = If(st.ForeColor <> Color.Empty, st.ForeColor, SystemColors.WindowText)
            mstrEditStartText = ctl.Text
            mEditor = ctl
            subPlaceEditor()
            ctl.Visible = True
            ctl.BringToFront()
            ctl.Focus()
            subSelectAll()
            RaiseEvent EditingControlShowing(Me, New EditingControlShowingEventArgs(ctl))
        End Sub

        Private Sub subSelectAll()
            If mEditor Is mTextEditor Then
                mTextEditor.SelectAll()
            ElseIf mEditor Is mNumEditor Then
                mNumEditor.Select(0, mNumEditor.Text.Length)
            End If
        End Sub

        ''' <summary>編集を終える。blnCommit なら（文字が変わっていれば）編集中の値をセルへ書く。</summary>
        Private Sub subCloseEditor(ByVal blnCommit As Boolean)
            If mEditor Is Nothing Then Return
            Dim ctl As Control = mEditor
            Dim objCell As Cell = CurrentCell
            Dim objValue As Object = Nothing
            Dim blnChanged As Boolean = (ctl.Text <> mstrEditStartText)
            If blnCommit AndAlso blnChanged AndAlso objCell IsNot Nothing Then objValue = fncEditorValue(objCell)
            mEditor = Nothing
            If blnCommit AndAlso blnChanged AndAlso objCell IsNot Nothing Then objCell.Value = objValue
            If ctl.ContainsFocus Then mdgv.Focus()
            ctl.Visible = False
        End Sub

        ''' <summary>編集中の値（文字セルは文字列・空なら Nothing、数値セルは範囲内に丸めた Decimal）。</summary>
        Private Function fncEditorValue(ByVal objCell As Cell) As Object
            If mEditor Is mNumEditor OrElse TypeOf objCell Is NumericUpDownCell Then
                Return fncParseNumber(mNumEditor.Text, TryCast(objCell, NumericUpDownCell))
            End If
            Dim strText As String = mTextEditor.Text
            If strText = "" Then Return Nothing
            Return strText
        End Function

        ''' <summary>編集していないセルの、検証に渡す値。</summary>
        Private Function fncCellFormattedValue(ByVal objCell As Cell) As Object
            If TypeOf objCell Is NumericUpDownCell Then
                Dim objValue As Object = objCell.Value
                If objValue IsNot Nothing AndAlso Not TypeOf objValue Is DBNull AndAlso IsNumeric(objValue) Then Return CDec(objValue)
                Return 0D
            End If
            If TypeOf objCell Is TextBoxCell Then
                Dim strText As String = objCell.DisplayText
                If strText = "" Then Return Nothing
                Return strText
            End If
            Return objCell.Value
        End Function

        Private Shared Function fncParseNumber(ByVal strText As String, ByVal objCell As NumericUpDownCell) As Decimal
            Dim decValue As Decimal
            Dim strWork As String = If(strText, "").Trim()
            If strWork = "" Then
                decValue = 0D
            ElseIf Not Decimal.TryParse(strWork, NumberStyles.Number, CultureInfo.CurrentCulture, decValue) Then
                If objCell IsNot Nothing AndAlso objCell.Value IsNot Nothing AndAlso Not TypeOf objCell.Value Is DBNull AndAlso IsNumeric(objCell.Value) Then
                    decValue = CDec(objCell.Value)
                Else
                    decValue = 0D
                End If
            End If
            If objCell IsNot Nothing Then
                decValue = Math.Round(decValue, Math.Max(0, Math.Min(objCell.DecimalPlaces, 28)), MidpointRounding.AwayFromZero)
                If decValue > objCell.Maximum Then decValue = objCell.Maximum
                If decValue < objCell.Minimum Then decValue = objCell.Minimum
            End If
            Return decValue
        End Function

        ''' <summary>編集コントロールをカーソルのセルの位置に合わせる。</summary>
        Private Sub subPlaceEditor()
            If mEditor Is Nothing OrElse CurrentCell Is Nothing Then Return
            Dim intCol As Integer = mintColOfCell(mintCurCell)
            If intCol < 0 OrElse mintCurRow >= mdgv.RowCount Then Return
            Dim rc As Rectangle = mdgv.GetCellDisplayRectangle(intCol, mintCurRow, False)
            If rc.Width <= 2 OrElse rc.Height <= 2 Then
                mEditor.Location = New Point(-mEditor.Width - 10, -mEditor.Height - 10)
                Return
            End If
            ' 高さはセルに合わせ、コントロールが自分で高さを決めたときは上下中央に置く
            mEditor.SetBounds(rc.X + 2, rc.Y + 1, rc.Width - 4, rc.Height - 2)
            Dim intH As Integer = mEditor.Height
            If intH < rc.Height - 2 Then mEditor.Top = rc.Y + 1 + (rc.Height - 2 - intH) \ 2
        End Sub

        ''' <summary>チェックボックスのクリック: CellContentClick を起こし、ハンドラーが値を変えなければ値を反転する。</summary>
        Private Sub subContentClick()
            Dim objCheck As CheckBoxCell = TryCast(CurrentCell, CheckBoxCell)
            If objCheck Is Nothing Then Return
            Dim objBefore As Object = objCheck.Value
            RaiseEvent CellContentClick(Me, New CellEventArgs(mintCurRow, mintCurCell, objCheck.Name))
            If mblnReadOnly OrElse objCheck.ReadOnly OrElse objCheck.mGrid Is Nothing Then Return
            If Object.Equals(objCheck.Value, objBefore) Then
                If TypeOf objBefore Is Boolean Then
                    objCheck.Value = Not objCheck.fncIsChecked()
                Else
                    objCheck.Value = If(objCheck.fncIsChecked(), 0, 1)
                End If
            End If
        End Sub
#End Region

#Region "セルからの通知"
        Friend Sub subCellValueChanged(ByVal objCell As Cell)
            If objCell.mRow Is Nothing Then Return
            If mEditor IsNot Nothing AndAlso objCell Is CurrentCell Then
                ' 編集中のセルに値が入れられたら、編集中の文字もそれにする
                If mEditor Is mNumEditor Then
                    mNumEditor.Text = objCell.DisplayText
                Else
                    mTextEditor.Text = objCell.DisplayText
                End If
                mstrEditStartText = mEditor.Text
            End If
            Dim intRow As Integer = objCell.mRow.Index
            If objCell.CellIndex < 0 OrElse objCell.CellIndex >= mintColOfCell.Length Then Return
            Dim intCol As Integer = mintColOfCell(objCell.CellIndex)
            If intCol >= 0 AndAlso intRow >= 0 AndAlso intRow < mdgv.RowCount Then
                ' チェックボックスは DataGridView のセルの値で描かれるので、値そのものも渡す
                If TypeOf objCell Is CheckBoxCell Then mdgv.Rows(intRow).Cells(intCol).Value = DirectCast(objCell, CheckBoxCell).fncIsChecked()
                mdgv.InvalidateCell(intCol, intRow)
            End If
        End Sub

        ''' <summary>マウスの下のセルのツールチップが変わったら出し直す。</summary>
        Friend Sub subCellToolTipChanged(ByVal objCell As Cell)
            If objCell.mRow Is Nothing OrElse objCell.CellIndex < 0 OrElse objCell.CellIndex >= mintColOfCell.Length Then Return
            If objCell.mRow.Index = mintTipRow AndAlso mintColOfCell(objCell.CellIndex) = mintTipCol AndAlso mintTipCol >= 0 Then
                subShowTip(objCell.ToolTipText)
            End If
        End Sub

        ''' <summary>マウスの少し下にツールチップを出す（空なら消す）。</summary>
        Private Sub subShowTip(ByVal strTip As String)
            If String.IsNullOrEmpty(strTip) Then
                mToolTip.Hide(mdgv)
                Return
            End If
            Dim pt As Point = mdgv.PointToClient(Cursor.Position)
            mToolTip.Show(strTip, mdgv, pt.X, pt.Y + 20, 5000)
        End Sub

        Private Sub mdgv_MouseLeave(sender As Object, e As EventArgs) Handles mdgv.MouseLeave
            mintTipRow = -1
            mintTipCol = -1
            mToolTip.Hide(mdgv)
        End Sub

        ''' <summary>セルのツールチップ（Mono の DataGridView はセルのツールチップを出さないので自分で出す）。</summary>
        Private Sub mdgv_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles mdgv.CellMouseEnter
            Dim strTip As String = ""
            mintTipRow = e.RowIndex
            mintTipCol = e.ColumnIndex
            If e.RowIndex >= 0 AndAlso e.RowIndex < mlstRows.Count AndAlso e.ColumnIndex >= 0 AndAlso e.ColumnIndex < mintCellOfCol.Length Then
                strTip = mlstRows(e.RowIndex).Cells(mintCellOfCol(e.ColumnIndex)).ToolTipText
            End If
            subShowTip(strTip)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then mToolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Friend Sub subInvalidateCells()
            mdgv.Invalidate()
        End Sub
#End Region

#Region "表示（DataGridView への受け渡し）"
        Private Sub mdgv_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles mdgv.CellFormatting
            If e.RowIndex < 0 OrElse e.RowIndex >= mlstRows.Count Then Return
            If e.ColumnIndex < 0 OrElse e.ColumnIndex >= mintCellOfCol.Length Then Return
            Dim objCell As Cell = mlstRows(e.RowIndex).Cells(mintCellOfCol(e.ColumnIndex))
            If TypeOf objCell Is CheckBoxCell Then
                e.Value = DirectCast(objCell, CheckBoxCell).fncIsChecked()
            Else
                e.Value = objCell.DisplayText
            End If
            e.FormattingApplied = True

            Dim st As CellStyle = objCell.Style
            Dim clrBack As Color = fncBackColor(objCell, e.RowIndex)
            Dim clrFore As Color = fncForeColor(objCell)
            If e.RowIndex = mintCurRow AndAlso objCell.CellIndex = mintCurCell Then
                clrBack = sclrCurrent
                clrFore = SystemColors.WindowText
            End If
            e.CellStyle.BackColor = clrBack
            e.CellStyle.SelectionBackColor = clrBack
            e.CellStyle.ForeColor = clrFore
            e.CellStyle.SelectionForeColor = clrFore
            If st.Font IsNot Nothing Then e.CellStyle.Font = st.Font
            e.CellStyle.Alignment = fncAlign(st.TextAlign)
            ' Text never wraps here, whatever the cell style asks, while MultiRow's cell styles
            ' can turn word wrap on.
            e.CellStyle.WrapMode = DataGridViewTriState.False
        End Sub

        ''' <summary>
        ''' 背景色: 無効時は DisabledBackColor、GradientStyle を明示したセルはそのグラデーション（None なら
        ''' BackColor）、明示していないセルは奇数行なら交互行スタイルのグラデーション、それ以外は BackColor。
        ''' </summary>
        Private Function fncBackColor(ByVal objCell As Cell, ByVal intRow As Integer) As Color
            Dim st As CellStyle = objCell.Style
            If Not Me.Enabled AndAlso st.DisabledBackColor <> Color.Empty Then Return st.DisabledBackColor
            Dim clr As Color
            ' A gradient ends up as one flat colour in the cell, because only a solid back colour
            ' is handed to the DataGridView. MultiRow paints the gradient itself.
            If st.IsGradientSet Then
                clr = st.fncGradientColor()
                If clr <> Color.Empty Then Return clr
            ElseIf intRow Mod 2 = 1 AndAlso Not TypeOf objCell Is RowHeaderCell Then
                clr = mAltStyle.fncGradientColor()
                If clr <> Color.Empty Then Return clr
                If mAltStyle.BackColor <> Color.Empty Then Return mAltStyle.BackColor
            End If
            If st.BackColor <> Color.Empty Then Return st.BackColor
            Return SystemColors.Window
        End Function

        Private Function fncForeColor(ByVal objCell As Cell) As Color
            Dim st As CellStyle = objCell.Style
            If Not Me.Enabled AndAlso st.DisabledForeColor <> Color.Empty Then Return st.DisabledForeColor
            If st.ForeColor <> Color.Empty Then Return st.ForeColor
            Return SystemColors.WindowText
        End Function

        Private Shared Function fncAlign(ByVal enmAlign As MultiRowContentAlignment) As DataGridViewContentAlignment
            ' Only MiddleCenter and MiddleRight are kept. Every other alignment, including the top
            ' and bottom ones, becomes MiddleLeft here, while MultiRow honours each of its content
            ' alignments.
            Select Case enmAlign
                Case MultiRowContentAlignment.MiddleCenter
                    Return DataGridViewContentAlignment.MiddleCenter
                Case MultiRowContentAlignment.MiddleRight
                    Return DataGridViewContentAlignment.MiddleRight
                Case Else
                    Return DataGridViewContentAlignment.MiddleLeft
            End Select
        End Function

        Private Shared Function fncHAlign(ByVal enmAlign As MultiRowContentAlignment) As HorizontalAlignment
            Select Case enmAlign
                Case MultiRowContentAlignment.MiddleCenter
                    Return HorizontalAlignment.Center
                Case MultiRowContentAlignment.MiddleRight
                    Return HorizontalAlignment.Right
                Case Else
                    Return HorizontalAlignment.Left
            End Select
        End Function

        ''' <summary>行ヘッダーは行番号だけを描く（現在行の印は出さない）。</summary>
        Private Sub mdgv_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles mdgv.CellPainting
            If e.ColumnIndex <> -1 OrElse e.RowIndex < 0 Then Return
            Dim st As DataGridViewCellStyle = mdgv.RowHeadersDefaultCellStyle
            Dim rc As Rectangle = e.CellBounds
            Using br As New SolidBrush(If(st.BackColor.IsEmpty, SystemColors.Control, st.BackColor))
                e.Graphics.FillRectangle(br, rc)
            End Using
            Using pn As New Pen(mdgv.GridColor)
                e.Graphics.DrawLine(pn, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                e.Graphics.DrawLine(pn, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
            End Using
            Dim strText As String = If(e.Value Is Nothing, "", e.Value.ToString())
            TextRenderer.DrawText(e.Graphics, strText, If(st.Font, mdgv.Font), rc,
                                  If(st.ForeColor.IsEmpty, SystemColors.ControlText, st.ForeColor),
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
            e.Handled = True
        End Sub

        Private Sub mdgv_Scroll(sender As Object, e As ScrollEventArgs) Handles mdgv.Scroll
            subPlaceEditor()
        End Sub

        Private Sub mdgv_SizeChanged(sender As Object, e As EventArgs) Handles mdgv.SizeChanged
            subPlaceEditor()
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            mdgv.Invalidate()
        End Sub
#End Region

#Region "マウス・キー・フォーカス"
        ''' <summary>グリッドのセルが押された: そのセルへ移り、チェックボックスならクリックの処理。</summary>
        Friend Sub subGridMouseDown(ByVal intRow As Integer, ByVal intCol As Integer, ByVal e As MouseEventArgs)
            If e.Button <> MouseButtons.Left Then Return
            If intCol < 0 OrElse intCol >= mintCellOfCol.Length OrElse intRow < 0 OrElse intRow >= mlstRows.Count Then Return
            Dim intCell As Integer = mintCellOfCol(intCol)
            If Not Me.ContainsFocus Then
                mdgv.Focus()
                If Not Me.ContainsFocus Then Return      ' 前のコントロールの検証で止められた
            End If
            mdtLastDown = DateTime.Now
            mintLastDownRow = intRow
            mintLastDownCell = intCell
            If Not fncCanStop(intRow, intCell, False) Then Return
            If intRow <> mintCurRow OrElse intCell <> mintCurCell Then
                If Not fncValidateForMove() Then Return
                If Not fncCanStop(intRow, intCell, False) Then Return
                subGoTo(intRow, intCell)
            ElseIf mEditor Is Nothing Then
                subBeginEdit()
            End If
            If intRow = mintCurRow AndAlso intCell = mintCurCell AndAlso TypeOf CurrentCell Is CheckBoxCell Then
                subContentClick()
            End If
        End Sub

        ''' <summary>編集コントロールへの一打が、グリッド上の一打目に続く二打目か（ダブルクリックとして扱う）。</summary>
        Friend Function fncIsFollowUpClick() As Boolean
            If mdtLastDown = DateTime.MinValue Then Return False
            Dim blnRet As Boolean = (DateTime.Now - mdtLastDown).TotalMilliseconds <= SystemInformation.DoubleClickTime AndAlso
                                    mintLastDownRow = mintCurRow AndAlso mintLastDownCell = mintCurCell
            mdtLastDown = DateTime.MinValue
            Return blnRet
        End Function

        ''' <summary>
        ''' グリッドの中のキー: 登録したキーの操作、Enter・Tab で次のセル、Shift+Tab で前のセル、上下で行、
        ''' 編集していないときの左右で前後のセル、チェックボックスでスペース。フォームの KeyDown より先に処理する。
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If mTemplate IsNot Nothing AndAlso mlstRows.Count > 0 Then
                Dim objAction As IAction = mShortcut.fncFind(keyData)
                If objAction IsNot Nothing Then
                    objAction.Execute(Me)
                    Return True
                End If
                Select Case keyData
                    Case Keys.Enter, Keys.Tab
                        subMoveToNextCell()
                        Return True
                    Case Keys.Shift Or Keys.Tab
                        subMoveToPreviousCell()
                        Return True
                    Case Keys.Up
                        subMoveRow(-1)
                        Return True
                    Case Keys.Down
                        subMoveRow(1)
                        Return True
                    Case Keys.Left
                        If mEditor Is Nothing Then
                            subMoveToPreviousCell()
                            Return True
                        End If
                    Case Keys.Right
                        If mEditor Is Nothing Then
                            subMoveToNextCell()
                            Return True
                        End If
                    Case Keys.Space
                        If mEditor Is Nothing AndAlso TypeOf CurrentCell Is CheckBoxCell Then
                            subContentClick()
                            Return True
                        End If
                End Select
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ''' <summary>DataGridView 自身の Enter・Tab・矢印の処理の代わりに、コンテナとしての処理へ回す。</summary>
        Friend Function fncContainerDialogKey(ByVal keyData As Keys) As Boolean
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            If mEditor IsNot Nothing AndAlso mEditor.Visible Then
                mEditor.Focus()
            Else
                mdgv.Focus()
            End If
        End Sub

        ''' <summary>フォーカスが入ったら（マウスの処理の後で）カーソルのセルの CellEnter と編集開始。</summary>
        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            mblnLeaveValidated = False
            mintEnterAtFocus = mintEnterCount
            If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf subAfterFocusIn))
        End Sub

        Private Sub subAfterFocusIn()
            If Not Me.ContainsFocus OrElse mTemplate Is Nothing Then Return
            If mintCurRow < 0 OrElse mintCurRow >= mlstRows.Count Then
                mintCurRow = -1
                mintCurCell = -1
                subMoveToFirstCell()
                Return
            End If
            If mintEnterCount = mintEnterAtFocus Then subRaiseCellEnter()
            If mEditor Is Nothing Then
                subBeginEditIfFocused()
            ElseIf Not mEditor.ContainsFocus Then
                mEditor.Focus()
            End If
        End Sub

        ''' <summary>フォーカスがグリッドの外へ出るとき: 今のセルを検証し、Cancel ならフォーカスを留める。</summary>
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            If Not mblnInValidating AndAlso Not mblnLeaveValidated AndAlso CurrentCell IsNot Nothing Then
                If Not fncValidateCurrent(False) Then
                    e.Cancel = True
                    Return
                End If
                If CurrentCell IsNot Nothing Then
                    subCloseEditor(True)
                    mblnLeaveValidated = True
                    RaiseEvent CellLeave(Me, New CellEventArgs(mintCurRow, mintCurCell, CurrentCell.Name))
                End If
            End If
            MyBase.OnValidating(e)
        End Sub
#End Region

    End Class

    ''' <summary>表示に使う DataGridView。セルのマウスとキーは GcMultiRow へ回し、自分では選択も編集もしない。</summary>
    Friend Class InnerGrid
        Inherits DataGridView

        Friend mOwner As GcMultiRow

        Public Sub New()
            Me.DoubleBuffered = True
        End Sub

        Private Function fncIsCellHit(ByVal e As MouseEventArgs, ByRef hit As HitTestInfo) As Boolean
            hit = Me.HitTest(e.X, e.Y)
            Return mOwner IsNot Nothing AndAlso hit.Type = DataGridViewHitTestType.Cell
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim hit As HitTestInfo = Nothing
            If fncIsCellHit(e, hit) Then
                mOwner.subGridMouseDown(hit.RowIndex, hit.ColumnIndex, e)
                Return
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            Dim hit As HitTestInfo = Nothing
            If fncIsCellHit(e, hit) Then Return
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            Dim hit As HitTestInfo = Nothing
            If fncIsCellHit(e, hit) Then Return
            MyBase.OnMouseClick(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            Dim hit As HitTestInfo = Nothing
            If fncIsCellHit(e, hit) Then Return
            MyBase.OnMouseDoubleClick(e)
        End Sub

        ' Mono の DataGridView は HorizontalScrollingOffset・FirstDisplayedScrollingRowIndex を設定しても表示が
        ' 動かない（表示の先頭の列・行はスクロールバーの Scroll でだけ変わる）。Mono ではスクロールバーを
        ' 動かしたときと同じ内部の処理を呼ぶ。.NET Framework にはこの名前のメソッドがないので公開のプロパティを使う。
        Private Shared ReadOnly smiHScroll As MethodInfo = GetType(DataGridView).GetMethod("OnHScrollBarScroll", BindingFlags.Instance Or BindingFlags.NonPublic)
        Private Shared ReadOnly smiVScroll As MethodInfo = GetType(DataGridView).GetMethod("OnVScrollBarScroll", BindingFlags.Instance Or BindingFlags.NonPublic)

        ''' <summary>縦スクロールバーが出ていればその幅。</summary>
        Friend Function fncVScrollWidth() As Integer
            If Me.VerticalScrollBar IsNot Nothing AndAlso Me.VerticalScrollBar.Visible Then Return Me.VerticalScrollBar.Width
            Return 0
        End Function

        ''' <summary>横スクロールバーが出ていればその高さ。</summary>
        Friend Function fncHScrollHeight() As Integer
            If Me.HorizontalScrollBar IsNot Nothing AndAlso Me.HorizontalScrollBar.Visible Then Return Me.HorizontalScrollBar.Height
            Return 0
        End Function

        ''' <summary>列の左端（スクロールしていないときの位置）。</summary>
        Friend Function fncColumnStart(ByVal intCol As Integer) As Integer
            Dim intX As Integer = 0
            For intI As Integer = 0 To Math.Min(intCol, Me.Columns.Count) - 1
                If Me.Columns(intI).Visible Then intX += Me.Columns(intI).Width
            Next
            Return intX
        End Function

        ''' <summary>位置 intX を含む列。</summary>
        Friend Function fncColumnAt(ByVal intX As Integer) As Integer
            Dim intStart As Integer = 0
            For intI As Integer = 0 To Me.Columns.Count - 1
                If Me.Columns(intI).Visible Then
                    If intX < intStart + Me.Columns(intI).Width Then Return intI
                    intStart += Me.Columns(intI).Width
                End If
            Next
            Return Math.Max(0, Me.Columns.Count - 1)
        End Function

        ''' <summary>表示の先頭の行。</summary>
        Friend Function fncFirstRow() As Integer
            If smiVScroll Is Nothing Then Return Math.Max(0, Me.FirstDisplayedScrollingRowIndex)
            If Me.VerticalScrollBar Is Nothing OrElse Not Me.VerticalScrollBar.Visible Then Return 0
            Return Me.VerticalScrollBar.Value \ Math.Max(1, Me.RowTemplate.Height)
        End Function

        ''' <summary>横に intX（列の左端）までスクロールする。</summary>
        Friend Sub subScrollH(ByVal intX As Integer)
            If smiHScroll Is Nothing Then
                Me.HorizontalScrollingOffset = Math.Max(0, intX)
                Return
            End If
            Dim sb As ScrollBar = Me.HorizontalScrollBar
            If sb Is Nothing OrElse Not sb.Visible Then Return
            intX = Math.Max(sb.Minimum, Math.Min(intX, sb.Maximum))
            If sb.Value <> intX Then sb.Value = intX
            smiHScroll.Invoke(Me, New Object() {sb, New ScrollEventArgs(ScrollEventType.ThumbPosition, intX)})
        End Sub

        ''' <summary>行 intRow が先頭になるまで縦にスクロールする。</summary>
        Friend Sub subScrollV(ByVal intRow As Integer)
            If smiVScroll Is Nothing Then
                If intRow >= 0 AndAlso intRow < Me.RowCount Then Me.FirstDisplayedScrollingRowIndex = intRow
                Return
            End If
            Dim sb As ScrollBar = Me.VerticalScrollBar
            If sb Is Nothing OrElse Not sb.Visible Then Return
            Dim intY As Integer = Math.Max(0, intRow) * Math.Max(1, Me.RowTemplate.Height)
            intY = Math.Max(sb.Minimum, Math.Min(intY, sb.Maximum))
            If sb.Value <> intY Then sb.Value = intY
            smiVScroll.Invoke(Me, New Object() {sb, New ScrollEventArgs(ScrollEventType.ThumbPosition, intY)})
        End Sub

        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            Return False
        End Function

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Enter, Keys.Tab, Keys.Up, Keys.Down, Keys.Left, Keys.Right,
                     Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.F2
                    If mOwner IsNot Nothing Then Return mOwner.fncContainerDialogKey(keyData)
                    Return False
            End Select
            Return MyBase.ProcessDialogKey(keyData)
        End Function
    End Class

    ''' <summary>文字セルの編集コントロール。FormattedValue は入力中の文字（空なら Nothing）。</summary>
    Public Class TextBoxEditingControl
        Inherits TextBox

        Friend mOwner As GcMultiRow

        Public Property FormattedValue As Object
            Get
                If Me.Text = "" Then Return Nothing
                Return Me.Text
            End Get
            Set(value As Object)
                Me.Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left AndAlso mOwner IsNot Nothing AndAlso mOwner.fncIsFollowUpClick() Then
                Me.OnDoubleClick(EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            If mOwner IsNot Nothing Then mOwner.subEditorGotFocus()
        End Sub
    End Class

    ''' <summary>数値セルの編集コントロール。</summary>
    Public Class NumericUpDownEditingControl
        Inherits NumericUpDown

        Friend mOwner As GcMultiRow

        Public Sub New()
            ' 文字の部分（内側のテキストボックス）へのマウスを、このコントロールのダブルクリックとして伝える
            For Each ctl As Control In Me.Controls
                If TypeOf ctl Is TextBox Then
                    AddHandler ctl.MouseDown, AddressOf subInnerMouseDown
                    AddHandler ctl.DoubleClick, AddressOf subInnerDoubleClick
                    AddHandler ctl.GotFocus, AddressOf subInnerGotFocus
                End If
            Next
        End Sub

        ''' <summary>スピンボタン（内側のテキストボックス以外の子）を出すか隠すか。</summary>
        Friend Sub subShowSpinButton(ByVal blnShow As Boolean)
            For Each ctl As Control In Me.Controls
                If Not TypeOf ctl Is TextBox Then ctl.Visible = blnShow
            Next
        End Sub

        Private Sub subInnerMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso mOwner IsNot Nothing AndAlso mOwner.fncIsFollowUpClick() Then
                Me.OnDoubleClick(EventArgs.Empty)
            End If
        End Sub

        Private Sub subInnerGotFocus(ByVal sender As Object, ByVal e As EventArgs)
            If mOwner IsNot Nothing Then mOwner.subEditorGotFocus()
        End Sub

        Private Sub subInnerDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            Me.OnDoubleClick(e)
        End Sub
    End Class

End Namespace
