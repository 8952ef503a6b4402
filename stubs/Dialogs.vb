' 代替（stand-in）: メーカー製の検索・登録ダイアログ（frmMASTER_GET, frmDENP_GET, frmSYOHN_SELECT, FrmSyCata_Get,
'   H1210MT, Frm商品仕入履歴）の代わり。今は呼び出し側が使うメンバだけを持つ。
'   画面を開く ShowDialog は、その仕事を受け持つ issue が済むまで NotImplementedException を投げる（作った結果は返さない）。
Option Strict Off
Option Explicit On

Namespace frmMASTER_GET

    ''' <summary>マスタ検索（店舗 3・分類 5・仕入先 8・担当者 14 など mintInMaster の名前一覧から選ぶ）。</summary>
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

        ''' <summary>表示順（fncInitDB が ProductVersion 2.0 以上のときに渡す）</summary>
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

        ''' <summary>この画面の版（代替ライブラリのアセンブリ版 "2.0.0.0"）。呼び出し側は "." を除いて 2000 以上かを見る。</summary>
        Public Shadows ReadOnly Property ProductVersion As String
            Get
                Return GetType(mfrmMASTER_GET).Assembly.GetName().Version.ToString()
            End Get
        End Property

        Public Shadows Function ShowDialog() As DialogResult
            Throw New NotImplementedException("マスタ検索 (issue 8)")
        End Function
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
