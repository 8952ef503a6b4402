' 代替（stand-in）: GrapeCity.Win.MultiRow の代わりに DataGridView で動く小さなグリッド。
' このファイルはテンプレート側の型（セル・行・スタイル・列挙体・イベント引数・SelectionActions）。
' グリッド本体 GcMultiRow と編集コントロールは GrapeCity.Win.MultiRow.GcMultiRow.vb にある。
' 呼び出し側（src/ の二つのテンプレート デザイナーと frmH0302MT ほか）が使うメンバーだけを持つ。
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace GrapeCity.Win.MultiRow

#Region "列挙体"
    ''' <summary>罫線の種類（飾り。保持するだけ）。</summary>
    Public Enum LineStyle
        Thin
    End Enum

    ''' <summary>セル内の文字の配置。</summary>
    Public Enum MultiRowContentAlignment
        MiddleLeft
        MiddleCenter
        MiddleRight
    End Enum

    Public Enum MultiRowTriState
        [False]
        [True]
    End Enum

    Public Enum ImeSentenceMode
        None
        [False]
    End Enum

    Public Enum MultiRowTextImageRelation
        Overlay
        ImageBeforeText
        TextAboveImage
    End Enum

    Public Enum HoverDirection
        None
    End Enum

    Public Enum CellButtonVisibility
        NotShown
        ShowForCurrentCell
    End Enum

    Public Enum TextEffect
        Flat
    End Enum

    Public Enum GradientStyle
        None
        Vertical
    End Enum

    Public Enum GradientDirection
        Center
    End Enum

    Public Enum ResizeMode
        None
    End Enum

    Public Enum MultiRowSelectionMode
        [Default]
        [ReadOnly]
        None
        Column
    End Enum

    ''' <summary>
    ''' 編集の始め方。この代替ではどちらの値でも、編集できるセルに入ると編集コントロールが
    ''' 全選択で表示される（打鍵すれば値が置き換わるので、打鍵で編集開始と同じ操作になる）。
    ''' </summary>
    Public Enum EditMode
        EditOnEnter
        EditOnKeystrokeOrShortcutKey
    End Enum
#End Region

#Region "罫線・スタイル"
    ''' <summary>罫線一本（飾り。保持するだけ）。</summary>
    Public Class Line
        Private ReadOnly menmStyle As LineStyle
        Private ReadOnly mColor As Color

        Public Sub New(ByVal style As LineStyle, ByVal color As Color)
            menmStyle = style
            mColor = color
        End Sub
    End Class

    ''' <summary>セル・行の罫線（飾り。保持するだけ）。</summary>
    Public Class Border
        Public Property Outline As Line
        Public Property Top As Line
        Public Property Bottom As Line
        Public Property Left As Line
        Public Property Right As Line
    End Class

    ''' <summary>
    ''' セルの見た目。背景色・文字色・フォント・配置・グラデーション・無効時の色がグリッドの表示に
    ''' 効く。それ以外は保持するだけ。
    ''' </summary>
    Public Class CellStyle
        ' 変更をグリッドの再描画に伝える先（グリッドの行のセル、交互行スタイルのとき設定）
        Friend mGrid As GcMultiRow

        Private mBackColor As Color = Color.Empty
        Private mForeColor As Color = Color.Empty
        Private mDisabledBackColor As Color = Color.Empty
        Private mDisabledForeColor As Color = Color.Empty
        Private mFont As Font
        Private menmTextAlign As MultiRowContentAlignment = MultiRowContentAlignment.MiddleLeft
        Private menmGradientStyle As GradientStyle = GradientStyle.None
        Private mblnGradientSet As Boolean        ' GradientStyle が明示されたか（未設定なら交互行の設定を継ぐ）
        Private mGradientColors As Color()

        Public Property BackColor As Color
            Get
                Return mBackColor
            End Get
            Set(value As Color)
                mBackColor = value
                subChanged()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return mForeColor
            End Get
            Set(value As Color)
                mForeColor = value
                subChanged()
            End Set
        End Property

        Public Property DisabledBackColor As Color
            Get
                Return mDisabledBackColor
            End Get
            Set(value As Color)
                mDisabledBackColor = value
                subChanged()
            End Set
        End Property

        Public Property DisabledForeColor As Color
            Get
                Return mDisabledForeColor
            End Get
            Set(value As Color)
                mDisabledForeColor = value
                subChanged()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return mFont
            End Get
            Set(value As Font)
                mFont = value
                subChanged()
            End Set
        End Property

        Public Property TextAlign As MultiRowContentAlignment
            Get
                Return menmTextAlign
            End Get
            Set(value As MultiRowContentAlignment)
                menmTextAlign = value
                subChanged()
            End Set
        End Property

        Public Property GradientStyle As GradientStyle
            Get
                Return menmGradientStyle
            End Get
            Set(value As GradientStyle)
                menmGradientStyle = value
                mblnGradientSet = True
                subChanged()
            End Set
        End Property

        Public Property GradientColors As Color()
            Get
                Return mGradientColors
            End Get
            Set(value As Color())
                mGradientColors = value
                subChanged()
            End Set
        End Property

        ' 以下は飾り・入力補助の設定で、保持するだけ
        Public Property Border As Border
        Public Property ImageAlign As MultiRowContentAlignment
        Public Property TextAngle As Single
        Public Property TextEffect As TextEffect
        Public Property TextImageRelation As MultiRowTextImageRelation
        Public Property TextIndent As Integer
        Public Property WordWrap As MultiRowTriState
        Public Property Multiline As MultiRowTriState
        Public Property ImeMode As ImeMode = ImeMode.NoControl
        Public Property ImeSentenceMode As ImeSentenceMode
        Public Property GradientDirection As GradientDirection

        Friend ReadOnly Property IsGradientSet As Boolean
            Get
                Return mblnGradientSet
            End Get
        End Property

        ''' <summary>グラデーションで塗る色（グラデーションなしなら Color.Empty）。両端の色の中間で一色に塗る。</summary>
        Friend Function fncGradientColor() As Color
            If menmGradientStyle = GradientStyle.None Then Return Color.Empty
            If mGradientColors Is Nothing OrElse mGradientColors.Length = 0 Then Return Color.Empty
            Dim c1 As Color = mGradientColors(0)
            Dim c2 As Color = mGradientColors(mGradientColors.Length - 1)
            ' Averages the first and last colors channel by channel, using integer division and
            ' full opacity, so (255,0,0) and (0,0,255) give (127,0,127) and any middle colors are
            ' ignored. MultiRow itself paints a real gradient across the colors instead of one
            ' flat color.
            Return Color.FromArgb((CInt(c1.R) + c2.R) \ 2, (CInt(c1.G) + c2.G) \ 2, (CInt(c1.B) + c2.B) \ 2)
        End Function

        ''' <summary>グリッドの行ごとのセルへ渡す複製（テンプレートのスタイルを行ごとに変えられるように）。</summary>
        Friend Function fncClone() As CellStyle
            Dim objNew As CellStyle = DirectCast(Me.MemberwiseClone(), CellStyle)
            If mGradientColors IsNot Nothing Then objNew.mGradientColors = DirectCast(mGradientColors.Clone(), Color())
            objNew.mGrid = Nothing
            Return objNew
        End Function

        Private Sub subChanged()
            If mGrid IsNot Nothing Then mGrid.subInvalidateCells()
        End Sub
    End Class
#End Region

#Region "セル"
    ''' <summary>
    ''' セルの基本。テンプレートのセルはグリッドの各行へ複製され、行のセルとして値・スタイル・
    ''' 選択可否を別々に持つ。CellIndex は行（またはセクション）の Cells の中の位置。
    ''' </summary>
    Public MustInherit Class Cell
        Friend mintIndex As Integer = -1
        Friend mRow As Row                 ' グリッドの行（テンプレートのセルは Nothing）
        Friend mGrid As GcMultiRow
        Private mValue As Object
        Private mStyle As CellStyle
        Private mstrToolTip As String = ""

        Public Property Name As String = ""
        Public Property Location As Point
        Public Property Size As Size
        Public Property TabIndex As Integer
        Public Property TabStop As Boolean = True
        Public Property Selectable As Boolean = True
        Public Property Visible As Boolean = True
        Public Property [ReadOnly] As Boolean

        Public Property Value As Object
            Get
                Return mValue
            End Get
            Set(value As Object)
                mValue = value
                If mGrid IsNot Nothing Then mGrid.subCellValueChanged(Me)
            End Set
        End Property

        Public Property Style As CellStyle
            Get
                If mStyle Is Nothing Then
                    mStyle = New CellStyle()
                    mStyle.mGrid = mGrid
                End If
                Return mStyle
            End Get
            Set(value As CellStyle)
                mStyle = value
                If mStyle IsNot Nothing Then mStyle.mGrid = mGrid
                If mGrid IsNot Nothing Then mGrid.subInvalidateCells()
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return mstrToolTip
            End Get
            Set(value As String)
                mstrToolTip = If(value, "")
                If mGrid IsNot Nothing Then mGrid.subCellToolTipChanged(Me)
            End Set
        End Property

        Public ReadOnly Property CellIndex As Integer
            Get
                Return mintIndex
            End Get
        End Property

        Public ReadOnly Property RowIndex As Integer
            Get
                If mRow Is Nothing Then Return -1
                Return mRow.Index
            End Get
        End Property

        ''' <summary>画面に出る文字列。</summary>
        Public ReadOnly Property DisplayText As String
            Get
                Return fncFormat(mValue)
            End Get
        End Property

        Friend Overridable Function fncFormat(ByVal objValue As Object) As String
            If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then Return ""
            Return CStr(objValue)
        End Function

        ''' <summary>グリッドの一行分のセルとして複製する。</summary>
        Friend Function fncCloneFor(ByVal objRow As Row, ByVal objGrid As GcMultiRow) As Cell
            Dim objNew As Cell = DirectCast(Me.MemberwiseClone(), Cell)
            objNew.mRow = objRow
            objNew.mGrid = objGrid
            If mStyle IsNot Nothing Then
                objNew.mStyle = mStyle.fncClone()
                objNew.mStyle.mGrid = objGrid
            End If
            Return objNew
        End Function
    End Class

    ''' <summary>文字入力のセル。</summary>
    Public Class TextBoxCell
        Inherits Cell
        Public Property HighlightText As Boolean
        Public Property MaxLength As Integer = 32767
    End Class

    ''' <summary>数値入力のセル。表示は DecimalPlaces 桁、ThousandsSeparator で桁区切り。</summary>
    Public Class NumericUpDownCell
        Inherits Cell
        Public Property DecimalPlaces As Integer
        Public Property HighlightText As Boolean
        Public Property Increment As Decimal = 1D
        Public Property InterceptArrowKeys As Boolean = True
        Public Property Maximum As Decimal = 100D
        Public Property Minimum As Decimal = 0D
        Public Property ShowSpinButton As CellButtonVisibility
        Public Property ShowSpinButtonInEditState As Boolean
        Public Property ThousandsSeparator As Boolean

        Friend Overrides Function fncFormat(ByVal objValue As Object) As String
            If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then Return ""
            If TypeOf objValue Is String AndAlso CStr(objValue) = "" Then Return ""
            If Not IsNumeric(objValue) Then Return CStr(objValue)
            Return CDec(objValue).ToString(If(ThousandsSeparator, "N", "F") & DecimalPlaces.ToString())
        End Function
    End Class

    ''' <summary>チェックボックスのセル。クリック（またはスペース）で CellContentClick が起きる。</summary>
    Public Class CheckBoxCell
        Inherits Cell
        Public Property CheckAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property Text As String = ""

        ''' <summary>値がチェック状態か（数値は 0 以外、文字列は True/1）。</summary>
        Friend Function fncIsChecked() As Boolean
            Dim objValue As Object = Me.Value
            If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then Return False
            If TypeOf objValue Is Boolean Then Return CBool(objValue)
            If IsNumeric(objValue) Then Return CDec(objValue) <> 0D
            Dim strValue As String = CStr(objValue).Trim()
            Return String.Equals(strValue, "True", StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Overrides Function fncFormat(ByVal objValue As Object) As String
            Return If(fncIsChecked(), "True", "False")
        End Function
    End Class

    ''' <summary>表示だけのセル（読み取り専用）。</summary>
    Public Class LabelCell
        Inherits Cell
        Public Sub New()
            Me.ReadOnly = True
        End Sub
    End Class

    ''' <summary>列ヘッダーのセル。Value が見出しの文字になる。</summary>
    Public Class ColumnHeaderCell
        Inherits Cell
        Public Property FlatStyle As FlatStyle
        Public Property HoverDirection As HoverDirection
        Public Property SelectionMode As MultiRowSelectionMode
        Public Property ResizeMode As ResizeMode
    End Class

    ''' <summary>行ヘッダーのセル。ValueFormat の %1% が行番号（1 から）になる。</summary>
    Public Class RowHeaderCell
        Inherits Cell
        Public Property ShowIndicator As Boolean = True
        Public Property ValueFormat As String = ""

        Friend Overrides Function fncFormat(ByVal objValue As Object) As String
            If String.IsNullOrEmpty(ValueFormat) Then Return MyBase.fncFormat(objValue)
            Return ValueFormat.Replace("%1%", (RowIndex + 1).ToString())
        End Function
    End Class

    ''' <summary>セルの並び。セルを加えると CellIndex が振られる。</summary>
    Public Class CellCollection
        Inherits Collection(Of Cell)

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Cell)
            MyBase.InsertItem(index, item)
            subRenumber()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            subRenumber()
        End Sub

        Private Sub subRenumber()
            For intI As Integer = 0 To Me.Count - 1
                Me.Items(intI).mintIndex = intI
            Next
        End Sub

        ''' <summary>名前のセルの位置（なければ -1）。</summary>
        Friend Function fncIndexOf(ByVal strName As String) As Integer
            For intI As Integer = 0 To Me.Count - 1
                If String.Equals(Me.Items(intI).Name, strName, StringComparison.Ordinal) Then Return intI
            Next
            Return -1
        End Function
    End Class
#End Region

#Region "行・セクション・テンプレート"
    ''' <summary>
    ''' 行。テンプレートの Row（セルの並びの元）と、グリッドの一行（Index, Selectable）の両方に使う。
    ''' </summary>
    Public Class Row
        Friend mintIndex As Integer = -1

        Public Property Border As Border
        Public ReadOnly Property Cells As New CellCollection()
        Public Property Height As Integer
        Public Property Width As Integer
        Public Property Selectable As Boolean = True

        Public ReadOnly Property Index As Integer
            Get
                Return mintIndex
            End Get
        End Property
    End Class

    ''' <summary>列ヘッダーの区画。見出しのセルを持つ。</summary>
    Public Class ColumnHeaderSection
        Public ReadOnly Property Cells As New CellCollection()
        Public Property Height As Integer
        Public Property Name As String = ""
        Public Property Width As Integer
    End Class

    ''' <summary>
    ''' グリッドの型紙。Row.Cells の各セルが一行の中のセル（グリッドでは一つの列）になり、
    ''' ColumnHeaders の見出しセルが位置の重なる列の見出しになる。
    ''' デザイナーが Dispose を上書きするので Component を継ぐ。
    ''' </summary>
    Public Class Template
        Inherits Component

        Public ReadOnly Property Row As New Row()
        Public ReadOnly Property ColumnHeaders As New List(Of ColumnHeaderSection)()
        Public Property Height As Integer
        Public Property Width As Integer
    End Class
#End Region

#Region "位置・イベント引数"
    ''' <summary>セルの位置（行番号とセル名）。</summary>
    Public Structure CellPosition
        Private ReadOnly mintRow As Integer
        Private ReadOnly mstrName As String

        Public Sub New(ByVal rowIndex As Integer, ByVal cellName As String)
            mintRow = rowIndex
            mstrName = cellName
        End Sub

        Public ReadOnly Property RowIndex As Integer
            Get
                Return mintRow
            End Get
        End Property

        Public ReadOnly Property CellName As String
            Get
                Return mstrName
            End Get
        End Property
    End Structure

    ''' <summary>セルのイベントの引数。</summary>
    Public Class CellEventArgs
        Inherits EventArgs

        Private ReadOnly mintRow As Integer
        Private ReadOnly mintCell As Integer
        Private ReadOnly mstrName As String

        Public Sub New(ByVal rowIndex As Integer, ByVal cellIndex As Integer, ByVal cellName As String)
            mintRow = rowIndex
            mintCell = cellIndex
            mstrName = cellName
        End Sub

        Public ReadOnly Property RowIndex As Integer
            Get
                Return mintRow
            End Get
        End Property

        Public ReadOnly Property CellIndex As Integer
            Get
                Return mintCell
            End Get
        End Property

        Public ReadOnly Property CellName As String
            Get
                Return mstrName
            End Get
        End Property
    End Class

    ''' <summary>
    ''' セルを離れる前の検証の引数。FormattedValue は入力中の値（文字セルは文字列、空なら Nothing。
    ''' 数値セルは Decimal）。Cancel = True でカーソルはそのセルに留まる。
    ''' </summary>
    Public Class CellValidatingEventArgs
        Inherits CancelEventArgs

        Private ReadOnly mintRow As Integer
        Private ReadOnly mintCell As Integer
        Private ReadOnly mstrName As String
        Private ReadOnly mobjFormatted As Object

        Public Sub New(ByVal rowIndex As Integer, ByVal cellIndex As Integer, ByVal cellName As String, ByVal formattedValue As Object)
            mintRow = rowIndex
            mintCell = cellIndex
            mstrName = cellName
            mobjFormatted = formattedValue
        End Sub

        Public ReadOnly Property RowIndex As Integer
            Get
                Return mintRow
            End Get
        End Property

        Public ReadOnly Property CellIndex As Integer
            Get
                Return mintCell
            End Get
        End Property

        Public ReadOnly Property CellName As String
            Get
                Return mstrName
            End Get
        End Property

        Public ReadOnly Property FormattedValue As Object
            Get
                Return mobjFormatted
            End Get
        End Property
    End Class

    ''' <summary>編集コントロールを出すときの引数。</summary>
    Public Class EditingControlShowingEventArgs
        Inherits EventArgs

        Private ReadOnly mControl As Control

        Public Sub New(ByVal control As Control)
            mControl = control
        End Sub

        Public ReadOnly Property Control As Control
            Get
                Return mControl
            End Get
        End Property
    End Class
#End Region

#Region "カーソル移動の操作"
    ''' <summary>グリッドに対する一つの操作（キーに割り当てたり、Execute で実行したりする）。</summary>
    Public Interface IAction
        Sub Execute(ByVal target As GcMultiRow)
    End Interface

    Friend Class SelectionAction
        Implements IAction
        Private ReadOnly mAction As Action(Of GcMultiRow)

        Friend Sub New(ByVal action As Action(Of GcMultiRow))
            mAction = action
        End Sub

        Public Sub Execute(ByVal target As GcMultiRow) Implements IAction.Execute
            If target Is Nothing Then Return
            mAction(target)
        End Sub
    End Class

    ''' <summary>カーソル移動の操作。</summary>
    Public NotInheritable Class SelectionActions
        Private Sub New()
        End Sub

        ''' <summary>タブ順で次のセルへ（行の最後のセルからは次の行の最初のセルへ）。</summary>
        Public Shared ReadOnly Property MoveToNextCell As IAction = New SelectionAction(Sub(g) g.subMoveToNextCell())

        ''' <summary>タブ順で最初のセル（先頭行から探す）へ。</summary>
        Public Shared ReadOnly Property MoveToFirstCellByTabOrder As IAction = New SelectionAction(Sub(g) g.subMoveToFirstCell())

        ''' <summary>前の行の同じセルへ。</summary>
        Public Shared ReadOnly Property MoveToPreviousRow As IAction = New SelectionAction(Sub(g) g.subMoveRow(-1))
    End Class

    ''' <summary>キーと操作の割り当て。</summary>
    Public Class ShortcutKeyManager
        Private ReadOnly mdicKeys As New Dictionary(Of Keys, IAction)()

        Public Sub Register(ByVal action As IAction, ByVal key As Keys)
            mdicKeys(key) = action
        End Sub

        Friend Function fncFind(ByVal key As Keys) As IAction
            Dim objAction As IAction = Nothing
            If mdicKeys.TryGetValue(key, objAction) Then Return objAction
            Return Nothing
        End Function
    End Class
#End Region

End Namespace
