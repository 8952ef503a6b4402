' 代替（stand-in）: メーカー製の検索・登録ダイアログ（frmMASTER_GET, frmDENP_GET, frmSYOHN_SELECT, FrmSyCata_Get,
'   H1210MT, Frm商品仕入履歴）の代わり。呼び出し側が使うメンバだけを持つ、表を読み書きする小さな画面
'   （一覧は DataGridView、Enter・ダブルクリックで選び、Esc で取消）。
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

            mgrdList.fncAddColumn("CD", "コード", 90, "0")
            mgrdList.fncAddColumn("NM", "名称", 0)
            AddHandler mgrdList.Picked, Sub() subPick()

            Me.Controls.Add(mgrdList)
            Me.Controls.Add(mpnlCond)
            Me.Controls.Add(DialogParts.fncButtonPanel(Me, "選択", AddressOf subPick))
        End Sub

        ''' <summary>この画面の版（代替ライブラリのアセンブリ版 "2.0.0.0"）。呼び出し側は "." を除いて 2000 以上かを見る。</summary>
        Public Shadows ReadOnly Property ProductVersion As String
            Get
                ' Control.ProductVersion, which this member hides, gives the assembly's
                ' informational version, or else its file version. This member gives the four-part
                ' assembly version from Version.ToString instead. A caller that reads the property
                ' through a Form or Control variable still gets the base value.
                Return GetType(mfrmMASTER_GET).Assembly.GetName().Version.ToString()
            End Get
        End Property

        ''' <summary>一覧を開く。選ばれれば mblnOutFlag = True。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            ' Shadows, not Overrides: Form.ShowDialog cannot be overridden, so the reset of the
            ' outputs and the reload of the list run only when the call is made through a variable
            ' of this class's own type. A call made through a Form variable opens the bare form
            ' and keeps the previous outputs and rows. The same holds for the ShowDialog of every
            ' dialog in this file.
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
            mgrdList.subShow(dtb)
        End Sub

        Private Shared Function fncCode(ByVal strText As String, ByVal lngDefault As Long) As Long
            Dim lng As Long
            If Long.TryParse(strText.Trim(), lng) Then Return lng
            Return lngDefault
        End Function

        ''' <summary>いまの行を選んで閉じる。</summary>
        Private Sub subPick()
            Dim row As DataRow = mgrdList.fncCurrentRow()
            If row Is Nothing Then Exit Sub
            mlngOutCD = CLng(row("CD"))
            mstrOutNM = If(row.IsNull("NM"), "", CStr(row("NM")))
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
    End Class

End Namespace

Namespace frmDENP_GET

    ''' <summary>
    ''' 伝票検索：gintInDenpNo 37 は仕入伝票（SITZT）、38 は移動伝票（IDOTZ）から、渡された条件（会社、区分、処理日付、
    ''' 伝票日付（この日まで）、店舗、仕入先、担当者、伝票番号。0 の条件は付けない）に合う削除されていない伝票を
    ''' 新しい順に一覧にする。選ばれたら gblnOutFlag = True と、その伝票のキー（gintOut*、SEQ は gintOut連番）を返す。
    ''' 同じインスタンスを何度も ShowDialog する。
    ''' </summary>
    Public Class mFrmDENP_GET
        Inherits Form

        Public mcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB

        ''' <summary>呼び出し側はいつも 1（一覧から 1 件選ぶ）</summary>
        Public gintInMode As Integer
        ''' <summary>37:仕入伝票 38:移動伝票</summary>
        Public gintInDenpNo As Integer
        Public gintInIKaisya As Integer
        Public gintIn区分 As Integer
        ''' <summary>処理日付（その日の伝票。0 は問わない）</summary>
        Public gintIn処理日付 As Integer
        ''' <summary>伝票日付（この日までの伝票。0 は問わない）</summary>
        Public gintIn伝票日付 As Integer
        Public gintIn店舗 As Integer
        ''' <summary>移動伝票の相手の店舗（店舗とこの店舗の間の移動を出す）</summary>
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

        Private ReadOnly mlblCond As New Label
        Private ReadOnly mgrdList As New PickGrid
        ''' <summary>入荷店舗（移動伝票だけ）と仕入先名（仕入伝票だけ）の列</summary>
        Private ReadOnly mcolAten As DataGridViewColumn
        Private ReadOnly mcolSiireNM As DataGridViewColumn

        Public Sub New()
            MyBase.New()
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(760, 440)

            mlblCond.Dock = DockStyle.Top
            mlblCond.Height = 28
            mlblCond.TextAlign = ContentAlignment.MiddleLeft

            Const C_DATE As String = "0000/00/00"
            mgrdList.fncAddColumn("DDATE", "伝票日付", 90, C_DATE)
            mgrdList.fncAddColumn("DENP", "伝票番号", 80, "0")
            mgrdList.fncAddColumn("TENPO", "店舗", 50, "0")
            mcolAten = mgrdList.fncAddColumn("ATEN", "入荷店舗", 70, "0")
            mgrdList.fncAddColumn("KUBN", "区分", 45, "0")
            mgrdList.fncAddColumn("SIIRE", "仕入先", 60, "0")
            mcolSiireNM = mgrdList.fncAddColumn("SIIRE_NM", "仕入先名", 160)
            mgrdList.fncAddColumn("GYO", "行数", 45, "0")
            mgrdList.fncAddColumn("TDKEI", "原価計", 90, "#,0.##")
            mgrdList.fncAddColumn("S_DATE", "処理日付", 90, C_DATE)
            mgrdList.fncAddColumn("SEQ", "連番", 45, "0")
            AddHandler mgrdList.Picked, Sub() subPick()

            Me.Controls.Add(mgrdList)
            Me.Controls.Add(mlblCond)
            Me.Controls.Add(DialogParts.fncButtonPanel(Me, "選択", AddressOf subPick))
        End Sub

        ''' <summary>条件に合う伝票を一覧にして開く。無ければそう知らせて閉じたまま。選ばれれば gblnOutFlag = True。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            gblnOutFlag = False
            gintOut区分 = 0
            gintOut処理日付 = 0
            gintOut伝票日付 = 0
            gintOut店舗 = 0
            gintOut伝票番号 = 0
            gintOut仕入先 = 0
            gintOut連番 = 0

            Dim dtb As DataTable
            Select Case gintInDenpNo
                Case 37
                    Me.Text = "仕入伝票の検索"
                    dtb = fncRead仕入()
                Case 38
                    Me.Text = "移動伝票の検索"
                    dtb = fncRead移動()
                Case Else
                    Throw New NotImplementedException("伝票検索: 伝票の種類 " & gintInDenpNo.ToString)
            End Select
            mcolAten.Visible = (gintInDenpNo = 38)
            mcolSiireNM.Visible = (gintInDenpNo = 37)
            mlblCond.Text = " " & fnc条件の説明()

            Dim ctlBack As Control = DialogFocus.fncFocused()
            Dim R As DialogResult = DialogResult.Cancel
            If dtb Is Nothing Then
                MessageBox.Show("伝票を読めませんでした。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf dtb.Rows.Count = 0 Then
                MessageBox.Show("条件に合う伝票がありません。" & vbCrLf & fnc条件の説明(), "確認",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                mgrdList.subShow(dtb)
                Me.ActiveControl = mgrdList
                R = MyBase.ShowDialog()
            End If
            DialogFocus.subRestore(ctlBack)
            Return R
        End Function

        ''' <summary>仕入伝票のヘッダー（仕入先名つき）</summary>
        Private Function fncRead仕入() As DataTable
            Dim strSQL As String =
                "SELECT T.S_DATE, T.TENPO, T.KUBN, T.SIIRE, S.NM AS SIIRE_NM, T.DDATE, T.DENP, T.SEQ, T.GYO, T.TDKEI" &
                "  FROM SITZT T LEFT JOIN SIIRE S ON S.KAISYA = T.KAISYA AND S.CD = T.SIIRE" &
                " WHERE T.KAISYA = :KAISYA AND T.DELDATE = 0"
            Dim lstPrm As New List(Of Object) From {"KAISYA", gintInIKaisya}
            subCond(strSQL, lstPrm, "T.KUBN", "=", "KUBN", gintIn区分)
            subCond(strSQL, lstPrm, "T.S_DATE", "=", "S_DATE", gintIn処理日付)
            subCond(strSQL, lstPrm, "T.DDATE", "<=", "DDATE", gintIn伝票日付)
            subCond(strSQL, lstPrm, "T.TENPO", "=", "TENPO", gintIn店舗)
            subCond(strSQL, lstPrm, "T.SIIRE", "=", "SIIRE", gintIn仕入先)
            subCond(strSQL, lstPrm, "T.TANTO", "=", "TANTO", glngIn担当者)
            subCond(strSQL, lstPrm, "T.DENP", "=", "DENP", gintIn伝票番号)
            strSQL &= " ORDER BY T.DDATE DESC, T.DENP DESC, T.S_DATE DESC, T.SEQ DESC"
            Return clsCommDB.MasterRead.fncSelect(mcnnMate, gobjCommDB, strSQL, lstPrm.ToArray())
        End Function

        ''' <summary>移動伝票（明細の行を伝票ごとにまとめる。セットのバラ行は数えない）</summary>
        Private Function fncRead移動() As DataTable
            Dim strSQL As String =
                "SELECT S_DATE, TENPO, ATEN, KUBN, MAX(SIIRE) AS SIIRE, DDATE, DENP, SEQ," &
                "       COUNT(*) AS GYO, SUM(DKEI) AS TDKEI" &
                "  FROM IDOTZ WHERE KAISYA = :KAISYA AND DELDATE = 0 AND BGYO = 0"
            Dim lstPrm As New List(Of Object) From {"KAISYA", gintInIKaisya}
            subCond(strSQL, lstPrm, "KUBN", "=", "KUBN", gintIn区分)
            subCond(strSQL, lstPrm, "S_DATE", "=", "S_DATE", gintIn処理日付)
            subCond(strSQL, lstPrm, "DDATE", "<=", "DDATE", gintIn伝票日付)
            subCond(strSQL, lstPrm, "TANTO", "=", "TANTO", glngIn担当者)
            subCond(strSQL, lstPrm, "DENP", "=", "DENP", gintIn伝票番号)
            If gintIn店舗 <> 0 AndAlso gintIn店舗in <> 0 Then
                ' 店舗と相手の店舗の間の移動（どちら向きでも）
                strSQL &= " AND ((TENPO = :TENPO1 AND ATEN = :ATEN1) OR (TENPO = :TENPO2 AND ATEN = :ATEN2))"
                lstPrm.AddRange(New Object() {"TENPO1", gintIn店舗, "ATEN1", gintIn店舗in,
                                              "TENPO2", gintIn店舗in, "ATEN2", gintIn店舗})
            ElseIf gintIn店舗 <> 0 Then
                strSQL &= " AND (TENPO = :TENPO1 OR ATEN = :TENPO2)"
                lstPrm.AddRange(New Object() {"TENPO1", gintIn店舗, "TENPO2", gintIn店舗})
            End If
            strSQL &= " GROUP BY S_DATE, TENPO, ATEN, KUBN, DDATE, DENP, SEQ" &
                      " ORDER BY DDATE DESC, DENP DESC, S_DATE DESC, SEQ DESC"
            Return clsCommDB.MasterRead.fncSelect(mcnnMate, gobjCommDB, strSQL, lstPrm.ToArray())
        End Function

        ''' <summary>値が 0 でなければ「列 演算子 :名前」の条件を足す。</summary>
        Private Shared Sub subCond(ByRef strSQL As String, ByVal lstPrm As List(Of Object), ByVal strCol As String,
                                   ByVal strOp As String, ByVal strName As String, ByVal lngValue As Long)
            If lngValue = 0 Then Exit Sub
            strSQL &= " AND " & strCol & " " & strOp & " :" & strName
            lstPrm.AddRange(New Object() {strName, lngValue})
        End Sub

        ''' <summary>一覧の上に出す、付けた条件の説明</summary>
        Private Function fnc条件の説明() As String
            Dim lst As New List(Of String)
            If gintIn区分 <> 0 Then lst.Add("区分 " & gintIn区分.ToString)
            If gintIn店舗 <> 0 Then lst.Add("店舗 " & gintIn店舗.ToString)
            If gintInDenpNo = 38 AndAlso gintIn店舗in <> 0 Then lst.Add("相手店舗 " & gintIn店舗in.ToString)
            If gintIn仕入先 <> 0 AndAlso gintInDenpNo = 37 Then lst.Add("仕入先 " & gintIn仕入先.ToString)
            If gintIn処理日付 <> 0 Then lst.Add("処理日付 " & Format(gintIn処理日付, "0000/00/00"))
            If gintIn伝票日付 <> 0 AndAlso gintIn伝票日付 <> 99999999 Then
                lst.Add("伝票日付 " & Format(gintIn伝票日付, "0000/00/00") & " まで")
            End If
            If glngIn担当者 <> 0 Then lst.Add("担当者 " & glngIn担当者.ToString)
            If gintIn伝票番号 <> 0 Then lst.Add("伝票番号 " & gintIn伝票番号.ToString)
            If lst.Count = 0 Then Return "すべての伝票"
            Return String.Join("　", lst)
        End Function

        ''' <summary>いまの行の伝票を選んで閉じる。</summary>
        Private Sub subPick()
            Dim row As DataRow = mgrdList.fncCurrentRow()
            If row Is Nothing Then Exit Sub
            gintOut区分 = CInt(row("KUBN"))
            gintOut処理日付 = CInt(row("S_DATE"))
            gintOut伝票日付 = CInt(row("DDATE"))
            gintOut店舗 = CInt(row("TENPO"))
            gintOut伝票番号 = CInt(row("DENP"))
            gintOut仕入先 = If(row.IsNull("SIIRE"), 0, CInt(row("SIIRE")))
            gintOut連番 = CInt(row("SEQ"))
            gblnOutFlag = True
            Me.DialogResult = DialogResult.OK
        End Sub
    End Class

End Namespace

Namespace frmSYOHN_SELECT

    ''' <summary>
    ''' 商品検索：店舗 mintInTENPO（mintSyohnTenpoLock = 1 なら店舗 0）の削除されていない商品を JAN 順に一覧にする。
    ''' mintSiire_Type が 0 でなければ仕入先 mintSiire_CD の商品だけ。上の欄に名称・規格・JAN の一部を入れて Enter で
    ''' 絞り込む。選ばれたら mblnOutFlag = True と mudtOutSYOHN(0).lngCD（JAN）を返す。
    ''' </summary>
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
        ''' <summary>呼び出し側はいつも False（1 件を選ぶ）</summary>
        Public mblnMultiSelect As Boolean
        ''' <summary>呼び出し側はいつも False。この一覧は開いたときから商品を出す。</summary>
        Public mbln初期表示 As Boolean
        ''' <summary>呼び出し側はいつも True。この一覧は税を出さない。</summary>
        Public mblnTaxMode As Boolean
        ''' <summary>1 なら商品は店舗 0 で読む</summary>
        Public mintSyohnTenpoLock As Integer
        ''' <summary>0:店舗のすべての商品 0 以外:仕入先 mintSiire_CD の商品だけ</summary>
        Public mintSiire_Type As Integer
        Public mintSiire_CD As Integer
        ''' <summary>仕入先の見出し（呼び出し側は画面の見出しの文字を渡す。使わない）と、見出しに出す仕入先名</summary>
        Public mstrSiire As String = ""
        Public mstrSiire_NM As String = ""

        Public mblnOutFlag As Boolean
        Public mudtOutSYOHN() As OutSYOHN = New OutSYOHN() {}

        Private ReadOnly mlblCond As New Label
        Private ReadOnly mtxtKey As New TextBox
        Private ReadOnly mgrdList As New PickGrid

        Public Sub New()
            MyBase.New()
            Me.Text = "商品検索"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(720, 460)

            Dim pnlCond As New Panel With {.Dock = DockStyle.Top, .Height = 64}
            mlblCond.SetBounds(8, 6, 700, 22)
            mlblCond.TextAlign = ContentAlignment.MiddleLeft
            Dim lblKey As New Label With {.Text = "名称・規格・JAN", .TextAlign = ContentAlignment.MiddleRight}
            lblKey.SetBounds(8, 34, 110, 22)
            mtxtKey.SetBounds(122, 34, 240, 22)
            mtxtKey.MaxLength = 60
            AddHandler mtxtKey.KeyDown, AddressOf subKey_KeyDown
            Dim btnFind As New Button With {.Text = "検索"}
            btnFind.SetBounds(372, 33, 80, 24)
            AddHandler btnFind.Click, Sub(sender, e) subList()
            pnlCond.Controls.AddRange(New Control() {mlblCond, lblKey, mtxtKey, btnFind})

            mgrdList.fncAddColumn("CD", "JAN", 120, "0")
            mgrdList.fncAddColumn("NM", "商品名", 0)
            mgrdList.fncAddColumn("KIKAKU", "規格", 90)
            mgrdList.fncAddColumn("BUMON", "部門", 50, "0")
            mgrdList.fncAddColumn("SIIRE", "仕入先", 60, "0")
            mgrdList.fncAddColumn("DKIN", "原価", 80, "#,0.##")
            mgrdList.fncAddColumn("UKIN", "売価", 80, "#,0.##")
            AddHandler mgrdList.Picked, Sub() subPick()

            Me.Controls.Add(mgrdList)
            Me.Controls.Add(pnlCond)
            Me.Controls.Add(DialogParts.fncButtonPanel(Me, "選択", AddressOf subPick))
        End Sub

        ''' <summary>店舗の商品を一覧にして開く。選ばれれば mblnOutFlag = True。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            mblnOutFlag = False
            mudtOutSYOHN = New OutSYOHN() {}
            Dim strCond As String = If(mintSyohnTenpoLock = 1, "全店共通", "店舗 " & mintInTENPO.ToString)
            If mintSiire_Type <> 0 AndAlso mintSiire_CD <> 0 Then
                strCond &= "　仕入先 " & mintSiire_CD.ToString & " " & mstrSiire_NM.Trim
            End If
            strCond &= " の商品"
            mlblCond.Text = strCond
            mtxtKey.Text = ""
            subList()
            Me.ActiveControl = mgrdList
            Dim ctlBack As Control = DialogFocus.fncFocused()
            Dim R As DialogResult = MyBase.ShowDialog()
            DialogFocus.subRestore(ctlBack)
            Return R
        End Function

        Private Function fncTenpo() As Integer
            Return If(mintSyohnTenpoLock = 1, 0, mintInTENPO)
        End Function

        ''' <summary>条件で商品を読み直して一覧に出す。</summary>
        Private Sub subList()
            Dim strSQL As String =
                "SELECT CD, NM, KIKAKU, BUMON, SIIRE, DKIN, UKIN FROM SYOHN" &
                " WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND DELDATE = 0"
            Dim lstPrm As New List(Of Object) From {"KAISYA", mintInKaisya, "TENPO", fncTenpo()}
            If mintSiire_Type <> 0 AndAlso mintSiire_CD <> 0 Then
                strSQL &= " AND SIIRE = :SIIRE"
                lstPrm.AddRange(New Object() {"SIIRE", mintSiire_CD})
            End If
            Dim strKey As String = mtxtKey.Text.Trim
            If strKey <> "" Then
                strSQL &= " AND (NM LIKE :KEY1 OR KIKAKU LIKE :KEY2 OR CAST(CD AS varchar(20)) LIKE :KEY3)"
                lstPrm.AddRange(New Object() {"KEY1", "%" & strKey & "%", "KEY2", "%" & strKey & "%", "KEY3", "%" & strKey & "%"})
            End If
            strSQL &= " ORDER BY CD"
            Dim dtb As DataTable = clsCommDB.MasterRead.fncSelect(CommDB.mcnnMate, CommDB, strSQL, lstPrm.ToArray())
            If dtb Is Nothing Then
                MessageBox.Show("商品を読めませんでした。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            mgrdList.subShow(dtb)
        End Sub

        ''' <summary>絞り込みの欄で Enter：読み直して一覧へ</summary>
        Private Sub subKey_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                e.SuppressKeyPress = True
                subList()
                mgrdList.Focus()
            End If
        End Sub

        ''' <summary>いまの行の商品を選んで閉じる。</summary>
        Private Sub subPick()
            Dim row As DataRow = mgrdList.fncCurrentRow()
            If row Is Nothing Then Exit Sub
            mudtOutSYOHN = New OutSYOHN() {New OutSYOHN With {.lngCD = CLng(row("CD"))}}
            mblnOutFlag = True
            Me.DialogResult = DialogResult.OK
        End Sub
    End Class

End Namespace

Namespace FrmSyCata_Get

    ''' <summary>
    ''' カタログ番号の選択。DataSouse（clsSYCATA が読んだ、カタログ番号 Nm の商品）があればその中から 1 件を選ぶ。
    ''' 無ければ（カタログ番号の欄で Home・ダブルクリック）カタログ番号で探す画面になる：上の欄の文字で始まる番号を
    ''' 表 SYCATA から読む（接続と会社は、呼び出し側と同じ初期設定ファイルから）。選ばれたら DialogResult.OK と
    ''' SelectedData、SelectedNm（そのカタログ番号）を返す。
    ''' </summary>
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

        Private ReadOnly mpnlKey As New Panel
        Private ReadOnly mtxtKey As New TextBox
        Private ReadOnly mgrdList As New PickGrid
        ''' <summary>探す画面のときだけ開く接続</summary>
        Private mobjCommDB As clsCommDB.mclsCommDB

        Public Sub New()
            MyBase.New()
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(560, 380)

            mpnlKey.Dock = DockStyle.Top
            mpnlKey.Height = 36
            Dim lblKey As New Label With {.Text = "カタログ番号", .TextAlign = ContentAlignment.MiddleRight}
            lblKey.SetBounds(8, 7, 100, 22)
            mtxtKey.SetBounds(112, 7, 180, 22)
            mtxtKey.MaxLength = 20
            AddHandler mtxtKey.KeyDown, AddressOf subKey_KeyDown
            Dim btnFind As New Button With {.Text = "検索"}
            btnFind.SetBounds(302, 6, 80, 24)
            AddHandler btnFind.Click, Sub(sender, e) subFind()
            mpnlKey.Controls.AddRange(New Control() {lblKey, mtxtKey, btnFind})

            mgrdList.fncAddColumn("CATANO", "カタログ番号", 120)
            mgrdList.fncAddColumn("JAN", "JAN", 120, "0")
            mgrdList.fncAddColumn("NM", "商品名", 0)
            AddHandler mgrdList.Picked, Sub() subPick()

            Me.Controls.Add(mgrdList)
            Me.Controls.Add(mpnlKey)
            Me.Controls.Add(DialogParts.fncButtonPanel(Me, "選択", AddressOf subPick))
        End Sub

        ''' <summary>候補の一覧（または探す画面）を開く。選ばれれば OK。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            SelectedData = Nothing
            SelectedNm = ""
            Dim ctlBack As Control = DialogFocus.fncFocused()
            Dim R As DialogResult = DialogResult.Cancel
            Try
                If DataSouse IsNot Nothing Then
                    ' 同じカタログ番号の商品から選ぶ
                    Me.Text = "カタログ番号 " & Nm & " の商品"
                    mpnlKey.Visible = False
                    mgrdList.subShow(fncTable(DataSouse))
                    Me.ActiveControl = mgrdList
                    R = MyBase.ShowDialog()
                Else
                    Me.Text = "カタログ番号の検索"
                    mpnlKey.Visible = True
                    mtxtKey.Text = If(Nm, "")
                    If fncOpen() Then
                        subFind()
                        Me.ActiveControl = mtxtKey
                        R = MyBase.ShowDialog()
                    End If
                End If
            Finally
                If mobjCommDB IsNot Nothing Then mobjCommDB.mcnnMate.Close()
                mobjCommDB = Nothing
            End Try
            DialogFocus.subRestore(ctlBack)
            Return R
        End Function

        ''' <summary>初期設定ファイルの接続を開く（探す画面のとき）。開けなければ知らせて False。</summary>
        Private Function fncOpen() As Boolean
            mobjCommDB = New clsCommDB.mclsCommDB With {.mstrPGMID = "SyCata_Get"}
            If mobjCommDB.pfc共通開始(Nothing) AndAlso mobjCommDB.pfcDBOpen() Then Return True
            MessageBox.Show("データベースに接続できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Function

        ''' <summary>欄の文字で始まるカタログ番号（空ならすべて）を読んで一覧に出す。</summary>
        Private Sub subFind()
            If mobjCommDB Is Nothing Then Exit Sub
            Dim strSQL As String = "SELECT CATANO, JAN, NM FROM SYCATA WHERE KAISYA = :KAISYA"
            Dim lstPrm As New List(Of Object) From {"KAISYA", mobjCommDB.Xml初期設定.Xml会社}
            Dim strKey As String = mtxtKey.Text.Trim
            If strKey <> "" Then
                strSQL &= " AND CATANO LIKE :CATANO"
                lstPrm.AddRange(New Object() {"CATANO", strKey & "%"})
            End If
            strSQL &= " ORDER BY CATANO, JAN"
            Dim dtb As DataTable = clsCommDB.MasterRead.fncSelect(mobjCommDB.mcnnMate, mobjCommDB, strSQL, lstPrm.ToArray())
            If dtb Is Nothing Then
                MessageBox.Show("カタログを読めませんでした。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            mgrdList.subShow(dtb)
        End Sub

        ''' <summary>候補を一覧の表にする</summary>
        Private Shared Function fncTable(ByVal lst As List(Of clsSYCATA.mclsSYCATA.Data)) As DataTable
            Dim dtb As New DataTable
            dtb.Columns.Add("CATANO", GetType(String))
            dtb.Columns.Add("JAN", GetType(Long))
            dtb.Columns.Add("NM", GetType(String))
            For Each udt As clsSYCATA.mclsSYCATA.Data In lst
                dtb.Rows.Add(udt.mstrCATANO, udt.mlngJAN, udt.mstrNM)
            Next
            Return dtb
        End Function

        ''' <summary>番号の欄で Enter：探して一覧へ</summary>
        Private Sub subKey_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                e.SuppressKeyPress = True
                subFind()
                mgrdList.Focus()
            End If
        End Sub

        ''' <summary>いまの行を選んで閉じる。</summary>
        Private Sub subPick()
            Dim row As DataRow = mgrdList.fncCurrentRow()
            If row Is Nothing Then Exit Sub
            SelectedData = New clsSYCATA.mclsSYCATA.Data With {
                .mstrCATANO = If(row.IsNull("CATANO"), "", CStr(row("CATANO"))),
                .mlngJAN = CLng(row("JAN")),
                .mstrNM = If(row.IsNull("NM"), "", CStr(row("NM")))}
            SelectedNm = SelectedData.mstrCATANO
            Me.DialogResult = DialogResult.OK
        End Sub
    End Class

End Namespace

Namespace H1210MT

    ''' <summary>
    ''' 商品登録（F10）：店舗 gintInTenpo（その他名称 999/40 の店舗ロックが 1 なら店舗 0）の JAN glngInJan の商品を出し、
    ''' 名称・部門・仕入先・原価・売価を表 SYOHN に書く。無い商品は足す（削除済みなら戻す）。F12 か「登録」で書いて閉じ、
    ''' Esc で何もせずに閉じる。起動時にも一度作られるので、コンストラクタは画面の部品を作るだけ。
    ''' </summary>
    Public Class FrmH1210MT
        Inherits Form

        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB
        Private ReadOnly mstrPGMID As String

        ''' <summary>店舗コード</summary>
        Public gintInTenpo As Integer
        ''' <summary>JAN（F10 を押した行の JAN）</summary>
        Public glngInJan As Long

        Private mintKaisya As Integer
        Private mintTenpoLock As Integer
        ''' <summary>いま画面に出している商品の JAN（0 はまだ）と、欄が表から読んだ値かどうか</summary>
        Private mlngShown As Long
        Private mblnFromTable As Boolean

        Private ReadOnly mlblTenpo As New Label
        Private ReadOnly mtxtJan As New TextBox
        Private ReadOnly mlblState As New Label
        Private ReadOnly mtxtNM As New TextBox
        Private ReadOnly mtxtBumon As New TextBox
        Private ReadOnly mlblBumonNM As New Label
        Private ReadOnly mtxtSiire As New TextBox
        Private ReadOnly mlblSiireNM As New Label
        Private ReadOnly mtxtDkin As New TextBox
        Private ReadOnly mtxtDkinS As New TextBox
        Private ReadOnly mtxtUkin As New TextBox
        Private ReadOnly mtxtUkinS As New TextBox

        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB, ByVal strPGMID As String)
            MyBase.New()
            mobjCommDB = objCommDB
            mstrPGMID = strPGMID

            Me.Text = "商品登録"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(480, 270)
            Me.KeyPreview = True

            Dim pnl As New Panel With {.Dock = DockStyle.Fill}
            subRow(pnl, 0, "店舗", mlblTenpo, 300)
            subRow(pnl, 1, "JAN", mtxtJan, 150)
            mlblState.SetBounds(276, 8 + 30, 190, 22)
            mlblState.TextAlign = ContentAlignment.MiddleLeft
            subRow(pnl, 2, "商品名", mtxtNM, 340)
            subRow(pnl, 3, "部門", mtxtBumon, 60)
            mlblBumonNM.SetBounds(186, 8 + 90, 280, 22)
            subRow(pnl, 4, "仕入先", mtxtSiire, 60)
            mlblSiireNM.SetBounds(186, 8 + 120, 280, 22)
            subRow(pnl, 5, "原価", mtxtDkin, 90)
            subRow(pnl, 6, "売価", mtxtUkin, 90)
            Dim lblDkinS As New Label With {.Text = "原価（税抜）", .TextAlign = ContentAlignment.MiddleRight}
            lblDkinS.SetBounds(222, 8 + 150, 100, 22)
            mtxtDkinS.SetBounds(326, 8 + 150, 90, 22)
            Dim lblUkinS As New Label With {.Text = "売価（税抜）", .TextAlign = ContentAlignment.MiddleRight}
            lblUkinS.SetBounds(222, 8 + 180, 100, 22)
            mtxtUkinS.SetBounds(326, 8 + 180, 90, 22)
            pnl.Controls.AddRange(New Control() {mlblState, mlblBumonNM, mlblSiireNM, lblDkinS, mtxtDkinS, lblUkinS, mtxtUkinS})
            ' Enter で進む順。入った欄は全体を選び、打てば置き換わるようにする
            Dim intTab As Integer = 0
            For Each t As TextBox In New TextBox() {mtxtJan, mtxtNM, mtxtBumon, mtxtSiire, mtxtDkin, mtxtDkinS, mtxtUkin, mtxtUkinS}
                t.TabIndex = intTab
                intTab += 1
                AddHandler t.Enter, Sub(sender, e) CType(sender, TextBox).SelectAll()
            Next

            mtxtJan.MaxLength = 18
            mtxtNM.MaxLength = 60
            mtxtBumon.MaxLength = 9
            mtxtSiire.MaxLength = 9
            For Each t As TextBox In New TextBox() {mtxtJan, mtxtBumon, mtxtSiire}
                AddHandler t.KeyPress, AddressOf subDigit_KeyPress
            Next
            For Each t As TextBox In New TextBox() {mtxtDkin, mtxtDkinS, mtxtUkin, mtxtUkinS}
                t.MaxLength = 12
                t.TextAlign = HorizontalAlignment.Right
                AddHandler t.KeyPress, AddressOf subPrice_KeyPress
            Next
            AddHandler mtxtJan.Leave, Sub(sender, e) subLoadIfChanged()
            AddHandler mtxtBumon.Leave, Sub(sender, e) subShowNames()
            AddHandler mtxtSiire.Leave, Sub(sender, e) subShowNames()
            ' 原価・売価を打てば、空の税抜の欄は同じ値にする
            AddHandler mtxtDkin.Leave, Sub(sender, e) If mtxtDkinS.Text.Trim = "" Then mtxtDkinS.Text = mtxtDkin.Text
            AddHandler mtxtUkin.Leave, Sub(sender, e) If mtxtUkinS.Text.Trim = "" Then mtxtUkinS.Text = mtxtUkin.Text

            Me.Controls.Add(pnl)
            Me.Controls.Add(DialogParts.fncButtonPanel(Me, "登録(F12)", AddressOf subSave))
        End Sub

        ''' <summary>見出しと欄を 1 行置く（行 intRow は 30 ずつ下）</summary>
        Private Shared Sub subRow(ByVal pnl As Panel, ByVal intRow As Integer, ByVal strCaption As String,
                                  ByVal ctl As Control, ByVal intWidth As Integer)
            Dim lbl As New Label With {.Text = strCaption, .TextAlign = ContentAlignment.MiddleRight}
            lbl.SetBounds(8, 8 + intRow * 30, 100, 22)
            ctl.SetBounds(112, 8 + intRow * 30, intWidth, 22)
            If TypeOf ctl Is Label Then CType(ctl, Label).TextAlign = ContentAlignment.MiddleLeft
            pnl.Controls.Add(lbl)
            pnl.Controls.Add(ctl)
        End Sub

        ''' <summary>店舗の JAN の商品を出して開く。登録したら OK。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            mintKaisya = mobjCommDB.Xml初期設定.Xml会社
            ' 商品マスターの店舗ロック（その他名称 999/40）。1 なら商品は店舗 0 にある。
            Dim objSNAME As New clsSNAME.mclsSNAME With {.mcnnMate = mobjCommDB.mcnnMate, .mobjcommDB = mobjCommDB}
            objSNAME.mudtSNAME(0).mintKAISYA = mintKaisya
            objSNAME.mudtSNAME(0).mintMAIN = 999
            objSNAME.mudtSNAME(0).mlngSUB = 40
            mintTenpoLock = If(objSNAME.fncその他名_get(), CInt(objSNAME.mudtSNAME(0).mdecVALUE1), 0)
            mlblTenpo.Text = fncTenpo().ToString & If(mintTenpoLock = 1, "（全店共通の商品）", "")

            mtxtJan.Text = If(glngInJan > 0, glngInJan.ToString, "")
            mlngShown = -1
            mblnFromTable = True        ' 開くときは欄を空にしてから読む
            subLoadIfChanged()
            Me.ActiveControl = If(glngInJan > 0, mtxtNM, mtxtJan)
            Dim ctlBack As Control = DialogFocus.fncFocused()
            Dim R As DialogResult = MyBase.ShowDialog()
            DialogFocus.subRestore(ctlBack)
            Return R
        End Function

        Private Function fncTenpo() As Integer
            Return If(mintTenpoLock = 1, 0, gintInTenpo)
        End Function

        Private Function fncJan() As Long
            Dim lng As Long
            If Long.TryParse(mtxtJan.Text.Trim, lng) AndAlso lng > 0 Then Return lng
            Return 0
        End Function

        ''' <summary>
        ''' JAN の欄が変わっていれば、その商品を読んで欄に出す。無ければ「新規」：前の欄が表から読んだ値なら空にし、
        ''' 打ちかけの値ならそのまま残す。
        ''' </summary>
        Private Sub subLoadIfChanged()
            Dim lngJan As Long = fncJan()
            If lngJan = mlngShown Then Exit Sub
            mlngShown = lngJan
            If mblnFromTable Then
                For Each t As TextBox In New TextBox() {mtxtNM, mtxtBumon, mtxtSiire, mtxtDkin, mtxtDkinS, mtxtUkin, mtxtUkinS}
                    t.Text = ""
                Next
            End If
            mblnFromTable = False
            mlblState.Text = ""
            If lngJan > 0 Then
                Dim objSYOHN As New clsSYOHN.mclsSYOHN With {.mcnnMate = mobjCommDB.mcnnMate, .mobjcommDB = mobjCommDB,
                                                             .mintSyohnTenpoLock = mintTenpoLock}
                objSYOHN.mudtSYOHN(0).mintKAISYA = mintKaisya
                objSYOHN.mudtSYOHN(0).mintTENPO = gintInTenpo
                objSYOHN.mudtSYOHN(0).mlngCD = lngJan
                If objSYOHN.fnc商品_get() Then
                    With objSYOHN.mudtSYOHN(0)
                        mtxtNM.Text = .mstrNM.Trim
                        mtxtBumon.Text = .mintBUMON.ToString
                        mtxtSiire.Text = .mintSIIRE.ToString
                        mtxtDkin.Text = .mdecDKIN.ToString("0.##")
                        mtxtDkinS.Text = .mdecDKINS.ToString("0.##")
                        mtxtUkin.Text = .mdecUKIN.ToString("0.##")
                        mtxtUkinS.Text = .mdecUKINS.ToString("0.##")
                        mlblState.Text = If(.mintDELDATE <> 0, "削除済み（登録で戻す）", "登録済み")
                    End With
                    mblnFromTable = True
                Else
                    mlblState.Text = "新規"
                End If
            End If
            subShowNames()
        End Sub

        ''' <summary>部門・仕入先の名前を出す（無ければ「未登録」）。</summary>
        Private Sub subShowNames()
            mlblBumonNM.Text = If(mtxtBumon.Text.Trim = "", "", fncBumonNM(CInt(fncNum(mtxtBumon.Text))))
            mlblSiireNM.Text = If(mtxtSiire.Text.Trim = "", "", fncSiireNM(CInt(fncNum(mtxtSiire.Text))))
        End Sub

        ''' <summary>削除されていない部門の名前（無ければ C_未登録）</summary>
        Private Function fncBumonNM(ByVal intCD As Integer) As String
            Dim obj As New clsBUMON.mclsBUMON With {.mcnnMate = mobjCommDB.mcnnMate, .mobjcommDB = mobjCommDB}
            obj.mudtBUMON(0).mintKAISYA = mintKaisya
            obj.mudtBUMON(0).mintCD = intCD
            Return If(obj.fnc部門_get(), obj.mudtBUMON(0).mstrNM, C_未登録)
        End Function

        ''' <summary>削除されていない仕入先の名前（無ければ C_未登録）</summary>
        Private Function fncSiireNM(ByVal intCD As Integer) As String
            Dim obj As New clsSIIRE.mclsSIIRE With {.mcnnMate = mobjCommDB.mcnnMate, .mobjcommDB = mobjCommDB}
            obj.mudtSIIRE(0).mintKAISYA = mintKaisya
            obj.mudtSIIRE(0).mintCD = intCD
            Return If(obj.fnc仕入先_get(), obj.mudtSIIRE(0).mstrNM, C_未登録)
        End Function

        Private Const C_未登録 As String = "（未登録）"

        ''' <summary>数の欄の値（空や数でなければ 0）</summary>
        Private Shared Function fncNum(ByVal strText As String) As Decimal
            Dim dec As Decimal
            If Decimal.TryParse(strText.Trim, dec) Then Return dec
            Return 0D
        End Function

        ''' <summary>欄を確かめて SYOHN に書き（無ければ足し）、閉じる。</summary>
        Private Sub subSave()
            Dim lngJan As Long = fncJan()
            If lngJan = 0 OrElse Not New cls共通.mClsＪＡＮ管理().fncCheckJAN(mtxtJan.Text) Then
                subError("JANコードが正しくありません。", mtxtJan)
                Exit Sub
            End If
            If lngJan <> mlngShown Then
                ' JAN を打ち替えたまま登録した：まずその商品を出す
                subLoadIfChanged()
                mtxtNM.Focus()
                Exit Sub
            End If
            If mtxtNM.Text.Trim = "" Then
                subError("商品名を入力してください。", mtxtNM)
                Exit Sub
            End If
            subShowNames()
            If mtxtBumon.Text.Trim = "" OrElse mlblBumonNM.Text = C_未登録 Then
                subError("部門が登録されていません。", mtxtBumon)
                Exit Sub
            End If
            If mtxtSiire.Text.Trim = "" OrElse mlblSiireNM.Text = C_未登録 Then
                subError("仕入先が登録されていません。", mtxtSiire)
                Exit Sub
            End If
            Dim decWk As Decimal
            For Each t As TextBox In New TextBox() {mtxtDkin, mtxtDkinS, mtxtUkin, mtxtUkinS}
                If t.Text.Trim <> "" AndAlso Not Decimal.TryParse(t.Text.Trim, decWk) Then
                    subError("金額が正しくありません。", t)
                    Exit Sub
                End If
            Next
            Dim decDkin As Decimal = fncNum(mtxtDkin.Text)
            Dim decUkin As Decimal = fncNum(mtxtUkin.Text)
            Dim decDkinS As Decimal = If(mtxtDkinS.Text.Trim = "", decDkin, fncNum(mtxtDkinS.Text))
            Dim decUkinS As Decimal = If(mtxtUkinS.Text.Trim = "", decUkin, fncNum(mtxtUkinS.Text))

            Dim objVals() As Object = {"NM", mtxtNM.Text.Trim, "BUMON", CInt(fncNum(mtxtBumon.Text)),
                                       "SIIRE", CInt(fncNum(mtxtSiire.Text)),
                                       "DKIN", decDkin, "DKINS", decDkinS, "UKIN", decUkin, "UKINS", decUkinS,
                                       "KAISYA", mintKaisya, "TENPO", fncTenpo(), "CD", lngJan}
            Dim strUpdate As String =
                "UPDATE SYOHN SET NM = :NM, BUMON = :BUMON, SIIRE = :SIIRE, DKIN = :DKIN, DKINS = :DKINS," &
                "       UKIN = :UKIN, UKINS = :UKINS, DELDATE = 0" &
                " WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD"
            Dim strInsert As String =
                "INSERT INTO SYOHN (KAISYA, TENPO, CD, NM, BUMON, SIIRE, DKIN, DKINS, UKIN, UKINS)" &
                " VALUES (:KAISYA, :TENPO, :CD, :NM, :BUMON, :SIIRE, :DKIN, :DKINS, :UKIN, :UKINS)"
            Dim strSQL As String = strUpdate
            Try
                If fncExec(strUpdate, objVals) = 0 Then
                    strSQL = strInsert
                    fncExec(strInsert, objVals)
                End If
            Catch ex As Exception
                mobjCommDB.psbログ出力ERR(mstrPGMID, strSQL, ex)
                MessageBox.Show("商品を登録できませんでした。" & vbCrLf & ex.Message, "確認",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
            mobjCommDB.psbログ出力("商品登録 店舗 " & fncTenpo().ToString & " JAN " & lngJan.ToString)
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Function fncExec(ByVal strSQL As String, ByVal objVals() As Object) As Integer
            Using cmd As New Oracle.DataAccess.Client.OracleCommand(strSQL, mobjCommDB.mcnnMate)
                For i As Integer = 0 To objVals.Length - 2 Step 2
                    cmd.Parameters.Add(CStr(objVals(i)), objVals(i + 1))
                Next
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Private Sub subError(ByVal strMsg As String, ByVal ctl As Control)
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ctl.Focus()
        End Sub

        ''' <summary>Enter で次の欄へ（JAN の欄ではその商品を読む）、F12 で登録。</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.F12 Then
                e.Handled = True
                subSave()
            ElseIf e.KeyCode = Keys.Enter AndAlso TypeOf Me.ActiveControl Is TextBox Then
                e.Handled = True
                e.SuppressKeyPress = True
                If Me.ActiveControl Is mtxtJan Then subLoadIfChanged()
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Private Sub subDigit_KeyPress(sender As Object, e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
        End Sub

        Private Sub subPrice_KeyPress(sender As Object, e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> "."c Then e.Handled = True
        End Sub
    End Class

End Namespace

Namespace Frm商品仕入履歴

    ''' <summary>
    ''' 商品仕入履歴（Shift+F7）：店舗 intTenpo の JAN lngJAN の仕入伝票明細（削除されていない伝票の行）を新しい順に出す。
    ''' 店舗は処理店舗 intSyoriTenpo が 99999（全店）のときだけ変えられる。JAN も打ち替えて Enter で読み直せる。
    ''' </summary>
    Public Class mFrm商品仕入履歴
        Inherits Form

        Public CommDB As clsCommDB.mclsCommDB
        Public intTenpo As Integer
        Public lngJAN As Long
        ''' <summary>1 なら商品名は店舗 0 の商品マスターから</summary>
        Public intSyohnTenpoLock As Integer
        ''' <summary>処理できる店舗（99999 は全店）</summary>
        Public intSyoriTenpo As Integer
        ''' <summary>自店舗（intTenpo が 0 のときの店舗）</summary>
        Public intMyTenpo As Integer

        Private ReadOnly mtxtTenpo As New TextBox
        Private ReadOnly mtxtJan As New TextBox
        Private ReadOnly mlblNM As New Label
        Private ReadOnly mgrdList As New PickGrid

        Public Sub New()
            MyBase.New()
            Me.Text = "商品仕入履歴"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(860, 440)

            Dim pnlCond As New Panel With {.Dock = DockStyle.Top, .Height = 36}
            Dim lblTenpo As New Label With {.Text = "店舗", .TextAlign = ContentAlignment.MiddleRight}
            lblTenpo.SetBounds(8, 7, 40, 22)
            mtxtTenpo.SetBounds(52, 7, 60, 22)
            Dim lblJan As New Label With {.Text = "JAN", .TextAlign = ContentAlignment.MiddleRight}
            lblJan.SetBounds(120, 7, 40, 22)
            mtxtJan.SetBounds(164, 7, 140, 22)
            mlblNM.SetBounds(314, 7, 530, 22)
            mlblNM.TextAlign = ContentAlignment.MiddleLeft
            mtxtTenpo.MaxLength = 5
            mtxtJan.MaxLength = 18
            For Each t As TextBox In New TextBox() {mtxtTenpo, mtxtJan}
                AddHandler t.KeyPress, Sub(sender, e)
                                           If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
                                       End Sub
                AddHandler t.KeyDown, AddressOf subKey_KeyDown
            Next
            pnlCond.Controls.AddRange(New Control() {lblTenpo, mtxtTenpo, lblJan, mtxtJan, mlblNM})

            Const C_DATE As String = "0000/00/00"
            mgrdList.fncAddColumn("DDATE", "伝票日付", 90, C_DATE)
            mgrdList.fncAddColumn("DENP", "伝票番号", 80, "0")
            mgrdList.fncAddColumn("KUBN", "区分", 45, "0")
            mgrdList.fncAddColumn("SIIRE", "仕入先", 60, "0")
            mgrdList.fncAddColumn("SIIRE_NM", "仕入先名", 0)
            mgrdList.fncAddColumn("GYO", "行", 40, "0")
            mgrdList.fncAddColumn("BGYO", "バラ", 40, "#")
            mgrdList.fncAddColumn("KOSU", "数量", 70, "#,0.##")
            mgrdList.fncAddColumn("DKINN", "原単価", 80, "#,0.##")
            mgrdList.fncAddColumn("UKINN", "売単価", 80, "#,0.##")
            mgrdList.fncAddColumn("DKEIN", "原価金額", 90, "#,0.##")
            mgrdList.fncAddColumn("S_DATE", "処理日付", 90, C_DATE)
            ' 一覧は見るだけ：Enter・ダブルクリックは閉じる
            AddHandler mgrdList.Picked, Sub() Me.DialogResult = DialogResult.OK

            Me.Controls.Add(mgrdList)
            Me.Controls.Add(pnlCond)
            Me.Controls.Add(DialogParts.fncButtonPanel(Me, Nothing, Nothing))
        End Sub

        ''' <summary>その店舗・JAN の履歴を出して開く。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            mtxtTenpo.Text = If(intTenpo <> 0, intTenpo, intMyTenpo).ToString
            mtxtTenpo.Enabled = (intSyoriTenpo = 99999)
            mtxtJan.Text = If(lngJAN > 0, lngJAN.ToString, "")
            subList()
            Me.ActiveControl = If(lngJAN > 0, CType(mgrdList, Control), mtxtJan)
            Dim ctlBack As Control = DialogFocus.fncFocused()
            Dim R As DialogResult = MyBase.ShowDialog()
            DialogFocus.subRestore(ctlBack)
            Return R
        End Function

        ''' <summary>欄の店舗・JAN の商品名と仕入伝票明細を読み直す。</summary>
        Private Sub subList()
            Dim intKaisya As Integer = CommDB.Xml初期設定.Xml会社
            Dim intT As Integer
            Dim lngJ As Long
            Integer.TryParse(mtxtTenpo.Text.Trim, intT)
            Long.TryParse(mtxtJan.Text.Trim, lngJ)

            Dim objSYOHN As New clsSYOHN.mclsSYOHN With {.mcnnMate = CommDB.mcnnMate, .mobjcommDB = CommDB,
                                                         .mintSyohnTenpoLock = intSyohnTenpoLock}
            objSYOHN.mudtSYOHN(0).mintKAISYA = intKaisya
            objSYOHN.mudtSYOHN(0).mintTENPO = intT
            objSYOHN.mudtSYOHN(0).mlngCD = lngJ
            If lngJ = 0 Then
                mlblNM.Text = "JAN を入力してください"
            ElseIf objSYOHN.fnc商品_get() Then
                mlblNM.Text = objSYOHN.mudtSYOHN(0).mstrNM
            Else
                mlblNM.Text = "（商品マスター未登録）"
            End If

            Dim strSQL As String =
                "SELECT T.DDATE, T.DENP, T.KUBN, T.SIIRE, S.NM AS SIIRE_NM, M.GYO, M.BGYO, M.KOSU," &
                "       M.DKINN, M.UKINN, M.DKEIN, T.S_DATE" &
                "  FROM SITZM M" &
                "  JOIN SITZT T ON T.KAISYA = M.KAISYA AND T.S_DATE = M.S_DATE AND T.TENPO = M.TENPO" &
                "              AND T.KUBN = M.KUBN AND T.SIIRE = M.SIIRE AND T.DDATE = M.DDATE" &
                "              AND T.DENP = M.DENP AND T.SEQ = M.SEQ" &
                "  LEFT JOIN SIIRE S ON S.KAISYA = T.KAISYA AND S.CD = T.SIIRE" &
                " WHERE M.KAISYA = :KAISYA AND M.TENPO = :TENPO AND M.JAN = :JAN" &
                "   AND M.DELDATE = 0 AND T.DELDATE = 0" &
                " ORDER BY T.DDATE DESC, T.S_DATE DESC, T.DENP DESC, T.SEQ DESC, M.GYO, M.BGYO"
            Dim dtb As DataTable = clsCommDB.MasterRead.fncSelect(CommDB.mcnnMate, CommDB, strSQL,
                                                                 "KAISYA", intKaisya, "TENPO", intT, "JAN", lngJ)
            If dtb Is Nothing Then
                MessageBox.Show("仕入履歴を読めませんでした。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            mgrdList.subShow(dtb)
            If lngJ <> 0 Then mlblNM.Text &= "　" & dtb.Rows.Count.ToString & " 行"
        End Sub

        ''' <summary>店舗・JAN の欄で Enter：読み直して一覧へ</summary>
        Private Sub subKey_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                e.SuppressKeyPress = True
                subList()
                mgrdList.Focus()
            End If
        End Sub
    End Class

End Namespace

''' <summary>選ぶための一覧（読み取り専用、行単位で 1 行を選ぶ）。Enter とダブルクリックで Picked。</summary>
Friend Class PickGrid
    Inherits DataGridView

    Public Event Picked()

    Public Sub New()
        MyBase.New()
        Me.Dock = DockStyle.Fill
        Me.ReadOnly = True
        Me.AllowUserToAddRows = False
        Me.AllowUserToDeleteRows = False
        Me.AllowUserToResizeRows = False
        Me.MultiSelect = False
        Me.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.RowHeadersVisible = False
        Me.AutoGenerateColumns = False
    End Sub

    ''' <summary>表の列 strProp を見せる列を足す。intWidth 0 は残りの幅。strFormat があれば右寄せの数で、その書式。</summary>
    Public Function fncAddColumn(ByVal strProp As String, ByVal strHeader As String, ByVal intWidth As Integer,
                                 Optional ByVal strFormat As String = Nothing) As DataGridViewColumn
        Dim col As New DataGridViewTextBoxColumn With {.DataPropertyName = strProp, .HeaderText = strHeader}
        If intWidth > 0 Then
            col.Width = intWidth
        Else
            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End If
        If strFormat IsNot Nothing Then
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            col.DefaultCellStyle.Format = strFormat
        End If
        Me.Columns.Add(col)
        Return col
    End Function

    ''' <summary>表を出して、先頭の行を選ぶ。</summary>
    Public Sub subShow(ByVal dtb As DataTable)
        Me.DataSource = dtb
        If Me.Rows.Count = 0 Then Exit Sub
        ' DataGridView throws if CurrentCell is set to a cell in a hidden column. Callers switch
        ' some columns off, such as ATEN or SIIRE_NM in the voucher list, so the row's first
        ' visible column is looked for instead of using cell 0 blindly.
        For Each col As DataGridViewColumn In Me.Columns
            If col.Visible Then
                Me.CurrentCell = Me.Rows(0).Cells(col.Index)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>いまの行の元の行（無ければ Nothing）</summary>
    Public Function fncCurrentRow() As DataRow
        If Me.CurrentRow Is Nothing Then Return Nothing
        Dim drv As DataRowView = TryCast(Me.CurrentRow.DataBoundItem, DataRowView)
        If drv Is Nothing Then Return Nothing
        Return drv.Row
    End Function

    Protected Overrides Sub OnCellDoubleClick(e As DataGridViewCellEventArgs)
        MyBase.OnCellDoubleClick(e)
        ' DataGridView raises CellDoubleClick for column header cells as well, with RowIndex -1.
        ' Checking the index means a double-click on a header, which sorts the text columns, never
        ' raises Picked.
        If e.RowIndex >= 0 Then RaiseEvent Picked()
    End Sub

    ' DataGridView は Enter で次の行へ進むため、Enter は Picked にする
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            RaiseEvent Picked()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
        ' DataGridView can handle Enter in this key path as well as in ProcessDialogKey, and there
        ' it would move to the next row, so both paths are turned into Picked. KeyData carries the
        ' modifier keys, so only a plain Enter matches; Shift+Enter and Ctrl+Enter still get the
        ' base behaviour.
        If e.KeyData = Keys.Enter Then
            RaiseEvent Picked()
            Return True
        End If
        Return MyBase.ProcessDataGridViewKey(e)
    End Function
End Class

''' <summary>ダイアログの部品</summary>
Friend Module DialogParts
    ''' <summary>
    ''' 下の帯：strOK のボタン（押すと okClick）と「取消」（Esc でも押される）。strOK が Nothing なら「閉じる」だけ。
    ''' フォームの大きさを決めた後で呼ぶ。
    ''' </summary>
    Friend Function fncButtonPanel(ByVal frm As Form, ByVal strOK As String, ByVal okClick As Action) As Panel
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 40, .Width = frm.ClientSize.Width}
        Dim btnCancel As New Button With {.Text = If(strOK Is Nothing, "閉じる", "取消"), .DialogResult = DialogResult.Cancel,
                                          .Anchor = AnchorStyles.Top Or AnchorStyles.Right}
        btnCancel.SetBounds(pnl.Width - 100, 8, 90, 26)
        pnl.Controls.Add(btnCancel)
        If strOK IsNot Nothing Then
            Dim btnOK As New Button With {.Text = strOK, .Anchor = AnchorStyles.Top Or AnchorStyles.Right}
            btnOK.SetBounds(pnl.Width - 200, 8, 90, 26)
            AddHandler btnOK.Click, Sub(sender, e) okClick()
            pnl.Controls.Add(btnOK)
        End If
        frm.CancelButton = btnCancel
        Return pnl
    End Function
End Module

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
