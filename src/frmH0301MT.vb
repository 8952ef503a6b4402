Imports System.Text

''' <summary>
''' EOS 仕入入力（受入）画面。frmH0302MT の F5 で開く（開く前に lblPrinter と、ヘッダーの担当者
''' CntHP.mcntHP_NAME(8), (9) を受け取る）。
''' 店舗・仕入先の未入荷の発注明細を F11（伝票番号の Enter でも）の frm未入荷選択 でグリッドへ取り込み、
''' 訂正（TEISEI）の数量を F12 で仕入伝票として登録し、発注明細の仕入済の数量と仕入完了日に加える。
''' 取消（chkDelete）の行と訂正が 0 の行は仕入しない。
''' 画面の項目定義は gudt項目Data0301（2～14）で、INI\H0301MT_EOS仕入入力.xml に保存し、
''' F17（Shift+F5）の frmH0301MT_設定 で変える。F1 戻るで frmH0302MT へ戻る。
''' </summary>
Public Class frmH0301MT

    ''' <summary>画面定義の XML（各項目は fncMake1Line の 1 行の形）</summary>
    Public Structure XmlData
        ''' <summary>
        ''' Holds the screen title as plain text, not as a comma line. It is copied into
        ''' gudt項目Data0301(0).strName and into the header panel, and subSaveMyXML never rebuilds it,
        ''' so it is written back unchanged.
        ''' </summary>
        Dim XmlTitle As String
        Dim Xml区分 As String
        Dim Xml委託仕入 As String
        Dim Xml特売仕入 As String
        Dim Xml伝票印刷 As String
        Dim Xml店舗 As String
        Dim Xml仕入先 As String
        Dim Xml担当者 As String
        Dim Xml備考 As String
        Dim Xml帳合先 As String
        Dim Xml処理日付 As String
        Dim Xml伝票日付 As String
        Dim Xml伝票番号 As String
        Dim Xml発注伝番 As String
    End Structure

    ''' <summary>
    ''' The path is appended to gstrAPL_PATH. fncXml_画面定義_Read reads this one file, and subSaveMyXML
    ''' overwrites it.
    ''' </summary>
    Private Const C_FILE_MyXML As String = "\INI\H0301MT_EOS仕入入力.xml"
    ''' <summary>
    ''' Index 14 has no KeyCtrl member in this file. Its control is the label lblHDenp, so it only
    ''' shows the order slip number that fncHacyuDenp derives, and sub画面項目セット処理 never gives it a tab
    ''' stop.
    ''' </summary>
    Private Const C_発注伝番 As Integer = 14

    ''' <summary>
    ''' The last deserialized definition is kept so that subSaveMyXML can serialize it again with
    ''' only the item lines rebuilt.
    ''' </summary>
    Private mXml画面定義 As XmlData

    '項目（gudt項目Data0301 の 2～14）の入力コントロールと項目名ラベル・名称ラベル
    Private mctrlKey(C_MAX_項目0301) As Control
    ''' <summary>
    ''' Only the entries assigned in Load are filled. The three checkbox indexes stay Nothing, so
    ''' sub画面項目セット処理 writes the item name onto the checkbox text instead of onto a label.
    ''' </summary>
    Private mlblKey(C_MAX_項目0301) As Label
    ''' <summary>
    ''' Only the four code entries (店舗, 仕入先, 担当者, 帳合先) have a name label. Every other index is
    ''' Nothing and is skipped by the IsNot Nothing test.
    ''' </summary>
    Private mlblKeyNM(C_MAX_項目0301) As Label

    '二重処理抑止フラグ（TRUE=処理中）
    Private mblnDoubleAction As Boolean = False

#Region "フォーム"
    ''' <summary>
    ''' The control arrays must be filled before fncXml_画面定義_Read, because that function ends in
    ''' sub画面項目セット処理, which indexes every entry from 2 to C_MAX_項目0301. If reading fails, the form
    ''' closes before the function panel and the grid template are set up.
    ''' </summary>
    Private Sub frmH0301MT_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        With Me
            .MaximizeBox = False
            .MinimizeBox = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterScreen
            .KeyPreview = True
        End With

        mctrlKey(KeyCtrl.区分) = cboKUBUN
        mctrlKey(KeyCtrl.委託仕入) = chkItaku
        mctrlKey(KeyCtrl.特売仕入) = chkTOKUBAI
        mctrlKey(KeyCtrl.伝票印刷) = chkPrint
        mctrlKey(KeyCtrl.店舗) = txtTenpo
        mctrlKey(KeyCtrl.仕入先) = txtSiire
        mctrlKey(KeyCtrl.担当者) = txtTanto
        mctrlKey(KeyCtrl.備考) = txtBiko
        mctrlKey(KeyCtrl.帳合先) = txtTyouai
        mctrlKey(KeyCtrl.処理日付) = txtSDate
        mctrlKey(KeyCtrl.伝票日付) = txtDDate
        mctrlKey(KeyCtrl.伝票番号) = txtDenp
        mctrlKey(C_発注伝番) = lblHDenp

        mlblKey(KeyCtrl.区分) = lbl区分
        mlblKey(KeyCtrl.店舗) = lblTenpoCD
        mlblKey(KeyCtrl.仕入先) = lblSiireCD
        mlblKey(KeyCtrl.担当者) = lblTantoCD
        mlblKey(KeyCtrl.備考) = lblBiko
        mlblKey(KeyCtrl.帳合先) = lblTyouaiCD
        mlblKey(KeyCtrl.処理日付) = lblSDate
        mlblKey(KeyCtrl.伝票日付) = lblDDate
        mlblKey(KeyCtrl.伝票番号) = lblDenp
        mlblKey(C_発注伝番) = lblHDenpCD

        mlblKeyNM(KeyCtrl.店舗) = lblTenpoNM
        mlblKeyNM(KeyCtrl.仕入先) = lblSiireNM
        mlblKeyNM(KeyCtrl.担当者) = lblTantoNM
        mlblKeyNM(KeyCtrl.帳合先) = lblTyouaiNM

        ' Every index from 2 to C_MAX_項目0301 must hold a control by this point. A gap would throw
        ' here on the Tag assignment and again in sub画面項目セット処理.
        For intI As Integer = 2 To C_MAX_項目0301
            ' Tag は gudt項目Data0301 の番号（フォーカス時の案内に使う）
            mctrlKey(intI).Tag = intI
        Next

        'XML 画面定義の取得
        If Not fncXml_画面定義_Read() Then
            MessageBox.Show("運用設定情報の取得エラー" & vbCrLf & "画面を閉じます", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If

        Call subInit_FuncPanel()

        ' The template is assigned once, before any rows exist. When gbln数量小数桁 is set, both the
        ' remaining quantity column and the correction column accept two decimals, matching the
        ' two-decimal total format in subTotal_Mrs.
        Dim objMulti As New Template_F0301
        If gbln数量小数桁 Then
            objMulti.KOSU.DecimalPlaces = 2
            objMulti.TEISEI.DecimalPlaces = 2
        End If
        mrsMeisai.Template = objMulti
    End Sub

    ''' <summary>
    ''' frmH0302MT は同じ画面（My.Forms.frmH0301MT）を F5 のたびに ShowDialog するので、開くたびに
    ''' ヘッダーを表示し直し、画面を初期化する。
    ''' </summary>
    Private Sub frmH0301MT_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged also fires when the dialog hides, so the reset runs only when the form is
        ' shown. The header is rebuilt first, and then a full reset (True) restores every item's
        ' initial value, including the staff code taken from CntHP.mcntHP_NAME(8).
        If Not Me.Visible Then Exit Sub
        Call subInit_HeadPanel()
        Call sub画面初期化(True)
        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)
        ' Focus is posted through the message queue, so it runs after the show has finished and
        ' the controls can take focus.
        Me.BeginInvoke(New MethodInvoker(AddressOf subSetFocus_KeyControl))
    End Sub

    ''' <summary>
    ''' 戻るとき、共有の明細の配列を空にする（frmH0302MT の明細に残さない）。
    ''' </summary>
    Private Sub frmH0301MT_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The row count is cleared before the shared arrays are shrunk to six empty elements. The
        ' two must stay in step, because rows map to array index row + 1.
        mrsMeisai.RowCount = 0
        Call subClearArrays()
    End Sub

    Private Sub frmH0301MT_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.ShiftKey
                CntFP.cntsubFP_Disp(2)
            ' KeyCode minus (F1 − 1) maps F1 to 1 and F12 to 12 through the Keys enumeration.
            ' Setting Handled stops the focused control from also acting on the function key.
            Case Keys.F1 To Keys.F24
                ' F1～F24 を 1～24 にする（Shift+F5 は cntFkey_Down_Chk が 17 にする）
                CntFP.cntFkey_Down_Chk(e.KeyCode - (Keys.F1 - 1))
                e.Handled = True
        End Select
    End Sub

    Private Sub frmH0301MT_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyUp
        ' Releasing Shift restores panel display 1, undoing the display 2 shown while Shift was
        ' held.
        If e.KeyCode = Keys.ShiftKey Then
            CntFP.cntsubFP_Disp(1)
        End If
    End Sub
#End Region

#Region "ファンクション"
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        Select Case e
            Case F終了
                '戻る
                Me.Close()

            ' Passing False clears the grid and arrays but resets only the items whose intInit is
            ' above zero. The rest of the header keeps what the user typed.
            Case F中止
                Call sub画面初期化(False)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                Call subSetFocus_KeyControl()

            Case F検索
                Call sub発注選択()

            ' The flag is cleared whatever the result. When fnc実行処理 returns False the screen is
            ' left as it was, so the user can correct it and press F12 again.
            Case F実行
                ' 処理中の F12 は受け付けない
                If mblnDoubleAction Then Exit Sub
                mblnDoubleAction = True
                ' On success the reset uses False, so header items with intInit of zero or below,
                ' such as the supplier, carry over to the next slip.
                If fnc実行処理() Then
                    Call sub画面初期化(False)
                    ' 登録のメッセージを残す（次のフォーカスの案内を 1 回出さない）
                    gblnFlgGuidMsg残す = True
                    Call subSetFocus_KeyControl()
                End If
                mblnDoubleAction = False

            ' Nothing is saved unless the settings dialog returns Yes. After saving, the file is
            ' read back so that gudt項目Data0301, the labels and the tab order are rebuilt from what
            ' was written. The return value of that read is not checked here.
            Case F設定
                Dim frmSET As New frmH0301MT_設定
                frmSET.ShowDialog(Me)
                ' Yes のときだけ、XML に保存して読み直し、画面を作り直す
                If frmSET.DialogResult = DialogResult.Yes Then
                    Call subSaveMyXML()
                    Call fncXml_画面定義_Read()
                    Call sub画面初期化(True)
                End If
                frmSET.Dispose()
                Me.Activate()
                ' Display 1 is restored because the settings dialog may have left the panel in its
                ' Shift display.
                CntFP.cntsubFP_Disp(1)
                Call subSetFocus_KeyControl()
        End Select
    End Sub

    ''' <summary>
    ''' F1・F3 のボタンを押している間は、入力欄を離れるときの検査をしない。
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
        ' The Boolean is False when the button is released, which turns the exit check back on.
        ' Pressing any button other than 戻る or 中止 leaves the check as it was.
        If e = False Then
            NnsTextBox.NnsTextBox.NnsExitCheckSh = True
        ElseIf intI = F終了 Or intI = F中止 Then
            NnsTextBox.NnsTextBox.NnsExitCheckSh = False
        End If
    End Sub

    ''' <summary>
    ''' mcntHP_Init runs before the names are set. Slots 0–7 are filled here, and slots 8 and 9 are
    ''' not written, so the values received from frmH0302MT are used.
    ''' </summary>
    Private Sub subInit_HeadPanel()
        ' 担当者（8, 9）は frmH0302MT から受け取ったものをそのまま表示する
        With CntHP
            .mcntHP_Init()
            .mcntHP_NAME(0) = mXml画面定義.XmlTitle
            .mcntHP_NAME(1) = gstrPGMID
            .mcntHP_NAME(2) = gstrVER
            .mcntHP_NAME(3) = "店舗番号:"
            .mcntHP_NAME(4) = gintIni店舗.ToString
            .mcntHP_NAME(5) = "端末番号:"
            .mcntHP_NAME(6) = gintIni端末.ToString
            .mcntHP_NAME(7) = "担当者:"
            .mcntHP_Disp()
        End With
    End Sub

    ''' <summary>
    ''' Each subSetFkey call enables its key. The F設定 line after them must come last, because in ASP
    ''' mode it turns off the key that subSetFkey had just enabled.
    ''' </summary>
    Private Sub subInit_FuncPanel()
        With CntFP
            .mcntFP_Init()
            .mcntFPintF_FUNC(0) = True
            subSetFkey(F終了, "F1", "戻る", Color.LightCoral, Color.Black)
            subSetFkey(F中止, "F3", "中止", Color.LightPink, Color.Red)
            subSetFkey(F検索, "F11", "発注選択", Color.LightGray, Color.Black)
            subSetFkey(F実行, "F12", "実行", Color.WhiteSmoke, Color.DarkGreen)
            subSetFkey(F設定, "F5 ", "設定", Color.LightGray, Color.Black)
            ' ASP 版では設定を使わない（frmH0302MT と同じ）
            .mcntFPintF_FUNC(F設定) = Not gblnModeASP
            .cntsubFP_Disp(1)
        End With
    End Sub

    ''' <summary>
    ''' strL is the key label and strB is the button caption. colB and colF are the background and
    ''' text colours of the button at the same index.
    ''' </summary>
    Private Sub subSetFkey(ByVal intKey As Integer, ByVal strL As String, ByVal strB As String,
                           ByVal colB As Color, ByVal colF As Color)
        With CntFP
            .mcntFPintF_FUNC(intKey) = True
            .mcntFPstrL_NAME(intKey) = strL
            .mcntFPstrB_NAME(intKey) = strB
            .mcntFPcolBColor(intKey) = colB
            .mcntFPcolFColor(intKey) = colF
        End With
    End Sub
#End Region

#Region "画面定義（XML）"
    ''' <summary>
    ''' 画面定義の XML を読み、gudt項目Data0301 に入れて画面の項目に当てる。読めなければ False。
    ''' </summary>
    Private Function fncXml_画面定義_Read() As Boolean
        ' Any exception is logged and turns into False. This covers a missing file, malformed XML,
        ' a line with fewer than nine fields or a non-numeric count. Items already converted
        ' before the failure keep their new values, and sub画面項目セット処理 runs only on success.
        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))
        Try
            Using reader As New System.IO.StreamReader(gstrAPL_PATH & C_FILE_MyXML, Encoding.UTF8)
                mXml画面定義 = CType(serializer.Deserialize(reader), XmlData)
            End Using
            With mXml画面定義
                ' Index 0 receives only the title. Indexes 2–14 come from the item lines, and
                ' index 1 is not touched here.
                gudt項目Data0301(0).strName = .XmlTitle
                sub各項目定義変換処理(.Xml区分, KeyCtrl.区分)
                sub各項目定義変換処理(.Xml委託仕入, KeyCtrl.委託仕入)
                sub各項目定義変換処理(.Xml特売仕入, KeyCtrl.特売仕入)
                sub各項目定義変換処理(.Xml伝票印刷, KeyCtrl.伝票印刷)
                sub各項目定義変換処理(.Xml店舗, KeyCtrl.店舗)
                sub各項目定義変換処理(.Xml仕入先, KeyCtrl.仕入先)
                sub各項目定義変換処理(.Xml担当者, KeyCtrl.担当者)
                sub各項目定義変換処理(.Xml備考, KeyCtrl.備考)
                sub各項目定義変換処理(.Xml帳合先, KeyCtrl.帳合先)
                sub各項目定義変換処理(.Xml処理日付, KeyCtrl.処理日付)
                sub各項目定義変換処理(.Xml伝票日付, KeyCtrl.伝票日付)
                sub各項目定義変換処理(.Xml伝票番号, KeyCtrl.伝票番号)
                sub各項目定義変換処理(.Xml発注伝番, C_発注伝番)
            End With
        Catch ex As Exception
            gobjCommDB.psbログ出力ERR(gstrPGMID, gstrAPL_PATH & C_FILE_MyXML, ex)
            Return False
        End Try
        Call sub画面項目セット処理()
        Return True
    End Function

    ''' <summary>
    ''' 1 行（名前,使用,初期化,タブ順,タブ停止,フォーカス,初期値,案内,メモ）を gudt項目Data0301(intI) にする。
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strLine As String, ByVal intI As Integer)
        ' Fields are split on every comma. A comma inside 案内 or メモ therefore shifts or cuts the
        ' later fields, and fewer than nine fields throws into the caller's Catch.
        Dim strData() As String = Split(strLine, ",")
        With gudt項目Data0301(intI)
            .strName = strData(0).Trim
            ' The zero-padded numbers written by fncMake1Line, such as "0005", convert directly. A
            ' non-numeric field throws.
            .intLevel = CInt(strData(1))
            .intInit = CInt(strData(2))
            .intIndex = CInt(strData(3))
            .intTabStop = CInt(strData(4))
            .intFocus = CInt(strData(5))
            .strNewSet = strData(6).Trim
            .strMemo1 = strData(7).Trim
            ' Only trailing spaces are removed from the last field, while the other text fields
            ' are trimmed on both sides.
            .strMemo2 = strData(8).TrimEnd
        End With
    End Sub

    ''' <summary>frmH0302MT の fncMake1Line と同じ形の 1 行</summary>
    Private Function fncMake1Line(ByVal udt項目Data As 項目) As String
        ' Worked example: name 店舗, level 1, init 0, index 5, tab stop 1, focus 0, initial value
        ' "1", guide text G and an empty memo give "店舗,0001,0000,0005,0001,00000,       1,G,". The
        ' initial value is padded to eight characters, and Trim in sub各項目定義変換処理 removes the
        ' padding on the next read.
        With udt項目Data
            Return .strName & "," & Format(.intLevel, "0000") & "," & Format(.intInit, "0000") _
                & "," & Format(.intIndex, "0000") & "," & Format(.intTabStop, "0000") _
                & "," & Format(.intFocus, "00000") & "," & If(.strNewSet, "").PadLeft(8) _
                & "," & .strMemo1 & "," & .strMemo2
        End With
    End Function

    ''' <summary>
    ''' Lines are rebuilt from gudt項目Data0301 as the settings dialog left it. The writer is opened
    ''' with append False, so the whole file is replaced. Exceptions are not caught here and reach
    ''' the F設定 handler.
    ''' </summary>
    Private Sub subSaveMyXML()
        With mXml画面定義
            .Xml区分 = fncMake1Line(gudt項目Data0301(KeyCtrl.区分))
            .Xml委託仕入 = fncMake1Line(gudt項目Data0301(KeyCtrl.委託仕入))
            .Xml特売仕入 = fncMake1Line(gudt項目Data0301(KeyCtrl.特売仕入))
            .Xml伝票印刷 = fncMake1Line(gudt項目Data0301(KeyCtrl.伝票印刷))
            .Xml店舗 = fncMake1Line(gudt項目Data0301(KeyCtrl.店舗))
            .Xml仕入先 = fncMake1Line(gudt項目Data0301(KeyCtrl.仕入先))
            .Xml担当者 = fncMake1Line(gudt項目Data0301(KeyCtrl.担当者))
            .Xml備考 = fncMake1Line(gudt項目Data0301(KeyCtrl.備考))
            .Xml帳合先 = fncMake1Line(gudt項目Data0301(KeyCtrl.帳合先))
            .Xml処理日付 = fncMake1Line(gudt項目Data0301(KeyCtrl.処理日付))
            .Xml伝票日付 = fncMake1Line(gudt項目Data0301(KeyCtrl.伝票日付))
            .Xml伝票番号 = fncMake1Line(gudt項目Data0301(KeyCtrl.伝票番号))
            .Xml発注伝番 = fncMake1Line(gudt項目Data0301(C_発注伝番))
        End With
        ' The same XmlData type is used as for reading, so the element names match on the next
        ' read.
        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))
        Using writer As New System.IO.StreamWriter(gstrAPL_PATH & C_FILE_MyXML, False, Encoding.UTF8)
            serializer.Serialize(writer, mXml画面定義)
        End Using
    End Sub

    ''' <summary>
    ''' 使用（intLevel が 1 以上）の項目だけ見せ、項目名・タブ順・タブ停止を当てる。
    ''' </summary>
    Private Sub sub画面項目セット処理()
        ' Worked example: an item whose intLevel is 0 hides its control, its item label and its
        ' name label. Its value is still initialised by subInit_KeyControl, where hidden
        ' checkboxes come out unchecked and a hidden 帳合先 becomes "0".
        For intI As Integer = 2 To C_MAX_項目0301
            With gudt項目Data0301(intI)
                Dim blnUse As Boolean = (.intLevel > 0)
                mctrlKey(intI).Visible = blnUse
                If mlblKey(intI) IsNot Nothing Then
                    mlblKey(intI).Visible = blnUse
                    mlblKey(intI).Text = .strName
                Else
                    ' チェックボックスは自分の文字が項目名
                    mctrlKey(intI).Text = .strName
                End If
                If mlblKeyNM(intI) IsNot Nothing Then mlblKeyNM(intI).Visible = blnUse
                ' TabIndex is set even for hidden items. TabStop needs a non-zero intTabStop and
                ' is always off for the order slip label.
                mctrlKey(intI).TabIndex = .intIndex
                mctrlKey(intI).TabStop = (.intTabStop <> 0) AndAlso intI <> C_発注伝番
            End With
        Next
    End Sub
#End Region

#Region "画面の初期化"
    ''' <summary>
    ''' 明細を消し、キー部を初期化する。blnKeyInit が True なら全項目を、False なら「実行後の初期化」の
    ''' 項目だけを初期値に戻す。
    ''' </summary>
    Private Sub sub画面初期化(ByVal blnKeyInit As Boolean)
        ' The grid is emptied before the arrays shrink, so no row refers past the new array ends.
        mrsMeisai.RowCount = 0
        Call subClearArrays()
        Call subInit_KeyControl(blnKeyInit)

        lblHDenp.Text = ""
        lblTkosu.Text = "0"
        lblTDkei.Text = "0"
        lblTAX.Text = "0"
        lblTUkei.Text = "0"
        subClearT(gudtGoukei)

        ' 店舗は処理店舗が決まっていれば変えられない（frmH0302MT と同じ）
        txtTenpo.Enabled = (gintIni処理店舗 = C_本部店舗)
        txtSiire.Enabled = True
        txtSDate.Enabled = True
    End Sub

    ''' <summary>
    ''' 明細の配列（gudtMeisai と同じ添字の発注の配列も）を同じ長さの空にする。frm未入荷選択 はこれらを
    ''' gudtMeisai が足りなくなったときだけ一緒に伸ばすので、長さを揃えておく。
    ''' </summary>
    Private Sub subClearArrays()
        ' ReDim (5) gives six elements. Index 0 is never used for a row, because grid row r maps
        ' to index r + 1.
        ReDim gudtMeisai(5)
        ReDim gudtIniValue(5)
        ReDim gudtHACY_Key(5)
        ReDim gudtHACY_M(5)
        ReDim gobjHACY.mudtM(5)
    End Sub

    Private Sub subInit_KeyControl(ByVal bln初期化 As Boolean)
        For intI As Integer = 2 To C_MAX_項目0301
            With gudt項目Data0301(intI)
                ' On a partial reset, items whose intInit is zero or below are skipped and keep
                ' the user's value.
                If .intInit <= 0 And Not bln初期化 Then Continue For
                Select Case intI
                    Case KeyCtrl.区分
                        ' An initial value of 1 selects the second entry, which fnc実行処理 turns into
                        ' 区分 2 (返品). Any other value selects the first entry, 区分 1 (仕入).
                        cboKUBUN.SelectedIndex = IIf(fncCheck_CInt(.strNewSet) = 1, 1, 0)
                    Case KeyCtrl.委託仕入
                        ' Each checkbox is ANDed with its own visibility, so a hidden checkbox is
                        ' always unchecked whatever the initial value says.
                        chkItaku.Checked = (fncCheck_CInt(.strNewSet) <> 0) And chkItaku.Visible
                    Case KeyCtrl.特売仕入
                        chkTOKUBAI.Checked = (fncCheck_CInt(.strNewSet) <> 0) And chkTOKUBAI.Visible
                    Case KeyCtrl.伝票印刷
                        chkPrint.Checked = (fncCheck_CInt(.strNewSet) <> 0) And chkPrint.Visible
                    Case KeyCtrl.店舗
                        ' The initial value of 店舗 is ignored. A fixed processing store wins, and
                        ' otherwise the terminal's store is used.
                        If gintIni処理店舗 <> C_本部店舗 Then
                            txtTenpo.Text = gintIni処理店舗.ToString
                        Else
                            txtTenpo.Text = gintIni店舗.ToString
                        End If
                        ' The name comes from the cached table. fncCheck_HeddaKeyValue treats the
                        ' text 未登録 from this lookup as a missing code.
                        lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, txtTenpo.Text)
                    Case KeyCtrl.仕入先
                        ' The supplier name and settings are loaded only by txtSiire_Validated or
                        ' by the F11 check, so the name label starts empty.
                        txtSiire.Text = .strNewSet
                        lblSiireNM.Text = ""
                    Case KeyCtrl.担当者
                        ' frmH0302MT のヘッダーの担当者
                        Dim lngTanto As Long = fncCheck_CLng(CntHP.mcntHP_NAME(8))
                        ' A staff value of zero or below from the header falls back to the
                        ' terminal's default staff code from the INI settings.
                        If lngTanto <= 0 Then lngTanto = glngIni担当者
                        txtTanto.Text = lngTanto.ToString
                        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, lngTanto)
                    Case KeyCtrl.帳合先
                        txtTyouai.Text = .strNewSet
                        ' When the field is hidden or blank, 帳合先 becomes "0", which
                        ' fncCheck_HeddaKeyValue treats as no 帳合先 and does not look up.
                        If txtTyouai.Visible = False OrElse txtTyouai.Text = "" Then txtTyouai.Text = "0"
                        lblTyouaiNM.Text = ""
                    Case KeyCtrl.処理日付, KeyCtrl.伝票日付
                        ' 0 は空欄、それ以外は本日
                        If fncCheck_CInt(.strNewSet) = 0 Then
                            mctrlKey(intI).Text = ""
                        Else
                            mctrlKey(intI).Text = Format(Today, "yyyy/MM/dd")
                        End If
                    ' 伝票番号 and 備考 take the initial value as it stands. A blank slip number is
                    ' filled from the sequence when Enter is pressed in txtDenp.
                    Case KeyCtrl.伝票番号, KeyCtrl.備考
                        mctrlKey(intI).Text = .strNewSet
                End Select
            End With
        Next
    End Sub

    ''' <summary>フォーカスの項目（intFocus が 1 以上の最初の項目、なければ区分）へ</summary>
    Private Sub subSetFocus_KeyControl()
        ' The first pass looks in index order, not tab order, for an item flagged for focus that
        ' is visible and enabled. The second pass takes the first focusable item. If neither finds
        ' one, focus stays where it is.
        For intI As Integer = 2 To KeyCtrl.伝票番号
            If 0 < gudt項目Data0301(intI).intFocus AndAlso mctrlKey(intI).CanFocus Then
                mctrlKey(intI).Focus()
                Exit Sub
            End If
        Next
        For intI As Integer = 2 To KeyCtrl.伝票番号
            If mctrlKey(intI).CanFocus Then
                mctrlKey(intI).Focus()
                Exit Sub
            End If
        Next
    End Sub
#End Region

#Region "キー部"
    Private Sub HeddaControl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
                        Handles cboKUBUN.GotFocus, chkItaku.GotFocus, chkTOKUBAI.GotFocus, chkPrint.GotFocus,
                                txtTenpo.GotFocus, txtSiire.GotFocus, txtTanto.GotFocus, txtBiko.GotFocus,
                                txtTyouai.GotFocus, txtSDate.GotFocus, txtDDate.GotFocus, txtDenp.GotFocus
        ' After a successful F12 the flag is consumed by the first GotFocus, so the registration
        ' message stays in the panel. Later focus changes show the item's guide text again.
        If gblnFlgGuidMsg残す Then
            gblnFlgGuidMsg残す = False
            Exit Sub
        End If
        ' Tag was set in Load to the item's gudt項目Data0301 index, and strMemo1 holds that item's
        ' guide text.
        CntFP.mcntFPstrMsg = gudt項目Data0301(CInt(CType(sender, Control).Tag)).strMemo1
        CntFP.cntsubFP_Disp(5)
    End Sub

    Private Sub subNextCtrl_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
                        Handles cboKUBUN.KeyDown, chkItaku.KeyDown, chkTOKUBAI.KeyDown, chkPrint.KeyDown
        ' Enter moves forward through tab stops, wrapping past the last one. Only the combo box
        ' and the checkboxes are hooked here.
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub txtTenpo_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtTenpo.Validated
        lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, txtTenpo.Text)
    End Sub

    ''' <summary>仕入先が決まったら、その仕入先の帳合先を入れる。</summary>
    Private Sub txtSiire_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtSiire.Validated
        ' A blank supplier only clears the name. An unknown code shows 未登録 and keeps the previous
        ' supplier's tax and rounding settings, because fncGetSiireInfo returns before assigning
        ' them.
        If txtSiire.Text = "" Then
            lblSiireNM.Text = ""
        ElseIf fncGetSiireInfo(fncCheck_CInt(txtSiire.Text)) Then
            ' Setting Text in code does not raise Validated, so the 帳合先 handler is called directly
            ' to refresh its name.
            txtTyouai.Text = gobjSiire.mudtSIIRE(0).mintCYOUAI.ToString
            Call txtTyouai_Validated(txtTyouai, Nothing)
        Else
            lblSiireNM.Text = "未登録"
        End If
    End Sub

    Private Sub txtTanto_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtTanto.Validated
        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, txtTanto.Text)
    End Sub

    Private Sub txtTyouai_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtTyouai.Validated
        If fncCheck_CInt(txtTyouai.Text) = 0 Then
            lblTyouaiNM.Text = ""
        Else
            lblTyouaiNM.Text = fncGetNM_MyTable(gdtbTYOUAI, txtTyouai.Text)
        End If
    End Sub

    ''' <summary>
    ''' 伝票番号の Enter: 空欄なら次の仕入伝票番号を取り、発注の選択へ進む。
    ''' </summary>
    Private Sub txtDenp_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtDenp.KeyDown
        ' Enter is marked handled so it is not processed further. A blank number takes the next
        ' sequence value even if the check in sub発注選択 then rejects the header.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        e.Handled = True
        If txtDenp.Text.Trim = "" Then
            gobjCommDB.pfcGetSirtzSEQ_999()
            txtDenp.Text = gobjCommDB.mintSirtzSEQ_999.ToString
        End If
        Call sub発注選択()
    End Sub

    ''' <summary>
    ''' 仕入先マスターを読み、名称と、明細の計算に使う仕入先の設定（消費税・端数・発注区分）を当てる。
    ''' 無ければ False（設定はそのまま）。
    ''' </summary>
    Private Function fncGetSiireInfo(ByVal intSiire As Integer) As Boolean
        ' The search key is a single element holding the company and supplier code. fnc仕入先_get
        ' fills that same element on success.
        ReDim gobjSiire.mudtSIIRE(0)
        gobjSiire.mudtSIIRE(0).mintKAISYA = gintIni会社
        gobjSiire.mudtSIIRE(0).mintCD = intSiire
        If Not gobjSiire.fnc仕入先_get() Then Return False
        With gobjSiire.mudtSIIRE(0)
            lblSiireNM.Text = .mstrNM.TrimEnd
            ' These globals feed later calculations: subTotal_Mrs uses the tax class, the tax
            ' rounding and both amount roundings.
            gintTAXKUBN = .mintTAXKUBN
            gintTAXCOMP = .mintTAXCOMP
            gint発注区分 = .mintHAKUBN
            gint発注方法 = .mintHAHOU
            gintRound原価 = .mintDKEI_COMP
            gintRound売価 = .mintUKEI_COMP
        End With
        Return True
    End Function

    ''' <summary>
    ''' キー部の値を調べる。誤りはメッセージを出してその項目へフォーカスし、False。
    ''' </summary>
    Private Function fncCheck_HeddaKeyValue() As Boolean
        ' Checks run in a fixed order, and only the first failure is reported. The supplier check
        ' calls fncGetSiireInfo, so every successful check also reloads the supplier's name, tax
        ' and rounding settings.
        Dim strMsg As String = ""
        Dim intGamen As Integer = 0

        If fncGetNM_MyTable(gdtbTENPO, txtTenpo.Text) = "未登録" Then
            strMsg = "店舗番号の登録がありません"
            intGamen = KeyCtrl.店舗
        ElseIf fncGetSiireInfo(fncCheck_CInt(txtSiire.Text)) = False Then
            strMsg = "仕入先の登録がありません"
            intGamen = KeyCtrl.仕入先
        ElseIf fncGetNM_MyTable(gdtbTANTO, txtTanto.Text) = "未登録" Then
            strMsg = "担当者番号の登録がありません"
            intGamen = KeyCtrl.担当者
        ElseIf fncCheck_CInt(txtTyouai.Text) <> 0 AndAlso fncGetNM_MyTable(gdtbTYOUAI, txtTyouai.Text) = "未登録" Then
            strMsg = "正しい帳合先ではありません"
            intGamen = KeyCtrl.帳合先
        ElseIf fncCheck_CInt(txtSDate.Text) = 0 Then
            strMsg = "処理日の入力がありません"
            intGamen = KeyCtrl.処理日付
        ElseIf gblnEnableLockDate_SDate AndAlso 0 < gintLockDate AndAlso fncCheck_CInt(txtSDate.Text) <= gintLockDate Then
            strMsg = "仕入ロック日 " & Format(gintLockDate, "0000/00/00") & " 以前は入力出来ません"
            intGamen = KeyCtrl.処理日付
        ElseIf fncCheck_CInt(txtDDate.Text) = 0 Then
            strMsg = "伝票日付の入力がありません"
            intGamen = KeyCtrl.伝票日付
        ElseIf gblnEnableLockDate_DDate AndAlso 0 < gintLockDate AndAlso fncCheck_CInt(txtDDate.Text) <= gintLockDate Then
            strMsg = "仕入ロック日 " & Format(gintLockDate, "0000/00/00") & " 以前は入力出来ません"
            intGamen = KeyCtrl.伝票日付
        ElseIf fncCheck_CInt(txtDenp.Text) = 0 Then
            strMsg = "伝票番号の入力がありません"
            intGamen = KeyCtrl.伝票番号
        End If

        If strMsg <> "" Then
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Focus moves only when the item can take it. An error on a hidden item shows the
            ' message without moving focus.
            If mctrlKey(intGamen).CanFocus Then mctrlKey(intGamen).Focus()
            Return False
        End If
        Return True
    End Function
#End Region

#Region "発注の選択（frm未入荷選択）"
    ''' <summary>
    ''' 店舗・仕入先の未入荷の発注明細を選ばせ、グリッドの後ろに加える。
    ''' </summary>
    Private Sub sub発注選択()
        ' Header values are checked before the dialog, because frm未入荷選択 reads the store and
        ' supplier set below.
        If Not fncCheck_HeddaKeyValue() Then Exit Sub

        ' EndEdit commits any cell still being edited. intOldRows is taken afterwards, so rows
        ' added by the dialog can be told apart from those already present.
        mrsMeisai.EndEdit()
        Dim intOldRows As Integer = mrsMeisai.RowCount
        ' The arrays are brought to the length of gudtMeisai before the dialog, which writes its
        ' rows through the grid passed in mMrs.
        Call subSyncArrays()

        Dim frm As New frm未入荷選択
        frm.mintTenpo = fncCheck_CInt(txtTenpo.Text)
        frm.mintSiire = fncCheck_CInt(txtSiire.Text)
        frm.mMrs = mrsMeisai
        frm.ShowDialog(Me)
        frm.Dispose()
        ' キー入力をこの画面へ戻す（Mono ではダイアログを閉じたあと戻らないことがある）
        Me.Activate()
        Me.Refresh()

        ' With no rows, the function returns before locking, so the store, supplier and dates stay
        ' editable.
        If mrsMeisai.RowCount = 0 Then
            CntFP.mcntFPstrMsg = " 発注データが選択されていません"
            CntFP.cntsubFP_Disp(5)
            Exit Sub
        End If
        ' A redisplay is needed only when the dialog added rows. When it added none, the existing
        ' rows are still locked and totalled again.
        If mrsMeisai.RowCount > intOldRows Then
            Call subDisp_MrsGrid(intOldRows)
        End If

        ' 明細を取り込んだら、明細の元になった店舗・仕入先・処理日付は変えられない
        txtTenpo.Enabled = False
        txtSiire.Enabled = False
        txtSDate.Enabled = False
        lblHDenp.Text = fncHacyuDenp()
        Call subTotal_Mrs()

        CntFP.mcntFPstrMsg = " 訂正に入荷数を入力し、F12 実行で仕入します（取消の行は仕入しません）"
        CntFP.cntsubFP_Disp(5)
        mrsMeisai.Focus()
        ' Focus moves to the first cell in tab order, so typing into the grid can start at once.
        GrapeCity.Win.MultiRow.SelectionActions.MoveToFirstCellByTabOrder.Execute(mrsMeisai)
    End Sub

    ''' <summary>
    ''' 発注の配列（gudtHACY_Key, gudtHACY_M, gobjHACY.mudtM）を gudtMeisai と同じ長さにする
    ''' （gobjHACY.mudtM は他の処理も作り直すため）。
    ''' </summary>
    Private Sub subSyncArrays()
        ' gudtMeisai sets the length, and the other arrays are stretched or cut to match it with
        ' Preserve. Worked example: three loaded rows in an eight-element gudtMeisai leave every
        ' array at eight, and rows 1–3 of gobjHACY.mudtM are copied again from gudtHACY_M.
        Dim intMax As Integer = gudtMeisai.Length - 1
        If gudtIniValue Is Nothing OrElse gudtIniValue.Length <> gudtMeisai.Length Then ReDim Preserve gudtIniValue(intMax)
        If gudtHACY_Key Is Nothing OrElse gudtHACY_Key.Length <> gudtMeisai.Length Then ReDim Preserve gudtHACY_Key(intMax)
        If gudtHACY_M Is Nothing OrElse gudtHACY_M.Length <> gudtMeisai.Length Then ReDim Preserve gudtHACY_M(intMax)
        If gobjHACY.mudtM Is Nothing OrElse gobjHACY.mudtM.Length <> gudtMeisai.Length Then ReDim Preserve gobjHACY.mudtM(intMax)
        ' 明細の発注の表示（fnc表示MrsGrid）は gobjHACY.mudtM を gudtMeisai と同じ添字で読む
        For intI As Integer = 1 To mrsMeisai.RowCount
            gobjHACY.mudtM(intI) = gudtHACY_M(intI)
        Next
    End Sub

    ''' <summary>
    ''' グリッドを gudtMeisai から表示し直す（fnc表示MrsGrid）。消費税率を伝票の処理日付で取り直すため。
    ''' 前から有った行（intOldRows 行）の発注残数・訂正・取消は画面の値のまま残す。
    ''' </summary>
    Private Sub subDisp_MrsGrid(ByVal intOldRows As Integer)
        ' fnc表示MrsGrid rewrites every cell from gudtMeisai, so the cells the user may have changed
        ' on earlier rows are saved first.
        Dim lstSave As New List(Of Object())
        For intRow As Integer = 0 To intOldRows - 1
            lstSave.Add(New Object() {mrsMeisai(intRow, "KOSU").Value, mrsMeisai(intRow, "TEISEI").Value,
                                      mrsMeisai(intRow, "chkDelete").Value})
            ' gudtMeisai の数量は発注残数に戻して表示する（訂正は下で戻す）
            gudtMeisai(intRow + 1).decKOSU = fncCDec(lstSave(intRow)(0))
        Next

        Dim udtKey As clsHACY.ClsHACY.Data_Key
        udtKey.intKAISYA = gintIni会社
        udtKey.intTENPO = fncCheck_CInt(txtTenpo.Text)
        udtKey.intSIIRE = fncCheck_CInt(txtSiire.Text)
        udtKey.intS_DATE = fncCheck_CInt(txtSDate.Text)
        ' The display routine is run in 新規 mode, and the caller's mode is put back straight after.
        Dim enmMode As 処理Mode = genmMode
        genmMode = 処理Mode.新規
        fnc表示MrsGrid(udtKey, mrsMeisai.RowCount, mrsMeisai)
        genmMode = enmMode

        ' The saved values are written back last, so the user's corrections and cancel marks on
        ' earlier rows survive the redisplay.
        For intRow As Integer = 0 To intOldRows - 1
            mrsMeisai(intRow, "KOSU").Value = lstSave(intRow)(0)
            mrsMeisai(intRow, "TEISEI").Value = lstSave(intRow)(1)
            mrsMeisai(intRow, "chkDelete").Value = lstSave(intRow)(2)
        Next
    End Sub

    ''' <summary>取り込んだ発注の伝票番号（複数なら「最初の番号 他」）</summary>
    Private Function fncHacyuDenp() As String
        ' Worked example: rows from order slips 1001, 1001 and 1002 give "1001 他". Rows all from
        ' 1001 give "1001", and rows with no order slip give an empty string.
        Dim intDenp As Integer = 0
        Dim strOther As String = ""
        For intI As Integer = 1 To mrsMeisai.RowCount
            If gudtHACY_Key(intI).intDENP = 0 Then Continue For
            If intDenp = 0 Then
                intDenp = gudtHACY_Key(intI).intDENP
            ElseIf intDenp <> gudtHACY_Key(intI).intDENP Then
                strOther = " 他"
            End If
        Next
        If intDenp = 0 Then Return ""
        Return intDenp.ToString & strOther
    End Function
#End Region

#Region "明細"
    Private Sub mrsMeisai_CellContentClick(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.CellEventArgs) Handles mrsMeisai.CellContentClick
        ' The cell is toggled explicitly to 1 or 0 from its current state, then totals are
        ' recalculated so the excluded row leaves the sums.
        If e.CellName <> "chkDelete" Then Exit Sub
        mrsMeisai(e.RowIndex, "chkDelete").Value = IIf(fncIsChecked(e.RowIndex), 0, 1)
        Call subTotal_Mrs()
    End Sub

    Private Sub mrsMeisai_CellLeave(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.CellEventArgs) Handles mrsMeisai.CellLeave
        ' Totals are recalculated whenever the correction cell is left, so the amounts and
        ' gudtMeisai follow each edit.
        If e.CellName = "TEISEI" Then Call subTotal_Mrs()
    End Sub

    Private Function fncIsChecked(ByVal intRow As Integer) As Boolean
        Dim objValue As Object = mrsMeisai(intRow, "chkDelete").Value
        ' Nothing and DBNull count as not cancelled. A Boolean is used as it is, and any other
        ' value counts when it is numeric and non-zero.
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return False
        If TypeOf objValue Is Boolean Then Return CBool(objValue)
        Return fncCDec(objValue) <> 0
    End Function

    Private Function fncCDec(ByVal objValue As Object) As Decimal
        ' Nothing, DBNull and non-numeric values become 0, so a blank correction counts as zero
        ' quantity and excludes the row.
        If objValue Is Nothing OrElse IsDBNull(objValue) OrElse Not IsNumeric(objValue) Then Return 0
        Return CDec(objValue)
    End Function

    ''' <summary>
    ''' 各行の訂正・取消を gudtMeisai に入れ（数量は訂正、金額は単価 × 訂正）、行の金額と合計を表示し、
    ''' 伝票の合計 gudtGoukei を作る。取消の行と訂正 0 の行は仕入しない（intchkDelete = 1）。
    ''' </summary>
    Private Sub subTotal_Mrs()
        ' Every row is recalculated from its correction cell, and gudtMeisai(row + 1) becomes what
        ' F12 registers. Each amount is a unit price times the quantity, rounded to whole units
        ' with the supplier's cost or retail rounding.
        Dim lstTax As New List(Of TaxPrice)
        Dim lngTanto As Long = fncCheck_CLng(txtTanto.Text)

        subClearT(gudtGoukei)
        For intRow As Integer = 0 To mrsMeisai.RowCount - 1
            Dim decKOSU As Decimal = fncCDec(mrsMeisai(intRow, "TEISEI").Value)
            With gudtMeisai(intRow + 1)
                .intchkDelete = IIf(fncIsChecked(intRow) OrElse decKOSU = 0, 1, 0)
                .lngTANTO = lngTanto
                .decKOSU = decKOSU
                ' Worked example: a cost price of 123.5 with a correction of 3 gives 370.5, and
                ' fncRound with gintRound原価 makes it a whole number.
                .decDKEIN = fncRound(.decDKINN * decKOSU, 0, gintRound原価)
                .decUKEIN = fncRound(.decUKINN * decKOSU, 0, gintRound売価)
                .decDKEI = fncRound(.decDKIN * decKOSU, 0, gintRound原価)
                .decDKEIS = fncRound(.decDKINS * decKOSU, 0, gintRound原価)
                .decUKEI = fncRound(.decUKIN * decKOSU, 0, gintRound売価)
                .decUKEIS = fncRound(.decUKINS * decKOSU, 0, gintRound売価)
                ' The K amounts are copies of the cost amounts, and the P amount is zero. The grid
                ' shows the N amounts even on excluded rows, but only rows that are not excluded
                ' reach the totals.
                .decKKEI = .decDKEI
                .decKKEIS = .decDKEIS
                .decKKEIN = .decDKEIN
                .decPKEIN = 0
                mrsMeisai(intRow, "DKEI").Value = .decDKEIN
                mrsMeisai(intRow, "UKEI").Value = .decUKEIN

                If .intchkDelete = 0 Then
                    gudtGoukei.decTKOSU += .decKOSU
                    gudtGoukei.decTDKEI += .decDKEI
                    gudtGoukei.decTDKEIS += .decDKEIS
                    gudtGoukei.decTDKEIN += .decDKEIN
                    gudtGoukei.decTUKEI += .decUKEI
                    gudtGoukei.decTUKEIS += .decUKEIS
                    gudtGoukei.decTUKEIN += .decUKEIN
                    ' Each included row adds its cost and retail amounts to exactly one bucket by
                    ' its own tax class. Only class 0 also records its cost amount with the row's
                    ' cost tax rate in lstTax.
                    Select Case .intTAXKUBN
                        Case 0  '外税
                            gudtGoukei.decSZEI_TAISYO_D += .decDKEI
                            gudtGoukei.decSZEI_TAISYO_U += .decUKEI
                            SetTaxPrice(lstTax, .decTAXRATE_D, .decDKEI)
                        Case 1  '内税
                            gudtGoukei.decUZEI_TAISYO_D += .decDKEI
                            gudtGoukei.decUZEI_TAISYO_U += .decUKEI
                        Case 2  '非課税
                            gudtGoukei.decHZEI_TAISYO_D += .decDKEI
                            gudtGoukei.decHZEI_TAISYO_U += .decUKEI
                    End Select
                End If
            End With
        Next

        ' 消費税は税率ごとの合計に掛ける（仕入先の消費税区分が 1 のとき、frmH0302MT と同じ）
        If gintTAXKUBN = 1 Then
            For Each udtTax As TaxPrice In lstTax
                ' For each rate group, the tax is the price with tax from GetPriceWithTax, rounded
                ' with gintTAXCOMP, minus the group sum. When the supplier's tax class is not 1,
                ' the tax keeps the value subClearT left.
                gudtGoukei.decTAXKIN += gobj共通TAX.GetPriceWithTax(udtTax.decSumPrice, udtTax.decTaxRate, 0, gintTAXCOMP) - udtTax.decSumPrice
            Next
        End If
        With gudtGoukei
            .lngTANTO = lngTanto
            .decTKKEI = .decTDKEI
            .decTKKEIS = .decTDKEIS
            .decTKKEIN = .decTDKEIN
            .decSZEI_TAISYO_K = .decSZEI_TAISYO_D
            .decTPKEIN = 0
            .decTAXKKIN = .decTAXKIN
            ' The header fields of the slip total are taken from the screen each time, so checkbox
            ' or note changes made before F12 are registered.
            .intITAK = IIf(chkItaku.Checked, 1, 0)
            .intDENPR = IIf(chkPrint.Checked, 1, 0)
            .strMEMO = RTrim(txtBiko.Text)
        End With

        ' The quantity total shows two decimals only when fractional quantities are on. The
        ' amounts always show whole numbers.
        If gbln数量小数桁 Then
            lblTkosu.Text = Format(gudtGoukei.decTKOSU, "##,###,###,##0.00")
        Else
            lblTkosu.Text = Format(gudtGoukei.decTKOSU, "##,###,###,##0")
        End If
        lblTDkei.Text = Format(gudtGoukei.decTDKEIN, "##,###,###,##0")
        lblTAX.Text = Format(gudtGoukei.decTAXKIN, "##,###,###,##0")
        lblTUkei.Text = Format(gudtGoukei.decTUKEIN, "##,###,###,##0")
    End Sub
#End Region

#Region "実行（F12）"
    ''' <summary>
    ''' 仕入する行を仕入伝票として登録し（セット商品はバラ行も）、発注明細の仕入済の数量・仕入完了日を書く。
    ''' 登録できたら True。
    ''' </summary>
    Private Function fnc実行処理() As Boolean
        Dim strMsg As String
        ' A combo index of 0 gives 区分 1 and an index of 1 gives 区分 2.
        Dim intKUBN As Integer = cboKUBUN.SelectedIndex + 1     '1:仕入 2:返品
        Dim intTenpo As Integer = fncCheck_CInt(txtTenpo.Text)

        ' All checks run before anything is written, so a rejection leaves the database unchanged.
        ' EndEdit commits any open cell, and subTotal_Mrs below turns the latest cells into
        ' gudtMeisai.
        mrsMeisai.EndEdit()
        If mrsMeisai.RowCount = 0 Then
            MessageBox.Show("発注データが選択されていません。 処理を中止します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If Not fncCheck_HeddaKeyValue() Then Return False

        Call subTotal_Mrs()
        Dim intCount As Integer = 0
        For intI As Integer = 1 To mrsMeisai.RowCount
            If gudtMeisai(intI).intchkDelete = 0 Then intCount += 1
        Next
        If intCount = 0 Then
            MessageBox.Show("仕入する明細がありません。 処理を中止します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        With gobjSITZ
            .mintKaisya = gintIni会社
            .mudtKey = New clsSITZ.ClsSITZ.Data_Key
            .mudtKey.intKAISYA = gintIni会社
            .mudtKey.intS_DATE = fncCheck_CInt(txtSDate.Text)
            .mudtKey.intTENPO = intTenpo
            .mudtKey.intKUBN = intKUBN
            .mudtKey.intSIIRE = fncCheck_CInt(txtSiire.Text)
            .mudtKey.intDDATE = fncCheck_CInt(txtDDate.Text)
            .mudtKey.intDENP = fncCheck_CInt(txtDenp.Text)
            .mudtKey.intCYOUAI = fncCheck_CInt(txtTyouai.Text)
            ' A result above zero means a slip with the same company, date, store, 区分, supplier,
            ' slip date, number and 帳合先 key already exists.
            If .FncSITZ_Check_SEQ() > 0 Then
                MessageBox.Show("既にこの伝票はあります。 処理を中止します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End With

        ' セット商品はバラ行を作る（fncMake仕入Data と同じ）
        Dim lstBara As New List(Of clsSITZ.ClsSITZ.Data_M)
        For intI As Integer = 1 To mrsMeisai.RowCount
            With gudtMeisai(intI)
                ' Component rows are built only for set items (intMKUBN 1) that will be
                ' registered. A negative result from fncAdd仕入バラ aborts before any write.
                If .intMKUBN = 1 AndAlso .intchkDelete = 0 AndAlso .decKOSU <> 0 Then
                    If fncAdd仕入バラ(gudtMeisai(intI), lstBara, intTenpo, intKUBN) < 0 Then
                        MessageBox.Show("実行時のデータチェックで失敗しました。 処理を中止します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End With
        Next

        ' The confirmation question is asked only when the INI setting asks for it.
        If gblnIni実行chk Then
            If MessageBox.Show("　仕入登録処理　を実行してもよろしいですか？　", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Return False
            End If
        End If
        CntFP.mcntFPstrMsg = "　仕入登録処理　 実行中・・・"
        CntFP.cntsubFP_Disp(5)
        ' The panel is repainted now, so the message shows during the blocking insert.
        CntFP.Refresh()

        With gobjSITZ
            .mintTNMTNO = gintIni端末
            .mlngTANTO = fncCheck_CLng(txtTanto.Text)
            .mstrPGMID = gstrPGMID
            .mudtT = gudtGoukei
            .mudtM = gudtMeisai
            ' The whole gudtMeisai array is handed over with the row count. Rows that are not
            ' registered are still in it, marked intchkDelete 1.
            .mintM_udt_Max = mrsMeisai.RowCount
            ' The component array is sized Count + 1 and filled from index 1, so it is one-based
            ' like gudtMeisai. Worked example: three component rows give elements 0–3 with the
            ' rows in 1–3 and a maximum of 3, and no component rows give a maximum of 0.
            ReDim .mudtMB(lstBara.Count)
            lstBara.CopyTo(.mudtMB, 1)
            .mintMB_udt_Max = lstBara.Count
            .mintM_Raed_Max = 0
        End With

        Dim blnOK As Boolean = gobjSITZ.FncSITZ_Insert_Syori()
        ' Order updates run only after the slip is inserted. A failed order update still returns
        ' True because the slip exists, and re-running F12 would hit the duplicate check.
        If blnOK Then
            blnOK = fncUpdateHacyu()
            If blnOK Then
                strMsg = "伝票番号 :   " & txtDenp.Text & " を新規登録しました。"
            Else
                strMsg = "伝票番号 :   " & txtDenp.Text & " を登録しましたが、発注データの更新に失敗しました。"
                MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            CntFP.mcntFPstrMsg = strMsg
            CntFP.cntsubFP_Disp(5)
            ' 伝票は登録できたので画面は初期化する
            Return True
        End If

        ' When the insert fails, the function returns False and the screen and grid are kept, so
        ' the user can retry.
        strMsg = "伝票番号 :   " & txtDenp.Text & " の登録に失敗しました。"
        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)
        Return False
    End Function

    ''' <summary>
    ''' 仕入した行の数量を、その発注明細の仕入済の数量に加え、仕入日・仕入伝票番号を書く。発注数に達したら
    ''' 処理日付を仕入完了日にする（frmH0302MT の fncUpdateHacyu0302 と同じ、1 行ずつ）。
    ''' </summary>
    Private Function fncUpdateHacyu() As Boolean
        ' A new two-element array is used, and element 1 carries one order line per update call.
        ' This is why subSyncArrays and subClearArrays size it again later.
        gobjHACY.mudtM = New clsHACY.ClsHACY.Data_M(1) {}
        For intI As Integer = 1 To mrsMeisai.RowCount
            ' Rows without an order slip or line number, and rows not registered, are skipped.
            If gudtHACY_Key(intI).intDENP = 0 Or gudtHACY_M(intI).intGYO = 0 Then Continue For
            If gudtMeisai(intI).intchkDelete <> 0 Then Continue For

            gobjHACY.mudtKey = gudtHACY_Key(intI)
            gobjHACY.mudtM(1) = gudtHACY_M(intI)
            With gobjHACY.mudtM(1)
                .lngTANTO = fncCheck_CLng(txtTanto.Text)
                .intSIDATE = fncCheck_CInt(txtSDate.Text)
                ' Worked example: an order of 10 with 4 already received and 6 received now gives
                ' 10, which reaches the order quantity, so the completion date becomes the
                ' processing date. Receiving 5 instead gives 9 and a completion date of 0.
                .decSIKOSU += gudtMeisai(intI).decKOSU
                .intSIDENP = fncCheck_CInt(txtDenp.Text)
                .intchkDelete = 0
                If .decKOSU <= .decSIKOSU Then
                    .intSIENDDATE = .intSIDATE
                Else
                    .intSIENDDATE = 0
                End If
            End With
            gobjHACY.mintKaisya = gintIni会社
            gobjHACY.mintM_udt_Max = 1
            gobjHACY.mintTNMTNO = gintIni端末
            gobjHACY.mstrPGMID = gstrPGMID
            gobjHACY.mlngTANTO = fncCheck_CLng(txtTanto.Text)
            ' The loop stops at the first failed update. Rows updated before it stay updated, and
            ' later rows are not tried.
            If gobjHACY.FncHACYU_Update_Syori = False Then
                Return False
            End If
        Next
        Return True
    End Function
#End Region

End Class
