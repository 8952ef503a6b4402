' 代替（stand-in）: メーカー製の検索・登録ダイアログ（frmMASTER_GET, frmDENP_GET, frmSYOHN_SELECT, FrmSyCata_Get,
'   H1210MT, Frm商品仕入履歴）の代わり。呼び出し側が使うメンバだけを持つ。
'   frmMASTER_GET はマスタの表を読む小さな一覧画面。ほかの画面を開く ShowDialog は、その仕事を受け持つ issue が
'   済むまで NotImplementedException を投げる（作った結果は返さない）。
Option Strict Off
Option Explicit On

Namespace frmMASTER_GET

    ''' <summary>
    ''' マスタ検索：会社 mintInKaisya のマスタ mintInMaster（3:店舗 5:分類 8:仕入先 14:担当者）のコードと名前を一覧にし、
    ''' 選ばれたら mblnOutFlag = True と mlngOutCD・mstrOutNM を返す。条件 1・2 が立っていればコードをその範囲に絞る
    ''' （範囲は画面で変えて「検索」で読み直せる）。同じインスタンスを何度も ShowDialog する。
    ''' </summary>
    Public Class mfrmMASTER_GET
        Inherits Form

        Public mcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public mobjCmn As clsCommDB.mclsCommDB

        ''' <summary>マスタ番号（3:店舗 5:分類 8:仕入先 14:担当者）</summary>
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        ''' <summary>コード範囲の条件 1（見出し・From・To）</summary>
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String = ""
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        ''' <summary>コード範囲の条件 2</summary>
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String = ""
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long

        ''' <summary>選ばれたとき True と、そのコード・名前</summary>
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long
        Public mstrOutNM As String = ""

        ''' <summary>表示順（fncInitDB が ProductVersion 2.0 以上のときに渡す。このマスタ一覧はコード順で、使わない）</summary>
        Public intDispSort_03 As Integer
        Public intDispSort_07 As Integer
        Public intDispSort_06 As Integer
        Public intDispSort_05 As Integer
        Public intDispSort_08 As Integer
        Public intDispSort_09 As Integer
        Public intDispSort_14 As Integer
        Public intDispSort_22 As Integer
        Public intDispSort_23 As Integer
        Public intDispSort_1308 As Integer
        Public intDispSort_1306 As Integer
        Public intDispSort_1303 As Integer
        Public intDispSort_10 As Integer
        Public intDispSort_04 As Integer

        Private ReadOnly mpnlCond As New Panel
        Private ReadOnly mlblCond(1) As Label
        Private ReadOnly mtxtFrom(1) As TextBox
        Private ReadOnly mtxtTo(1) As TextBox
        Private ReadOnly mbtnFind As New Button
        Private ReadOnly mgrdList As New PickGrid
        Private ReadOnly mpnlButton As New Panel
        Private ReadOnly mbtnOK As New Button
        Private ReadOnly mbtnCancel As New Button

        Public Sub New()
            MyBase.New()
            Me.Text = "マスタ検索"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.Size = New Size(480, 475)

            mpnlCond.Dock = DockStyle.Top
            For i As Integer = 0 To 1
                mlblCond(i) = New Label With {.AutoSize = False, .TextAlign = ContentAlignment.MiddleRight}
                mtxtFrom(i) = New TextBox With {.MaxLength = 9, .TextAlign = HorizontalAlignment.Right}
                mtxtTo(i) = New TextBox With {.MaxLength = 9, .TextAlign = HorizontalAlignment.Right}
                Dim lblKara As New Label With {.Text = "～", .AutoSize = False, .TextAlign = ContentAlignment.MiddleCenter}
                mlblCond(i).SetBounds(8, 8 + i * 28, 110, 22)
                mtxtFrom(i).SetBounds(122, 8 + i * 28, 90, 22)
                lblKara.SetBounds(214, 8 + i * 28, 24, 22)
                mtxtTo(i).SetBounds(240, 8 + i * 28, 90, 22)
                AddHandler mtxtFrom(i).KeyPress, AddressOf subCode_KeyPress
                AddHandler mtxtTo(i).KeyPress, AddressOf subCode_KeyPress
                AddHandler mtxtFrom(i).KeyDown, AddressOf subCode_KeyDown
                AddHandler mtxtTo(i).KeyDown, AddressOf subCode_KeyDown
                mpnlCond.Controls.AddRange(New Control() {mlblCond(i), mtxtFrom(i), lblKara, mtxtTo(i)})
            Next
            mbtnFind.Text = "検索"
            mbtnFind.SetBounds(344, 7, 80, 24)
            AddHandler mbtnFind.Click, Sub(sender, e) subList()
            mpnlCond.Controls.Add(mbtnFind)

            With mgrdList
                .Dock = DockStyle.Fill
                .ReadOnly = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .RowHeadersVisible = False
                .AutoGenerateColumns = False
                .Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "CD", .HeaderText = "コード", .Width = 90,
                             .DefaultCellStyle = New DataGridViewCellStyle With {.Alignment = DataGridViewContentAlignment.MiddleRight}})
                .Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "NM", .HeaderText = "名称",
                             .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill})
            End With
            AddHandler mgrdList.Picked, Sub() subPick()
            AddHandler mgrdList.CellDoubleClick, Sub(sender, e)
                                                     If e.RowIndex >= 0 Then subPick()
                                                 End Sub

            mpnlButton.Dock = DockStyle.Bottom
            mpnlButton.Height = 40
            mbtnOK.Text = "選択"
            mbtnOK.SetBounds(270, 8, 90, 26)
            AddHandler mbtnOK.Click, Sub(sender, e) subPick()
            mbtnCancel.Text = "取消"
            mbtnCancel.SetBounds(370, 8, 90, 26)
            mbtnCancel.DialogResult = DialogResult.Cancel
            mpnlButton.Controls.AddRange(New Control() {mbtnOK, mbtnCancel})

            Me.Controls.Add(mgrdList)
            Me.Controls.Add(mpnlCond)
            Me.Controls.Add(mpnlButton)
            Me.CancelButton = mbtnCancel
        End Sub

        ''' <summary>この画面の版（代替ライブラリのアセンブリ版 "2.0.0.0"）。呼び出し側は "." を除いて 2000 以上かを見る。</summary>
        Public Shadows ReadOnly Property ProductVersion As String
            Get
                Return GetType(mfrmMASTER_GET).Assembly.GetName().Version.ToString()
            End Get
        End Property

        ''' <summary>一覧を開く。選ばれれば mblnOutFlag = True。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            fncTable()          ' 知らないマスタ番号ならここで止める
            mblnOutFlag = False
            mlngOutCD = 0
            mstrOutNM = ""
            Me.Text = fncTitle() & "一覧"
            Dim blnCond() As Boolean = {mblnInCond1_Flag, mblnInCond2_Flag}
            Dim strName() As String = {mstrInCond1_Name, mstrInCond2_Name}
            Dim lngFrom() As Long = {mlngInCond1_From, mlngInCond2_From}
            Dim lngTo() As Long = {mlngInCond1_To, mlngInCond2_To}
            Dim intRows As Integer = 0
            For i As Integer = 0 To 1
                For Each c As Control In New Control() {mlblCond(i), mtxtFrom(i), mtxtTo(i)}
                    c.Visible = blnCond(i)
                Next
                mlblCond(i).Text = strName(i)
                mtxtFrom(i).Text = lngFrom(i).ToString
                mtxtTo(i).Text = lngTo(i).ToString
                If blnCond(i) Then intRows = i + 1
            Next
            mpnlCond.Visible = (intRows > 0)
            mpnlCond.Height = 12 + intRows * 28
            subList()
            Me.ActiveControl = mgrdList
            Dim ctlBack As Control = DialogFocus.fncFocused()
            Dim R As DialogResult = MyBase.ShowDialog()
            DialogFocus.subRestore(ctlBack)
            Return R
        End Function

        ''' <summary>マスタ番号の表（どれも列 KAISYA, CD, NM, DELDATE を持つ）</summary>
        Private Function fncTable() As String
            Select Case mintInMaster
                Case 3 : Return "TENPO"
                Case 5 : Return "BUMON"
                Case 8 : Return "SIIRE"
                Case 14 : Return "TANTO"
                Case Else
                    Throw New NotImplementedException("マスタ検索: マスタ番号 " & mintInMaster.ToString)
            End Select
        End Function

        Private Function fncTitle() As String
            Select Case mintInMaster
                Case 3 : Return "店舗"
                Case 5 : Return "分類"
                Case 8 : Return "仕入先"
                Case Else : Return "担当者"
            End Select
        End Function

        ''' <summary>条件の範囲でマスタを読み直して一覧に出す（削除済みは出さない、コード順）。</summary>
        Private Sub subList()
            Dim strSQL As String = "SELECT CD, NM FROM " & fncTable() & " WHERE KAISYA = :KAISYA AND DELDATE = 0"
            Dim lstPrm As New List(Of Object) From {"KAISYA", mintInKaisya}
            Dim blnCond() As Boolean = {mblnInCond1_Flag, mblnInCond2_Flag}
            For i As Integer = 0 To 1
                If blnCond(i) Then
                    strSQL &= " AND CD BETWEEN :CDF" & i.ToString & " AND :CDT" & i.ToString
                    lstPrm.AddRange(New Object() {"CDF" & i.ToString, fncCode(mtxtFrom(i).Text, 0),
                                                  "CDT" & i.ToString, fncCode(mtxtTo(i).Text, 999999999)})
                End If
            Next
            strSQL &= " ORDER BY CD"
            Dim dtb As DataTable = clsCommDB.MasterRead.fncSelect(mcnnMate, mobjCmn, strSQL, lstPrm.ToArray())
            If dtb Is Nothing Then
                MessageBox.Show(fncTitle() & "を読めませんでした。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                dtb = New DataTable
                dtb.Columns.Add("CD", GetType(Long))
                dtb.Columns.Add("NM", GetType(String))
            End If
            mgrdList.DataSource = dtb
            If mgrdList.Rows.Count > 0 Then
                mgrdList.CurrentCell = mgrdList.Rows(0).Cells(0)
            End If
        End Sub

        Private Shared Function fncCode(ByVal strText As String, ByVal lngDefault As Long) As Long
            Dim lng As Long
            If Long.TryParse(strText.Trim(), lng) Then Return lng
            Return lngDefault
        End Function

        ''' <summary>いまの行を選んで閉じる。</summary>
        Private Sub subPick()
            If mgrdList.CurrentRow Is Nothing Then Exit Sub
            Dim row As DataRowView = TryCast(mgrdList.CurrentRow.DataBoundItem, DataRowView)
            If row Is Nothing Then Exit Sub
            mlngOutCD = CLng(row("CD"))
            mstrOutNM = If(row.Row.IsNull("NM"), "", CStr(row("NM")))
            mblnOutFlag = True
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub subCode_KeyPress(sender As Object, e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not (e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c) Then e.Handled = True
        End Sub

        ''' <summary>範囲の欄で Enter：読み直して一覧へ</summary>
        Private Sub subCode_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                e.SuppressKeyPress = True
                subList()
                mgrdList.Focus()
            End If
        End Sub

        ''' <summary>Enter で今の行を選ぶ一覧（DataGridView は Enter で次の行へ進むため）。</summary>
        Private Class PickGrid
            Inherits DataGridView

            Public Event Picked()

            Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
                If keyData = Keys.Enter Then
                    RaiseEvent Picked()
                    Return True
                End If
                Return MyBase.ProcessDialogKey(keyData)
            End Function

            Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
                If e.KeyData = Keys.Enter Then
                    RaiseEvent Picked()
                    Return True
                End If
                Return MyBase.ProcessDataGridViewKey(e)
            End Function
        End Class
    End Class

End Namespace

Namespace frmDENP_GET

    ''' <summary>伝票検索（37:仕入伝票 38:移動伝票 の一覧から選ぶ）。</summary>
    Public Class mFrmDENP_GET
        Inherits Form

        Public mcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB

        Public gintInMode As Integer
        ''' <summary>37:仕入伝票 38:移動伝票</summary>
        Public gintInDenpNo As Integer
        Public gintInIKaisya As Integer
        Public gintIn区分 As Integer
        Public gintIn処理日付 As Integer
        Public gintIn伝票日付 As Integer
        Public gintIn店舗 As Integer
        Public gintIn店舗in As Integer
        Public glngIn担当者 As Long
        Public gintIn伝票番号 As Integer
        Public gintIn仕入先 As Integer

        ''' <summary>選ばれたとき True と、その伝票のキー</summary>
        Public gblnOutFlag As Boolean
        Public gintOut区分 As Integer
        Public gintOut処理日付 As Integer
        Public gintOut伝票日付 As Integer
        Public gintOut店舗 As Integer
        Public gintOut伝票番号 As Integer
        Public gintOut仕入先 As Integer
        Public gintOut連番 As Integer

        Public Shadows Function ShowDialog() As DialogResult
            Throw New NotImplementedException("仕入伝票の検索 (issue 5)")
        End Function
    End Class

End Namespace

Namespace frmSYOHN_SELECT

    ''' <summary>商品検索（店舗の商品、mintSiire_Type によりその仕入先の商品だけ）。</summary>
    Public Class mFrmSYOHN_SELECT
        Inherits Form

        ''' <summary>選ばれた商品</summary>
        Public Structure OutSYOHN
            ''' <summary>商品コード（JAN）</summary>
            Public lngCD As Long
        End Structure

        Public CommDB As clsCommDB.mclsCommDB
        Public mintInKaisya As Integer
        Public mintInTENPO As Integer
        Public mblnMultiSelect As Boolean
        Public mbln初期表示 As Boolean
        Public mblnTaxMode As Boolean
        Public mintSyohnTenpoLock As Integer
        Public mintSiire_Type As Integer
        Public mintSiire_CD As Integer
        Public mstrSiire As String = ""
        Public mstrSiire_NM As String = ""

        Public mblnOutFlag As Boolean
        Public mudtOutSYOHN() As OutSYOHN = New OutSYOHN() {}

        Public Shadows Function ShowDialog() As DialogResult
            Throw New NotImplementedException("商品検索 (issue 8)")
        End Function
    End Class

End Namespace

Namespace FrmSyCata_Get

    ''' <summary>カタログ番号の選択（Nm の候補 DataSouse から 1 件を選ぶ）。</summary>
    Public Class mfrmSyCata_Get
        Inherits Form

        ''' <summary>カタログ番号（入力された文字）</summary>
        Public Nm As String = ""
        ''' <summary>候補（clsSYCATA の mudtSYCATA）</summary>
        Public DataSouse As List(Of clsSYCATA.mclsSYCATA.Data)
        ''' <summary>選ばれた候補</summary>
        Public SelectedData As clsSYCATA.mclsSYCATA.Data
        ''' <summary>選ばれたカタログ番号</summary>
        Public SelectedNm As String = ""

        Public Shadows Function ShowDialog() As DialogResult
            Throw New NotImplementedException("カタログ番号検索 (issue 8)")
        End Function
    End Class

End Namespace

Namespace H1210MT

    ''' <summary>商品登録（F10）。起動時にも一度作られるので、コンストラクタは何もしない。</summary>
    Public Class FrmH1210MT
        Inherits Form

        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB
        Private ReadOnly mstrPGMID As String

        ''' <summary>店舗コード</summary>
        Public gintInTenpo As Integer
        ''' <summary>JAN（F10 を押した行の JAN）</summary>
        Public glngInJan As Long

        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB, ByVal strPGMID As String)
            MyBase.New()
            mobjCommDB = objCommDB
            mstrPGMID = strPGMID
        End Sub

        Public Shadows Function ShowDialog() As DialogResult
            Throw New NotImplementedException("商品登録 F10 (issue 11)")
        End Function
    End Class

End Namespace

Namespace Frm商品仕入履歴

    ''' <summary>商品仕入履歴（Shift+F7）：その店舗のその商品の仕入伝票明細、新しい順。</summary>
    Public Class mFrm商品仕入履歴
        Inherits Form

        Public CommDB As clsCommDB.mclsCommDB
        Public intTenpo As Integer
        Public lngJAN As Long
        Public intSyohnTenpoLock As Integer
        Public intSyoriTenpo As Integer
        Public intMyTenpo As Integer

        Public Shadows Function ShowDialog() As DialogResult
            Throw New NotImplementedException("商品仕入履歴 Shift+F7 (issue 11)")
        End Function
    End Class

End Namespace

''' <summary>
''' 閉じたダイアログの後、キー入力を元の画面の入力欄へ戻す（Mono では、ダイアログを閉じてもキー入力が
''' 元の画面へ戻らず、クリックするまで打てないことがある）。.NET ではもうそこにあるので何も変わらない。
''' </summary>
Friend Module DialogFocus
    ''' <summary>いまキー入力を受けている画面（開く前のいちばん手前の画面）の入力欄</summary>
    Friend Function fncFocused() As Control
        Dim frm As Form = Form.ActiveForm
        If frm Is Nothing Then
            ' ウィンドウマネージャのない X では ActiveForm が分からないので、最後に開いた見えている画面
            For Each f As Form In Application.OpenForms
                If f.Visible Then frm = f
            Next
        End If
        If frm Is Nothing Then Return Nothing
        Dim ctl As Control = frm.ActiveControl
        Do While TypeOf ctl Is ContainerControl AndAlso CType(ctl, ContainerControl).ActiveControl IsNot Nothing
            ctl = CType(ctl, ContainerControl).ActiveControl
        Loop
        Return ctl
    End Function

    Friend Sub subRestore(ByVal ctl As Control)
        If ctl IsNot Nothing AndAlso Not ctl.IsDisposed AndAlso ctl.CanFocus Then ctl.Focus()
    End Sub
End Module
