''' <summary>
''' Holds the shared state and helper routines for a purchase-voucher entry program: settings
''' constants, function-key numbers, mode colours and captions, and module-level data objects that
''' every screen reads. fncStartMain must run first; it copies the XML start-up settings from
''' gobjCommDB into the gintIni/gstrIni fields. fncInitDB then opens the database and hands the same
''' connection and common object to every data class. It also reads system-master and name-master
''' switches into the remaining globals. The other routines use those globals to do their work: they
''' expand set products into component lines, build the print and edit SQL, fill the detail grid,
''' and look up and total tax rates.
''' </summary>
Module modH0302NZ

    '---------------------------------------------------------------
    '   定数定義
    '作成日  ：2011/10/12
    '---------------------------------------------------------------
    '   Format定数
    '   ファンクション定数
    '   その他定数
    '---------------------------------------------------------------

    '---------------------------------------------------------------
    '   Format定数

    '   ファンクション定数
    Public Const C_MAX_項目0301 As Integer = 14     '最大項目数
    ''' <summary>
    ''' Used as the upper bound of gudt項目Data0302 below; VB array bounds are inclusive, so that
    ''' array has indexes 0 through 13, and the 0301 array likewise has 0 through 14.
    ''' </summary>
    Public Const C_MAX_項目0302 As Integer = 13     '最大項目数
    Public Const C_MAX_Fkey As Integer = 24         'ファンクションＫｅｙの最大数
    Public Const C_SIZE_INIT As Integer = 5         '初期倍率1=100%;2=200%;5=Auto定義

    '   その他定数
    Public Const C_本部店舗 As Integer = 99999

    '   ファンクション定数
    Public Const F終了 As Integer = 1
    ''' <summary>
    ''' Function-key numbers used across the screens; the values skip 2, 14, 16 and 18, so code
    ''' should compare against these names rather than assume a continuous range.
    ''' </summary>
    Public Const F中止 As Integer = 3
    Public Const Fモニター As Integer = 4
    Public Const Fフリー As Integer = 5
    Public Const F新規 As Integer = 6
    Public Const F変更 As Integer = 7
    Public Const F削除 As Integer = 8
    Public Const F印刷 As Integer = 9
    Public Const F商品 As Integer = 10
    Public Const F検索 As Integer = 11
    Public Const F実行 As Integer = 12
    Public Const F担当 As Integer = 13
    Public Const F印刷ｸﾘｱ As Integer = 15
    Public Const F設定 As Integer = 17
    Public Const F履歴 As Integer = 19

    '初期値
    '------------------
    '【初期値】
    ' 色
    '   フォアカラー：黒
    '------------------
    Public gcolFフリー As Color = Color.Black
    ''' <summary>
    ''' Foreground colours, one per processing state (free, new, change, delete, print), paired
    ''' one-to-one with the background colours below.
    ''' </summary>
    Public gcolF新規 As Color = Color.Blue
    Public gcolF変更 As Color = Color.FromArgb(255, 130, 0)
    Public gcolF削除 As Color = Color.FromArgb(255, 0, 130)
    Public gcolF印字 As Color = Color.FromArgb(0, 130, 255)
    '   バックカラー
    Public gcolBフリー As Color = Color.FromArgb(235, 235, 235)
    ''' <summary>
    ''' Background colours in the same order as the foreground set above, so a screen switching mode
    ''' changes both from the same suffix.
    ''' </summary>
    Public gcolB新規 As Color = Color.LightCyan
    Public gcolB変更 As Color = Color.FromArgb(255, 255, 190)
    Public gcolB削除 As Color = Color.FromArgb(255, 190, 255)
    Public gcolB印字 As Color = Color.FromArgb(190, 255, 255)

    'フリー入力
    Public gstrフリー処理 As String = ""
    ''' <summary>
    ''' Caption text per processing state; free input has an empty caption, so nothing is shown in
    ''' that state.
    ''' </summary>
    Public gstr新規処理 As String = "[ 新規処理 ]"
    Public gstr変更処理 As String = "[ 変更処理 ]"
    Public gstr削除処理 As String = "[ 削除処理 ]"
    Public gstr印字処理 As String = "[ 印字処理 ]"

    '   処理Mode
    Public Enum 処理Mode
        新規 = 0
        変更
        削除
    End Enum

    '項目定義ＵＤＴ
    Public Structure 項目
        ''' <summary>
        ''' Per-item settings record; this module declares it and the two arrays sized by
        ''' C_MAX_項目0301 and C_MAX_項目0302, but no routine here reads or fills them.
        ''' </summary>
        Dim strName As String
        Dim intLevel As Integer
        Dim intInit As Integer
        Dim intIndex As Integer
        Dim intTabStop As Integer
        Dim intFocus As Integer
        Dim strNewSet As String
        Dim strMemo1 As String
        Dim strMemo2 As String
    End Structure
    '   0301
    Public gudt項目Data0301(C_MAX_項目0301) As 項目           '項目データ

    '   0302
    Public gudt項目Data0302(C_MAX_項目0302) As 項目           '項目データ

    '現在の処理モード
    Public genmMode As 処理Mode = 処理Mode.新規

    'グリッドビューの初期化処理時のヘッダー固定メッセージ残し
    Public gblnFlgGuidMsg残す As Boolean = False

    'master更新
    Public gintIni会社 As Integer
    ''' <summary>
    ''' The Ini fields starting with the company code are filled only by fncStartMain from
    ''' gobjCommDB.Xml初期設定. The company value keys every master lookup and every SQL statement in
    ''' this module, so nothing below works before fncStartMain has succeeded.
    ''' </summary>
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gintIni週開始曜日 As Integer
    ''' <summary>
    ''' Starts as an empty string so that code reading it before fncStartMain does not get Nothing.
    ''' </summary>
    Public gstrIniプリンター As String = ""
    Public gintIni合計検証 As Integer
    Public gintIni複数実行 As Integer
    Public gintIni履歴実行 As Integer
    Public gintIniMATE As Integer
    Public gintIni発仕分配 As Integer
    Public gintIni伝票変更Pass As Integer
    Public gintIni伝票削除Pass As Integer
    Public gintIni下代表示 As Integer

    ''' <summary>
    ''' Application start-up folder, set by fncStartMain and also passed to gobjCommDB.mstrPATH.
    ''' </summary>
    Public gstrAPL_PATH As String
    ''' <summary>
    ''' Start date and time captured once in fncInitDB from gobjCommDB after pfcGetSysdate; they
    ''' stay fixed until fncInitDB runs again.
    ''' </summary>
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer


    '****************************************
    '*      コントロールの位置を調査        *
    Public Enum KeyCtrl
        区分 = 2
        委託仕入 = 3
        特売仕入 = 4
        伝票印刷 = 5
        店舗 = 6
        仕入先 = 7
        担当者 = 8
        備考 = 9
        帳合先 = 10
        処理日付 = 11
        伝票日付 = 12
        伝票番号 = 13
        発注伝番 = 14

    End Enum

    '   入力コントロール定数
    '---------------------------------------------------------------
    '   変数定義
    '   入力コントロール定数
    '---------------------------------------------------------------
    '   変数定義

    Public gstrVER As String = ""                                 'バージョン表示
    ''' <summary>
    ''' Program ID handed to gobjCommDB before start-up and to gobjSITZ when the print flag is
    ''' updated.
    ''' </summary>
    Public gstrPGMID As String = "H0302NZ"                        'PGM_ID定数
    ''' <summary>
    ''' Starts as Nothing; the caller must assign a live common object before fncStartMain, which
    ''' sets its path and ID immediately.
    ''' </summary>
    Public gobjCommDB As clsCommDB.mclsCommDB = Nothing         '共通処理用
    ''' <summary>
    ''' The master and voucher data objects below are created when the module loads. fncInitDB later
    ''' gives each one the shared connection and common object; until then they have neither.
    ''' </summary>
    Public gobjTanto As New clsTANTO.mclsTANTO                  '担当者 : clsTANTO
    Public gobjTenpo As New clsTENPO.mclsTENPO                  '店舗 : clsTENPO
    Public gobjSYOHN As New clsSYOHN.mclsSYOHN                  '商品 : clsSYOHN
    Public gobjSiire As New clsSIIRE.mclsSIIRE                  '仕入先 : clsSiire
    Public gobjBumon As New clsBUMON.mclsBUMON                  '部門 : clsBumon
    Public gobjSETMF As New clsSETMF.mclsSETMF                  'セットマスタＦ : clsSetmf
    Public gobjTaxmf As New clsTAXMF.mclsTAXMF                  '消費税Ｆ : clsTAXMF
    Public gobjSystem As New clsSYSTM.mclsSYSTM                  'システムマスターF : clsSYSTM
    Public gobjEosCd As New clsEOSCD.mclsEOSCD                  'EOSCD : clsEOSCD
    Public gobjSyCata As New clsSYCATA.mclsSYCATA               'SYCATA : clsSYCATA
    Public gobjIDOTZ As New clsIDOT.ClsIDOT                     '移動伝票Z : ClsIDOTZ
    Public gobjSITZ As New clsSITZ.ClsSITZ                      '仕入伝票Z : clsSITZ
    Public gobjHACY As New clsHACY.ClsHACY                      '発注Y : clsHACY


    ''' <summary>
    ''' Common helper objects for password entry, tax, JAN handling and rounding; fncInitDB does not
    ''' wire a connection into these.
    ''' </summary>
    Public gobjPassWord As New cls共通.mFrmPassWord             'パスワード入力 : cls共通
    Public gobj共通TAX As New cls共通.mclsTAX                    '消費税 : cls共通
    Public gobj共通JAN As New cls共通.mClsＪＡＮ管理             'JAN : cls共通
    Public gobj共通4Out5in As New cls共通.mcls4Out5in            '四捨五入 : cls共通

    ''' <summary>
    ''' Price set per item: normal, tax-included/internal-tax and tax-excluded values for both the D
    ''' and U sides, plus display names.
    ''' </summary>
    Public Structure MasterInfo
        Dim decDKIN As Decimal      '通常             Decimal
        Dim decDKINS As Decimal     '税抜・内消費税   Decimal
        Dim decDKINN As Decimal     '税抜価格         Decimal
        Dim decUKIN As Decimal      '通常             Decimal
        Dim decUKINS As Decimal     '税抜・内消費税   Decimal
        Dim decUKINN As Decimal     '税抜価格         Decimal

        Dim strJAN_NM As String
        Dim strBUMON_NM As String
    End Structure
    ''' <summary>
    ''' Declared without bounds; it stays Nothing until some caller sizes it.
    ''' </summary>
    Public gudtIniValue() As MasterInfo

    ''' <summary>
    ''' Detail lines for the current voucher. fnc表示MrsGrid reads it with 1-based indexes, so element
    ''' 0 is not shown; grid row j maps to element j + 1.
    ''' </summary>
    Public gudtMeisai() As clsSITZ.ClsSITZ.Data_M
    ''' <summary>
    ''' Voucher totals record; subClearT takes this same type and zeroes its totals.
    ''' </summary>
    Public gudtGoukei As clsSITZ.ClsSITZ.Data_T


    ''' <summary>
    ''' Chooses which tax number GetTaxRate takes from a product; D also makes it use the purchase
    ''' tax kind instead of the sales one.
    ''' </summary>
    Public Enum TaxNo
        No1 = 1
        No2 = 2
        D = 3
    End Enum

    '消費税毎の金額格納用
    Public Structure TaxPrice
        '''<summary>消費税率</summary>
        Dim decTaxRate As Decimal
        '''<summary>gridviewで表示されている該当行の合計（税抜き）</summary>
        Dim decSumPrice As Decimal
    End Structure

    '   ＮＥＷ仕入ヘッダー画面用
    Public gintTAXKUBN As Integer
    ''' <summary>
    ''' Header-screen settings; gintLockDate is set in fncInitDB from the system master's SIRLOCK
    ''' value.
    ''' </summary>
    Public gintTAXCOMP As Integer
    Public gintLockDate As Integer
    Public gintReadMax As Integer

    ''' <summary>
    ''' Maximum detail lines per purchase voucher; fncInitDB replaces the default of 100 only when
    ''' the system master gives a positive value.
    ''' </summary>
    Public gintMAX仕入伝票行 As Integer = 100

    ''' <summary>
    ''' Rounding mode read from the system master's HASU field in fncInitDB.
    ''' </summary>
    Public gint端数処理 As Integer      '0:切り捨て 1:四捨五入
    Public gint発注区分 As Integer     '1:発注データ利用
    Public gint発注方法 As Integer

    ''' <summary>
    ''' Order-data keys and lines, typed from clsHACY; fnc表示MrsGrid reads the order quantity and
    ''' memo from gobjHACY.mudtM instead.
    ''' </summary>
    Public gudtHACY_Key() As clsHACY.ClsHACY.Data_Key
    Public gudtHACY_M() As clsHACY.ClsHACY.Data_M

    ''' <summary>
    ''' The flags from here down carry defaults. fncInitDB resets each one to its default before the
    ''' matching name-master lookup, so a missing master row leaves the default in place.
    ''' </summary>
    Public gblnUse As Boolean = True
    Public gblnDiffSiire As Boolean = True
    Public gblnInAllTenpo As Boolean = False
    Public gbln数量小数桁 As Boolean = False
    Public gintSyohnTenpoLock As Integer = 0
    Public gblnMT1210 As Boolean = False
    Public gblnModeASP As Boolean = False
    Public gintRound原価 As Integer = 0
    Public gintRound売価 As Integer = 0
    ''' <summary>
    ''' Numeric print setting taken straight from name-master sub 61 in fncInitDB.
    ''' </summary>
    Public gintPricePrint As Integer = 0
    Public gintS_DateMode As Integer = 0
    Public gintSyohnSelectMode As Integer = 0
    Public gint原価変更 As Integer = 0
    Public gstr原価DateStart As String = ""
    Public gstr原価DateEnd As String = ""


    ''' <summary>
    ''' Set from name-master sub 162 by CBool, so any non-zero value enables it.
    ''' </summary>
    Public gblnEnableDKIN As Boolean = False


    ''' <summary>
    ''' The three values this check level can take are listed in the trailing comment; fncInitDB
    ''' fills it from VALUE2 of name-master sub 185.
    ''' </summary>
    Public gintCheckS_DATE As Integer = 0   '0 : 対象外,  1 : 警告,  2 : エラー


    ''' <summary>
    ''' Plain flag with a default of False; no routine in this module changes it.
    ''' </summary>
    Public gblnUpdateHedda As Boolean = False

    ''' <summary>
    ''' Both lock-date switches come from one name-master row (sub 179): VALUE1 drives the S_DATE
    ''' switch and VALUE2 the D_DATE switch.
    ''' </summary>
    Public gblnEnableLockDate_SDate As Boolean = True   '準備室移動処理日付利用可否
    Public gblnEnableLockDate_DDate As Boolean = True   '準備室移動伝票日付利用可否

    ''' <summary>
    ''' Set from name-master sub 184 by CBool in fncInitDB.
    ''' </summary>
    Public gblnNonCheckS_DATE As Boolean = False

    ''' <summary>
    ''' Set from VALUE1 of name-master sub 185; sub 272 supplies the return-slip value below.
    ''' </summary>
    Public gintCheckDDATE As Integer = 0
    Public gint返品DDATE As Integer = 0


    ''' <summary>
    ''' Controls whether fnc表示MrsGrid shows the order-quantity tooltip and memo and greys out
    ''' zero-quantity rows; nothing in this module changes it.
    ''' </summary>
    Public gblnNewType As Boolean = True

    ''' <summary>
    ''' Read from name-master sub 433 in fncInitDB.
    ''' </summary>
    Public gintTantoCheck As Integer = 0

    '表示順
    Public gintDispSort_03 As Integer = 0    ' 発注バラ集計 バラ入力時
    ''' <summary>
    ''' Display-order settings, loaded in fncInitDB from name-master subs 101 to 114 and then passed
    ''' on to gFrmMs_Get. The names do not follow the sub numbers in order, so check the mapping in
    ''' fncInitDB before changing one.
    ''' </summary>
    Public gintDispSort_07 As Integer = 0    ' 発注バラ集計 まとめ入力時
    Public gintDispSort_06 As Integer = 0    ' 納品未完 バラ入力時
    Public gintDispSort_05 As Integer = 0    ' 納品未完 まとめ入力時
    Public gintDispSort_08 As Integer = 0    ' 発注計上別 発注内訳
    Public gintDispSort_09 As Integer = 0    ' 発注計上別 集計中
    Public gintDispSort_14 As Integer = 0    ' 月間入荷 バラ内訳画面
    Public gintDispSort_22 As Integer = 0    ' 出荷実績 バラ内訳画面
    Public gintDispSort_23 As Integer = 0    ' 出荷実績 まとめ内訳画面
    Public gintDispSort_1308 As Integer = 0  ' 伝票別構成表
    Public gintDispSort_1306 As Integer = 0  ' 移動入庫集計表、移動入庫明細書
    Public gintDispSort_1303 As Integer = 0  ' 仕入伝票一覧表
    Public gintDispSort_10 As Integer = 0    ' 仕入伝票検索
    Public gintDispSort_04 As Integer = 0    ' 納品未完検索


    ''' <summary>
    ''' Master lookup form shared by the screens; fncInitDB gives it the connection, the common
    ''' object and, for newer versions, the display orders.
    ''' </summary>
    Public gFrmMs_Get As New frmMASTER_GET.mfrmMASTER_GET

    ''' <summary>
    ''' Voucher lookup form; fncInitDB wires its connection and common object under different
    ''' property names than the data classes use.
    ''' </summary>
    Public mobjDENP_Get As New frmDENP_GET.mFrmDENP_GET

    ''' <summary>
    ''' Print and monitor result tables; both start as Nothing and are filled by callers that run
    ''' the SQL from fncMakePrintSQL.
    ''' </summary>
    Public gdtbPrint As System.Data.DataTable = Nothing
    Public gdtbMonitor As System.Data.DataTable = Nothing
    ''' <summary>
    ''' Name of a quantity column used in print data. The SQL in this module does not return it, so
    ''' it has to be added to the table each time.
    ''' </summary>
    Public Const gcFD_KOSU As String = "SETKOSU"                '数量を作り直した印刷データの列（SQL には無いので毎回作り直す）

    ''' <summary>
    ''' Order-data table, created empty at module load.
    ''' </summary>
    Public gdtbHACY As New DataTable()

    ''' <summary>
    ''' Catalogue-number input setting, reset to 0 and then read from name-master sub 432 in
    ''' fncInitDB.
    ''' </summary>
    Public gintカタログ番号入力 As Integer

    '///************************************************************************
    Public Function fncStartMain() As Boolean
        '   戻　り : 開始完了(true/false)
        Dim wstr_msg As String = ""

        ' Path and program ID are set on gobjCommDB before pfc共通開始, which per the existing comment
        ' loads the settings file and connects; setting them afterwards would be too late for that
        ' call.
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath()
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '   プログラムＩＤを設定
        gobjCommDB.mstrPGMID = gstrPGMID
        '   初期設定ファイル＆ＤＢ接続
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            ' On failure the user is told and False is returned before any Ini field is copied, so
            ' all of them keep their declared defaults.
            wstr_msg = "プログラム開始できませんでした。強制終了いたします。"
            MessageBox.Show(wstr_msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' Each XML setting is copied into a module field once, so the rest of the program reads
        ' these fields instead of going back to gobjCommDB.
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni合計検証 = gobjCommDB.Xml初期設定.Xml合計検証
        gintIni複数実行 = gobjCommDB.Xml初期設定.Xml複数実行
        gintIni履歴実行 = gobjCommDB.Xml初期設定.Xml履歴実行
        gintIniMATE = gobjCommDB.Xml初期設定.XmlMATE
        gintIni発仕分配 = gobjCommDB.Xml初期設定.Xml発仕分配
        gintIni伝票変更Pass = gobjCommDB.Xml初期設定.Xml伝票変更Pass
        gintIni伝票削除Pass = gobjCommDB.Xml初期設定.Xml伝票削除Pass
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示

        ' Reaching here means start-up and every copy succeeded; the caller should call fncInitDB
        ' next.
        Return True
    End Function

    '<summary>
    'ＤＢデータ初期化
    '作成日  ：2011/05/06
    '///************************************************************************
    Public Function fncInitDB() As String
        '   戻　り : ＤＢ接続正常時：""
        '            ＤＢ接続異常時：エラーメッセージ

        If gobjCommDB.mcnnMate.State = ConnectionState.Closed Then
            ' The connection is opened only when it is closed, so calling fncInitDB again reuses
            ' an open connection. Returning a message instead of raising lets the caller show it
            ' and quit; an empty string means success.
            If gobjCommDB.pfcDBOpen = False Then
                '   ＤＢ接続に失敗
                Return "データベースに接続できませんでした。強制終了いたします。"
            End If
        End If

        '   接続文字設定 同じ接続文字列を使用するように設定する
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        ' Every data class and both lookup forms get the same connection object, so they all run
        ' on the one session opened above; this has to come after the open.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjSYOHN.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjSETMF.mcnnMate = gobjCommDB.mcnnMate
        gobjTaxmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSystem.mcnnMate = gobjCommDB.mcnnMate
        gobjEosCd.mcnnMate = gobjCommDB.mcnnMate
        gobjSyCata.mcnnMate = gobjCommDB.mcnnMate
        gobjIDOTZ.mcnnMate = gobjCommDB.mcnnMate
        gobjSITZ.mcnnMate = gobjCommDB.mcnnMate
        gobjHACY.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        mobjDENP_Get.mcnnMate = gobjCommDB.mcnnMate

        '   共通クラスのオブジェクトを設定
        gobjTanto.mobjcommDB = gobjCommDB
        ' The common object is handed over the same way; the lookup forms use their own property
        ' names for it.
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjSYOHN.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjSETMF.mobjcommDB = gobjCommDB
        gobjTaxmf.mobjcommDB = gobjCommDB
        gobjSystem.mobjcommDB = gobjCommDB
        gobjEosCd.mobjcommDB = gobjCommDB
        gobjSyCata.mobjcommDB = gobjCommDB
        gobjIDOTZ.mobjcommDB = gobjCommDB
        gobjSITZ.mobjcommDB = gobjCommDB
        gobjHACY.mobjcommDB = gobjCommDB
        gFrmMs_Get.mobjCmn = gobjCommDB
        mobjDENP_Get.gobjCommDB = gobjCommDB

        '   本日日付を取得（新規追加時のデフォルト日付設定用
        gobjCommDB.pfcGetSysdate()

        ' Captures the server date and time fetched just above; the comment before it says new
        ' entries default to this date.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        '   会社毎のシステムマスター情報を取得
        With gobjSystem
            ' The system record is cleared, keyed by company in element 0, and read; the values
            ' below come from that same element after a successful get.
            Call .subシステム_Clear_All()
            .mudtSYSTM(0).mintKAISYA = gintIni会社
            If .fncシステム_get() = True Then
                gintLockDate = .mudtSYSTM(0).mintSIRLOCK    '入力ロック解除日付設定
                gint端数処理 = .mudtSYSTM(0).mintHASU       '0:切り捨て 1:四捨五入
                ' Only a positive line count replaces the default. For example, 0 keeps the limit
                ' at 100, while 150 raises it to 150.
                If 0 < .mudtSYSTM(0).mintSIDENGYO Then
                    gintMAX仕入伝票行 = .mudtSYSTM(0).mintSIDENGYO
                End If
            Else
                ' Failure stops initialisation before any name-master setting is read, so every
                ' flag below keeps its declared default.
                Return "システムマスター情報の取得に失敗しました。強制終了します。"
            End If
        End With
        ' A single name-master object serves every lookup below. Each lookup rewrites company,
        ' main code 999 and a sub code into element 0, then reads VALUE1 or VALUE2 back from that
        ' same element.
        Dim objSNAME As New clsSNAME.mclsSNAME
        objSNAME.mcnnMate = gobjCommDB.mcnnMate
        objSNAME.mobjcommDB = gobjCommDB

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 23
        End With
        ' Default first, then the lookup. A row with VALUE1 = 1 turns gblnUse off, while a value
        ' of 0, a negative value or no row at all leaves it on.
        gblnUse = True
        If objSNAME.fncその他名_get Then
            If 0 < objSNAME.mudtSNAME(0).mdecVALUE1 Then
                gblnUse = False
            End If
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 24
        End With
        ' Same pattern as above: a positive VALUE1 in sub 24 switches gblnDiffSiire off.
        gblnDiffSiire = True
        If objSNAME.fncその他名_get Then
            If 0 < objSNAME.mudtSNAME(0).mdecVALUE1 Then
                gblnDiffSiire = False
            End If
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 27
        End With
        ' Here the sense is reversed: a positive VALUE1 in sub 27 switches gblnInAllTenpo on.
        gblnInAllTenpo = False
        If objSNAME.fncその他名_get Then
            If 0 < objSNAME.mudtSNAME(0).mdecVALUE1 Then
                gblnInAllTenpo = True
            End If
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 34
        End With
        ' A positive VALUE1 in sub 34 turns on decimal quantities.
        gbln数量小数桁 = False
        If objSNAME.fncその他名_get Then
            If 0 < objSNAME.mudtSNAME(0).mdecVALUE1 Then
                gbln数量小数桁 = True
            End If
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 40
        End With
        ' The raw value is kept and also pushed into gobjSYOHN. The value 1 makes set-master
        ' lookups, product joins in both SQL builders and the product class all key on store 0
        ' instead of the real store.
        gintSyohnTenpoLock = 0
        If objSNAME.fncその他名_get Then
            gintSyohnTenpoLock = CInt(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If
        gobjSYOHN.mintSyohnTenpoLock = gintSyohnTenpoLock

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 58
        End With
        gblnMT1210 = False
        ' The flag is set only when the lookup succeeds and VALUE1 is positive; the VB And
        ' operator evaluates both sides.
        If objSNAME.fncその他名_get And 0 < objSNAME.mudtSNAME(0).mdecVALUE1 Then
            gblnMT1210 = True
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 61
        End With
        gintPricePrint = 0
        If objSNAME.fncその他名_get Then
            gintPricePrint = objSNAME.mudtSNAME(0).mdecVALUE1
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 68
        End With
        gintS_DateMode = 0
        If objSNAME.fncその他名_get Then
            ' CInt rounds half to even, so a stored 2.5 becomes 2 and 3.5 becomes 4; whole numbers
            ' pass through unchanged.
            gintS_DateMode = CInt(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 90
        End With
        gintSyohnSelectMode = 0
        If objSNAME.fncその他名_get Then
            gintSyohnSelectMode = CInt(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 307
        End With
        gint原価変更 = 0
        If objSNAME.fncその他名_get Then
            gint原価変更 = CInt(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 162
        End With
        gblnEnableDKIN = False
        If objSNAME.fncその他名_get Then
            ' CBool of a decimal gives True for any non-zero value, negatives included. This
            ' differs from the positive-only tests used for the earlier flags.
            gblnEnableDKIN = CBool(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 179
        End With
        ' Both switches default to True and both come from the one row: VALUE1 for the processing
        ' date and VALUE2 for the voucher date.
        gblnEnableLockDate_SDate = True
        gblnEnableLockDate_DDate = True
        If objSNAME.fncその他名_get Then
            gblnEnableLockDate_SDate = CBool(objSNAME.mudtSNAME(0).mdecVALUE1)
            gblnEnableLockDate_DDate = CBool(objSNAME.mudtSNAME(0).mdecVALUE2)
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 184
        End With
        gblnNonCheckS_DATE = False
        If objSNAME.fncその他名_get Then
            gblnNonCheckS_DATE = CBool(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 185
        End With
        ' Sub 185 also supplies two values: VALUE1 goes to the voucher-date check and VALUE2 to
        ' the processing-date check level.
        gintCheckDDATE = 0
        gintCheckS_DATE = 0
        If objSNAME.fncその他名_get Then
            gintCheckDDATE = CInt(objSNAME.mudtSNAME(0).mdecVALUE1)
            gintCheckS_DATE = CInt(objSNAME.mudtSNAME(0).mdecVALUE2)
        End If


        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 272
        End With
        gint返品DDATE = 0
        If objSNAME.fncその他名_get Then
            gint返品DDATE = CInt(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If

        ' This default is set before the key is written, unlike the others, but the effect is the
        ' same: no row leaves it at 0.
        gintカタログ番号入力 = 0
        ' SYSTEM情報を取得
        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 432
        End With
        If objSNAME.fncその他名_get Then
            gintカタログ番号入力 = CInt(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If

        With objSNAME.mudtSNAME(0)
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 433
        End With
        ' Read from sub 433 and kept as a number; 0 when the row is missing.
        gintTantoCheck = 0
        If objSNAME.fncその他名_get Then
            gintTantoCheck = CInt(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If

        '表示順
        gintDispSort_03 = 0    ' 発注数量集計 バラ入力時
        ' All display orders are zeroed first. Company and main code are then set once, because
        ' only the sub code changes between the fourteen lookups that follow.
        gintDispSort_07 = 0    ' 発注数量集計 そのた入力時
        gintDispSort_06 = 0    ' 納品未完 バラ入力時
        gintDispSort_05 = 0    ' 納品未完 その他入力時
        gintDispSort_08 = 0    ' 発注計上別 発注内訳
        gintDispSort_09 = 0    ' 発注計上別 集計中
        gintDispSort_14 = 0    ' 月間入荷 バラ内訳画面
        gintDispSort_22 = 0    ' 出荷実績 単品内訳画面
        gintDispSort_23 = 0    ' 出荷実績 まとめ内訳画面
        gintDispSort_1308 = 0  ' 伝票別構成表
        gintDispSort_1306 = 0  ' 移動入庫集計、移動入庫明細
        gintDispSort_1303 = 0  ' 仕入伝票一覧表
        gintDispSort_10 = 0    ' 納品伝票検索
        gintDispSort_04 = 0    ' 取消入力

        With objSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999

            ' Subs 101 to 114 map in this order: 03, 07, 06, 05, 08, 09, 14, 22, 23, 1308, 1306,
            ' 1303, 10, 04. The suffixes are not in sub-code order.
            .mudtSNAME(0).mlngSUB = 101
            If .fncその他名_get Then
                gintDispSort_03 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 102
            If .fncその他名_get Then
                gintDispSort_07 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 103
            If .fncその他名_get Then
                gintDispSort_06 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 104
            If .fncその他名_get Then
                gintDispSort_05 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 105
            If .fncその他名_get Then
                gintDispSort_08 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 106
            If .fncその他名_get Then
                gintDispSort_09 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 107
            If .fncその他名_get Then
                gintDispSort_14 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 108
            If .fncその他名_get Then
                gintDispSort_22 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 109
            If .fncその他名_get Then
                gintDispSort_23 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 110
            If .fncその他名_get Then
                gintDispSort_1308 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 111
            If .fncその他名_get Then
                gintDispSort_1306 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 112
            If .fncその他名_get Then
                gintDispSort_1303 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 113
            If .fncその他名_get Then
                gintDispSort_10 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 114
            If .fncその他名_get Then
                gintDispSort_04 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If
        End With

        '20160216 表示順を渡す
        With gFrmMs_Get
            If CInt(Replace(.ProductVersion, ".", "")) >= 2000 Then
                .intDispSort_03 = gintDispSort_03
                .intDispSort_07 = gintDispSort_07
                .intDispSort_06 = gintDispSort_06
                .intDispSort_05 = gintDispSort_05
                .intDispSort_08 = gintDispSort_08
                .intDispSort_09 = gintDispSort_09
                .intDispSort_14 = gintDispSort_14
                .intDispSort_22 = gintDispSort_22
                .intDispSort_23 = gintDispSort_23
                .intDispSort_1308 = gintDispSort_1308
                .intDispSort_1306 = gintDispSort_1306
                .intDispSort_1303 = gintDispSort_1303
                .intDispSort_10 = gintDispSort_10
                .intDispSort_04 = gintDispSort_04
            End If
        End With

        ' An empty string tells the caller that every step succeeded.
        Return ""
    End Function

    ''' <summary>
    ''' Zeroes the voucher totals in place through ByRef; fields of the record that are not assigned
    ''' here keep their values.
    ''' </summary>
    Public Sub subClearT(ByRef udtT As clsSITZ.ClsSITZ.Data_T)
        udtT.intGYO = 0
        udtT.lngTANTO = 0
        udtT.decTKOSU = 0
        udtT.decTDKEI = 0
        udtT.decTDKEIS = 0
        udtT.decTDKEIN = 0
        udtT.decTUKEI = 0
        udtT.decTUKEIS = 0
        udtT.decTUKEIN = 0
        udtT.decSZEI_TAISYO_D = 0
        udtT.decSZEI_TAISYO_U = 0
        udtT.decUZEI_TAISYO_D = 0
        udtT.decUZEI_TAISYO_U = 0
        udtT.decHZEI_TAISYO_D = 0
        udtT.decHZEI_TAISYO_U = 0
        udtT.decNEBIKI = 0
        udtT.decSORYO = 0
        udtT.decTAXKIN = 0
        udtT.intITAK = 0
        udtT.decSKEI = 0
        udtT.lngTEGATA = 0
        udtT.intTEDATE = 0
        udtT.decTESURYO = 0
        udtT.lngZAN = 0
        ' The memo is reset to a single space rather than an empty string, matching the NVL(...,'
        ' ') fallback the SQL builders use for text columns.
        udtT.strMEMO = " "
        udtT.intDENPR = 0
    End Sub

    ''' <summary>
    ''' Expands one set-product line udtM into its component lines and appends them to lstBara. It
    ''' returns the component count on success, or the set master's zero or negative count
    ''' unchanged. It returns -1 when a component product is missing; any components already added
    ''' stay in the list.
    ''' </summary>
    Public Function fncAdd仕入バラ(ByVal udtM As clsSITZ.ClsSITZ.Data_M, ByRef lstBara As List(Of clsSITZ.ClsSITZ.Data_M) _
                                   , ByVal intTenpo As Integer, ByVal intKUBN As Integer) As Integer
        Dim blnGet As Boolean
        Dim i As Integer
        Dim j As Integer = 0
        Dim udtWk As New clsSITZ.ClsSITZ.Data_M

        With gobjSETMF
            .mintKaisya = gintIni会社
            .mintTenpo = intTenpo
            .mlngCd = udtM.lngJAN
            ' With the store lock set to 1, the set master is read under store 0, the same rule
            ' the SQL builders apply to product joins.
            If gintSyohnTenpoLock = 1 Then
                .mintTenpo = 0
            End If
            ' fncGetAll returns the number of components and fills mudtSETMF from index 1, which
            ' is why the loop below runs 1 to j.
            j = .fncGetAll()
            If j <= 0 Then
                Return j
            End If
        End With

        For i = 1 To j
            ' The product object is cleared and re-keyed for each component, so its record
            ' reflects only the current component.
            Call gobjSYOHN.sub商品_Clear_All()
            With gobjSYOHN
                .mudtSYOHN(0).mintKAISYA = gintIni会社
                .mudtSYOHN(0).mintTENPO = intTenpo
                .mudtSYOHN(0).mlngCD = gobjSETMF.mudtSETMF(i).mlngJAN
                blnGet = .fnc商品_get()
                If blnGet = True Then

                    udtWk.intLine = udtM.intLine                            '行番号
                    udtWk.intMKUBN = .mudtSYOHN(0).mintSETKUB                  'セット区分
                    udtWk.intBGYO = gobjSETMF.mudtSETMF(i).mintGYO          'バラ行番号
                    udtWk.intMAKER = .mudtSYOHN(0).mintMAKER                  'メーカー
                    udtWk.intBUMON = .mudtSYOHN(0).mintBUMON                  '部門
                    udtWk.lngJAN = gobjSETMF.mudtSETMF(i).mlngJAN          'ＪＡＮ
                    udtWk.intTOKUBAI = 0                                    '特売
                    udtWk.intHAHOU = udtM.intHAHOU                          '発注方法
                    udtWk.intITAK = .mudtSYOHN(0).mintITAK                   'ITAK
                    udtWk.intTAXKUBN = .mudtSYOHN(0).mintSIRTAX               '消費税区分
                    ' Quantity is the per-set count times the set line's quantity, and totals are
                    ' that quantity times the set master's unit prices. For example, 2 per set
                    ' with 3 sets gives 6, and 6 at 120 gives a D total of 720.
                    udtWk.decKOSU = gobjSETMF.mudtSETMF(i).mdecKOSU _
                        * udtM.decKOSU                                       '個数
                    udtWk.decDKIN = gobjSETMF.mudtSETMF(i).mdecDKIN         'Ｄ金額
                    udtWk.decDKINS = gobjSETMF.mudtSETMF(i).mdecDKINS       'Ｄ消費税
                    udtWk.decUKIN = gobjSETMF.mudtSETMF(i).mdecUKIN         'Ｕ金額
                    udtWk.decUKINS = gobjSETMF.mudtSETMF(i).mdecUKINS       'Ｕ消費税
                    udtWk.decDKEI = udtWk.decKOSU * udtWk.decDKIN           'Ｄ計
                    udtWk.decDKEIS = udtWk.decKOSU * udtWk.decDKINS         'Ｄ計内税
                    udtWk.decUKEI = udtWk.decKOSU * udtWk.decUKIN           'Ｕ計
                    udtWk.decUKEIS = udtWk.decKOSU * udtWk.decUKINS         'Ｕ計内税
                    udtWk.intZKOSIN = 0                                    '数量確認
                    ' The N (net) fields are chosen by the parent line's tax kind, not the
                    ' component's. Kind 0 copies the plain prices and totals, while kinds 1 and 2
                    ' copy the S-suffixed values.
                    Select Case udtM.intTAXKUBN
                        Case 0          '税込
                            udtWk.decDKINN = udtWk.decDKIN                 'Ｄ税込 = Ｄ税込金額
                            udtWk.decUKINN = udtWk.decUKIN                 'Ｕ税込 = Ｕ税込金額
                            udtWk.decDKEIN = udtWk.decDKEI                 'Ｄ計 = Ｄ計
                            udtWk.decUKEIN = udtWk.decUKEI                 'Ｕ計 = Ｕ計
                        Case 1          '外税
                            udtWk.decDKINN = udtWk.decDKINS                 'Ｄ税込 = Ｄ税込金額
                            udtWk.decUKINN = udtWk.decUKINS                 'Ｕ税込 = Ｕ税込金額
                            udtWk.decDKEIN = udtWk.decDKEIS                 'Ｄ計 = Ｄ計単位税込
                            udtWk.decUKEIN = udtWk.decUKEIS                 'Ｕ計 = Ｕ計単位税込
                        Case 2          '非課税
                            udtWk.decDKINN = udtWk.decDKINS                 'Ｄ税込 = Ｄ税込金額
                            udtWk.decUKINN = udtWk.decUKINS                 'Ｕ税込 = Ｕ税込金額
                            udtWk.decDKEIN = udtWk.decDKEIS                 'Ｄ計 = Ｄ計単位税込
                            udtWk.decUKEIN = udtWk.decUKEIS                 'Ｕ計 = Ｕ計単位税込
                    End Select
                    udtWk.intchkDelete = 0

                    ' Voucher kind 3 keeps only the D-side totals and kind 4 only the U-side
                    ' totals, with quantity zeroed in both. subSetKOSU rebuilds quantity for those
                    ' same two kinds from the side that was kept.
                    Select Case intKUBN
                        Case 3
                            udtWk.decKOSU = 0
                            udtWk.decUKEI = 0
                            udtWk.decUKEIS = 0
                            udtWk.decUKEIN = 0
                        Case 4
                            udtWk.decKOSU = 0
                            udtWk.decDKEI = 0
                            udtWk.decDKEIS = 0
                            udtWk.decDKEIN = 0
                    End Select
                    Call lstBara.Add(udtWk)
                Else
                    ' A missing component product ends the expansion with -1; the caller sees the
                    ' failure even though some lines may already be in lstBara.
                    j = -1
                    Exit For
                End If
            End With
        Next i

        Return j

    End Function

    'プリント用SQL文の作成
    Public Function fncMakePrintSQL(ByVal intTenpo As Integer, ByVal blnMonitor As Boolean) As String

        ' Builds one Oracle SELECT joining voucher headers (G) and detail lines (A) with their
        ' master names for printing. Company, store and terminal values go into the text as
        ' literals.
        Dim strSQL As String = ""

        strSQL = ""
        strSQL += " SELECT "
        strSQL += "   NVL(A.KUBN    ,0 ) AS KUBN    "
        strSQL += "  ,NVL(A.TENPO   ,0 ) AS TENPO   "
        strSQL += "  ,NVL(C.NM   ,' '  ) AS TENPO_NM "
        strSQL += "  ,NVL(D.NM   ,' '  ) AS SIIRE_NM "
        strSQL += "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
        strSQL += "  ,NVL(A.DENP    ,0 ) AS DENP   "
        strSQL += "  ,NVL(G.MEMO  ,' ' ) AS MEMO "
        strSQL += "  ,NVL(A.GYO     ,0 ) AS GYO    "
        strSQL += "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
        strSQL += "  ,NVL(E.NM   ,' '  ) AS TANTO_NM "
        strSQL += "  ,NVL(A.JAN     ,0 ) AS JAN    "
        strSQL += "  ,NVL(A.BUMON   ,0 ) AS BUMON  "
        strSQL += "  ,NVL(B.NM     ,' ') AS JAN_NM "
        strSQL += "  ,NVL(F.NM     ,' ') AS BUMON_NM "
        strSQL += "  ,NVL(A.KOSU    ,0 ) AS KOSU   "
        strSQL += "  ,NVL(A.DKINN   ,0 ) AS DKINN  "
        strSQL += "  ,NVL(A.UKINN   ,0 ) AS UKINN  "
        strSQL += "  ,NVL(A.DKEIN   ,0 ) AS DKEIN  "
        strSQL += "  ,NVL(A.UKEIN   ,0 ) AS UKEIN  "
        ' FLG_NM is 0 for lines with JAN 0 (department lines) and 1 for product lines.
        strSQL += "  ,DECODE(A.JAN, 0, 0, 1) AS FLG_NM "
        strSQL += "  ,NVL(A.TAXNO_D   ,0 ) AS TAXNO_D  "
        strSQL += "  ,NVL(A.TAXRATE_D ,0 ) AS TAXRATE_D "
        strSQL += "  ,NVL(A.TAXKUBN ,0 ) AS TAXKUBN "
        strSQL += "  ,NVL(G.TAXKIN  ,0 ) AS TAXKIN "
        ' Monitor mode adds sequence, timing, supplier, tax and header amount columns that the
        ' plain print layout does not need.
        If blnMonitor Then
            strSQL += " ,NVL(A.SEQ ,0 ) AS SEQ "
            strSQL += " ,NVL(A.S_DATE  ,0 ) AS S_DATE  "
            strSQL += " ,NVL(A.KOSTIME ,0 ) AS KOSTIME "
            strSQL += " ,NVL(A.MAKER ,0 )   AS MAKER   "
            strSQL += " ,NVL(A.SIIRE ,0 ) AS SIIRE "
            strSQL += " ,NVL(A.ITAK  ,0 )   AS ITAK  "
            strSQL += " ,NVL(A.TAXKUBN ,0 ) AS TAXKUBN "
            strSQL += " ,NVL(A.DELDATE ,0 ) AS DELDATE "
            strSQL += " ,NVL(A.CYOUAI ,0 ) AS CYOUAI "
            strSQL += "  ,NVL(G.SORYO    ,0 ) AS SORYO   "
            strSQL += "  ,NVL(G.TDKEIN   ,0 ) AS TDKEIN  "
            strSQL += "  ,NVL(G.NEBIKI   ,0 ) AS NEBIKI  "
        End If

        ' Comma joins with (+) on the master side are Oracle outer joins, so a line whose product,
        ' store, supplier, staff or department row is missing still appears, with NVL giving ' '
        ' for the name.
        strSQL += " FROM SITZM A, SYOHN B, TENPO C, SIIRE D, TANTO E, BUMON F, SITZT G"
        strSQL += " WHERE "

        ' Detail and header must match on all eight key columns; dropping one would pair lines
        ' with the wrong voucher.
        strSQL += "      A.KAISYA  = G.KAISYA "
        strSQL += "  AND A.S_DATE  = G.S_DATE "
        strSQL += "  AND A.TENPO  = G.TENPO "
        strSQL += "  AND A.KUBN  = G.KUBN "
        strSQL += "  AND A.SIIRE  = G.SIIRE "
        strSQL += "  AND A.SEQ  = G.SEQ "
        strSQL += "  AND A.DDATE  = G.DDATE "
        strSQL += "  AND A.DENP  = G.DENP "
        ' Only lines with BGYO 0 are kept. Component lines produced by fncAdd仕入バラ carry the set
        ' master's line number in intBGYO.
        strSQL += "  AND A.BGYO = 0 "
        strSQL += "  AND G.KAISYA = " & gintIni会社.ToString
        strSQL += "  AND G.TENPO = " & intTenpo.ToString
        ' Only undeleted headers with DENPR = 1 are printed. fncUpdatePrintFlg updates DENPR for
        ' this terminal through gobjSITZ.
        strSQL += "  AND G.DENPR = 1 "
        strSQL += "  AND G.DELDATE = 0 "
        ' Normal printing is limited to vouchers entered on this terminal; monitor mode shows
        ' every terminal's vouchers for the store.
        If blnMonitor = False Then
            strSQL += "  AND G.TNMTNO = " & gintIni端末.ToString
        End If

        strSQL += "  AND A.KAISYA = B.KAISYA(+)"
        '' 20150806 ”商品マスター”取得KEY「店舗」ロックする
        If gintSyohnTenpoLock = 1 Then
            ' With the store lock on, product names come from the store-0 rows; otherwise they
            ' come from the line's own store.
            strSQL += "  AND 0 = B.TENPO(+)"
        Else
            strSQL += "  AND A.TENPO  = B.TENPO(+)"
        End If
        strSQL += "  AND A.JAN    = B.CD(+)"
        strSQL += "  AND A.KAISYA = C.KAISYA(+)"
        strSQL += "  AND A.TENPO = C.CD(+)"

        strSQL += "  AND A.KAISYA = D.KAISYA(+)"
        strSQL += "  AND A.SIIRE = D.CD(+)"

        strSQL += "  AND A.KAISYA = E.KAISYA(+)"
        strSQL += "  AND A.TANTO = E.CD(+)"

        strSQL += "  AND A.KAISYA = F.KAISYA(+)"
        strSQL += "  AND A.BUMON  = F.CD(+)"

        ' Monitor output follows entry sequence; print output is grouped by kind, date and voucher
        ' number, then by line.
        If blnMonitor Then
            strSQL += " ORDER BY A.SEQ, A.GYO "
        Else
            strSQL += " ORDER BY A.KUBN, A.S_DATE, A.DDATE, A.DENP, A.GYO "
        End If

        Return strSQL

    End Function


    '修正用SQL文取得
    Public Function fncMakeNowSQL(ByVal blnMonitor As Boolean) As String

        ' Builds the SELECT for one voucher being edited. The key comes from gobjSITZ.mudtKey,
        ' which must be set first; unlike the print SQL, it has no DENPR or terminal filter.
        Dim strSQL As String = ""

        strSQL = ""
        strSQL += " SELECT "
        strSQL += "   NVL(A.KUBN    ,0 ) AS KUBN    "
        strSQL += "  ,NVL(A.TENPO   ,0 ) AS TENPO   "
        strSQL += "  ,NVL(C.NM   ,' '  ) AS TENPO_NM "
        strSQL += "  ,NVL(D.NM   ,' '  ) AS SIIRE_NM "
        strSQL += "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
        strSQL += "  ,NVL(A.DENP    ,0 ) AS DENP   "
        strSQL += "  ,NVL(G.MEMO  ,' ' ) AS MEMO "
        strSQL += "  ,NVL(A.GYO     ,0 ) AS GYO    "
        strSQL += "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
        strSQL += "  ,NVL(E.NM   ,' '  ) AS TANTO_NM "
        strSQL += "  ,NVL(A.JAN     ,0 ) AS JAN    "
        strSQL += "  ,NVL(A.BUMON   ,0 ) AS BUMON  "
        strSQL += "  ,NVL(B.NM     ,' ') AS JAN_NM "
        strSQL += "  ,NVL(F.NM     ,' ') AS BUMON_NM "
        strSQL += "  ,NVL(A.KOSU    ,0 ) AS KOSU   "
        strSQL += "  ,NVL(A.DKINN   ,0 ) AS DKINN  "
        strSQL += "  ,NVL(A.UKINN   ,0 ) AS UKINN  "
        strSQL += "  ,NVL(A.DKEIN   ,0 ) AS DKEIN  "
        strSQL += "  ,NVL(A.UKEIN   ,0 ) AS UKEIN  "
        strSQL += "  ,DECODE(A.JAN, 0, 0, 1) AS FLG_NM "
        strSQL += "  ,NVL(A.TAXNO_D   ,0 ) AS TAXNO_D  "
        strSQL += "  ,NVL(A.TAXRATE_D ,0 ) AS TAXRATE_D "
        strSQL += "  ,NVL(A.TAXKUBN ,0 ) AS TAXKUBN "
        strSQL += "  ,NVL(G.TAXKIN  ,0 ) AS TAXKIN "
        If blnMonitor Then
            strSQL += " ,NVL(A.SEQ ,0 ) AS SEQ "
            strSQL += " ,NVL(A.S_DATE  ,0 ) AS S_DATE  "
            strSQL += " ,NVL(A.KOSTIME ,0 ) AS KOSTIME "
            strSQL += " ,NVL(A.MAKER ,0 )   AS MAKER   "
            strSQL += " ,NVL(A.SIIRE ,0 ) AS SIIRE "
            strSQL += " ,NVL(A.ITAK  ,0 )   AS ITAK  "
            strSQL += " ,NVL(A.TAXKUBN ,0 ) AS TAXKUBN "
            strSQL += " ,NVL(A.DELDATE ,0 ) AS DELDATE "
            strSQL += " ,NVL(A.CYOUAI ,0 ) AS CYOUAI "
            strSQL += "  ,NVL(G.SORYO    ,0 ) AS SORYO   "
            strSQL += "  ,NVL(G.TDKEIN   ,0 ) AS TDKEIN  "
            strSQL += "  ,NVL(G.NEBIKI   ,0 ) AS NEBIKI  "
        End If
        strSQL += " FROM SITZM A, SYOHN B, TENPO C, SIIRE D, TANTO E, BUMON F, SITZT G"
        strSQL += " WHERE "

        strSQL += "      A.KAISYA  = G.KAISYA "
        strSQL += "  AND A.S_DATE  = G.S_DATE "
        strSQL += "  AND A.TENPO  = G.TENPO "
        strSQL += "  AND A.KUBN  = G.KUBN "
        strSQL += "  AND A.SIIRE  = G.SIIRE "
        strSQL += "  AND A.SEQ  = G.SEQ "
        strSQL += "  AND A.DDATE  = G.DDATE "
        strSQL += "  AND A.DENP  = G.DENP "
        strSQL += "  AND A.BGYO = 0 "
        strSQL += "  AND G.KAISYA = " & gintIni会社.ToString
        strSQL += "  AND G.DELDATE = 0 "
        With gobjSITZ
            ' Every key part, sequence included, is pinned, so at most one header's lines are
            ' returned.
            strSQL += "  AND G.S_DATE   = " & .mudtKey.intS_DATE.ToString
            strSQL += "  AND G.TENPO   = " & .mudtKey.intTENPO.ToString
            strSQL += "  AND G.KUBN   = " & .mudtKey.intKUBN.ToString
            strSQL += "  AND G.SIIRE   = " & .mudtKey.intSIIRE.ToString
            strSQL += "  AND G.DDATE   = " & .mudtKey.intDDATE.ToString
            strSQL += "  AND G.DENP   = " & .mudtKey.intDENP.ToString
            strSQL += "  AND G.SEQ   = " & .mudtKey.intSEQ.ToString
        End With

        strSQL += "  AND A.KAISYA = B.KAISYA(+)"
        '' 20150806 ”商品マスター”取得KEY「店舗」ロックする
        If gintSyohnTenpoLock = 1 Then
            strSQL += "  AND 0 = B.TENPO(+)"
        Else
            strSQL += "  AND A.TENPO  = B.TENPO(+)"
        End If
        strSQL += "  AND A.JAN    = B.CD(+)"

        strSQL += "  AND A.KAISYA = C.KAISYA(+)"
        strSQL += "  AND A.TENPO = C.CD(+)"

        strSQL += "  AND A.KAISYA = D.KAISYA(+)"
        strSQL += "  AND A.SIIRE = D.CD(+)"

        strSQL += "  AND A.KAISYA = E.KAISYA(+)"
        strSQL += "  AND A.TANTO = E.CD(+)"

        strSQL += "  AND A.KAISYA = F.KAISYA(+)"
        strSQL += "  AND A.BUMON  = F.CD(+)"

        If blnMonitor Then
            strSQL += " ORDER BY A.GYO "
        Else
            strSQL += " ORDER BY A.GYO "
        End If

        Return strSQL

    End Function

    ''' <summary>
    ''' Rebuilds quantities for voucher kinds 3 and 4 in a print table, where one price side was
    ''' stored without a quantity. For example, kind 3 with DKEIN 600 and DKINN 200 gives KOSU -3;
    ''' with UKINN 300 that makes UKEIN -900.
    ''' </summary>
    Public Sub subSetKOSU(ByRef dtbPrint As DataTable)
        Dim decDKINN As Decimal
        Dim decKOSU As Decimal
        Dim decUKINN As Decimal
        Dim dtrRow As DataRow

        For Each dtrRow In dtbPrint.Rows
            ' Rows whose reference unit price is zero or negative are left alone, which also
            ' avoids dividing by zero.
            If CInt(dtrRow("KUBN")) = 3 Then
                decDKINN = CDec(dtrRow("DKINN"))
                If 0 < decDKINN Then
                    decKOSU = -1 * CDec(dtrRow("DKEIN")) / decDKINN
                    dtrRow("KOSU") = decKOSU
                    dtrRow("UKEIN") = CDec(dtrRow("UKINN")) * decKOSU
                End If
            ElseIf CInt(dtrRow("KUBN")) = 4 Then
                ' Kind 4 is the mirror case: quantity comes from the U side and the D total is
                ' recomputed from it.
                decUKINN = CDec(dtrRow("UKINN"))
                If 0 < decUKINN Then
                    decKOSU = -1 * CDec(dtrRow("UKEIN")) / decUKINN
                    dtrRow("KOSU") = decKOSU
                    dtrRow("DKEIN") = CDec(dtrRow("DKINN")) * decKOSU
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Shows a progress message on the function-key panel and then updates the print flag for this
    ''' terminal's vouchers, returning the update's result.
    ''' </summary>
    Public Function fncUpdatePrintFlg(ByVal CntFP As cntFkeyPanel.cntFkeyPanel) As Boolean

        CntFP.mcntFPstrMsg = " 印刷済フラグ更新中・・・"
        CntFP.cntsubFP_Disp(5)
        ' Refresh repaints the panel now, so the message is visible while the update call below
        ' runs.
        CntFP.Refresh()

        With gobjSITZ
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID

            ' The company and program ID are set on gobjSITZ just before the call, so the update
            ' runs under those values.
            Return .FncSITZ_Update_DENPR(gintIni端末)
        End With
    End Function

    ''' <summary>
    ''' Checks that a set product has components in the set master and that each component exists in
    ''' the product master. It returns the first problem as a message, or an empty string when all
    ''' pass.
    ''' </summary>
    Public Function fncCheck_Bara(ByVal intTenpo As Integer, ByVal lngJAN As Long) As String

        Dim i As Integer = 0
        Dim intCount As Integer
        With gobjSETMF
            .mintKaisya = gintIni会社
            .mintTenpo = intTenpo
            .mlngCd = lngJAN
            If gintSyohnTenpoLock = 1 Then
                .mintTenpo = 0
            End If
            intCount = .fncGetAll
            If intCount <= 0 Then
                Return "セットマスターにバラ商品の登録がありません。"
            End If

            For i = 1 To intCount
                ' Each component is checked through the product object's key properties, and the
                ' first failure returns at once without checking the rest.
                With gobjSYOHN
                    .mintKaisya = gintIni会社
                    .mintTenpo = intTenpo
                    .mlngCd = gobjSETMF.mudtSETMF(i).mlngJAN
                    If gobjSYOHN.fncSyohn_Check <> True Then
                        Return "商品マスターに該当バラ商品の登録がありません。"
                    End If
                End With
            Next
        End With

        Return ""

    End Function


    '要約
    '   発注データを表示
    '---------------------------------------
    Public Function fnc表示MrsGrid(ByVal udtkey As clsHACY.ClsHACY.Data_Key _
                               , ByVal intReadMax As Integer _
                               , ByVal mrsMEISAI As GrapeCity.Win.MultiRow.GcMultiRow) As Integer

        ' Copies detail lines from gudtMeisai into the grid, resolves names and tax rates, and
        ' stores derived values back into the same elements. It returns how many rows were marked
        ' deleted because their quantity was zero or less.
        Dim blnGet As Boolean
        Dim intCount As Integer = 0
        Dim i1 As Integer
        Dim j As Integer
        Dim intStart As Integer

        ' A negative read count fills only the last existing row, because the loop runs from
        ' RowCount to RowCount. Any other value resizes the grid to that many rows and fills all
        ' of them.
        Select Case intReadMax
            Case Is < 0
                intStart = mrsMEISAI.RowCount

            Case Else
                intStart = 1
                mrsMEISAI.RowCount = intReadMax
        End Select

        For i1 = intStart To mrsMEISAI.RowCount

            ' Grid rows are 0-based while gudtMeisai and gobjHACY.mudtM are read 1-based; for
            ' example, grid row 0 shows element 1.
            j = i1 - 1

            With gudtMeisai(i1)
                .intLine = i1                                            '行番号
                mrsMEISAI(j, "JAN").Value = .lngJAN                      'ＪＡＮ
                mrsMEISAI(j, "BUMON").Value = .intBUMON                  '部門
                mrsMEISAI(j, "KOSU").Value = .decKOSU                   '個数
                mrsMEISAI(j, "TEISEI").Value = .decKOSU                   '修正

                ' Only in the newer layout: the order quantity goes into the tooltip and the memo
                ' is copied, and rows with a quantity of zero or less are locked, ticked for
                ' deletion and greyed.
                If gblnNewType = True Then
                    mrsMEISAI(j, "KOSU").ToolTipText = "発注数:" & gobjHACY.mudtM(i1).decKOSU
                    mrsMEISAI(j, "MEMO1").Value = "" & gobjHACY.mudtM(i1).strMEMO1

                    If .decKOSU <= 0 Then
                        mrsMEISAI.Rows(j).Selectable = False
                        mrsMEISAI(j, "chkDelete").Value = 1
                        .intchkDelete = 1

                        For Each mrscellWk As GrapeCity.Win.MultiRow.Cell In mrsMEISAI.Rows(j).Cells

                            mrscellWk.Style.GradientStyle = GrapeCity.Win.MultiRow.GradientStyle.None
                            mrscellWk.Style.BackColor = Color.Gainsboro
                            mrscellWk.Style.DisabledBackColor = Color.Gainsboro
                        Next

                        intCount = intCount + 1
                    End If

                End If


                mrsMEISAI(j, "DKIN").Value = .decDKINN                   'Ｄ金額
                mrsMEISAI(j, "UKIN").Value = .decUKINN                   'Ｕ金額
                mrsMEISAI(j, "DKEI").Value = .decDKEIN                   'Ｄ計
                mrsMEISAI(j, "UKEI").Value = .decUKEIN                   'Ｕ計
                mrsMEISAI(j, "BUMON_NM").Value = fncGetNM_MyTable(gdtbBUMON, .intBUMON) 'Uコード

                ' A fresh one-element product record is created for each row, so tax fields from
                ' the previous row cannot carry into this row's rate lookups.
                gobjSYOHN.mudtSYOHN = New clsSYOHN.mclsSYOHN.Data() {New clsSYOHN.mclsSYOHN.Data()}
                If 0 < .lngJAN Then
                    gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                    gobjSYOHN.mudtSYOHN(0).mintTENPO = udtkey.intTENPO
                    gobjSYOHN.mudtSYOHN(0).mlngCD = .lngJAN
                    blnGet = gobjSYOHN.fnc商品_get()
                    ' A product found but carrying a delete date is treated like a missing one and
                    ' shows the not-registered message.
                    If blnGet = True And gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then
                        mrsMEISAI(j, "JAN_NM").Value = gobjSYOHN.mudtSYOHN(0).mstrNM
                        .intKIKAKCD6 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD6
                    Else
                        mrsMEISAI(j, "JAN_NM").Value = modMessage.gstrMsg商品未登録
                    End If
                    mrsMEISAI(j, "BUMON").Selectable = False
                Else
                    ' JAN 0 means a department line. The department's tax kinds and tax numbers
                    ' are copied into a blank product record so that the tax lookups below work
                    ' the same way as for products.
                    mrsMEISAI(j, "JAN_NM").Value = modMessage.gstrMsg部門扱い
                    With gobjBumon
                        .mudtBUMON = New clsBUMON.mclsBUMON.Data() {New clsBUMON.mclsBUMON.Data()}
                        .mudtBUMON(0).mintKAISYA = gintIni会社
                        .mudtBUMON(0).mintCD = gudtMeisai(i1).intBUMON
                        .fnc部門_get()
                        gobjSYOHN.mudtSYOHN = New clsSYOHN.mclsSYOHN.Data() {New clsSYOHN.mclsSYOHN.Data()}
                        With gobjSYOHN.mudtSYOHN(0)
                            .mintURITAX = gobjBumon.mudtBUMON(0).mintURITAX
                            .mintSIRTAX = gobjBumon.mudtBUMON(0).mintSIRTAX
                            .mintBUMON = gobjBumon.mudtBUMON(0).mintCD
                            .mintITAK = gobjBumon.mudtBUMON(0).mintIKUBN
                            .EffectiveUriTax = .mintURITAX
                            .EffectiveSirTax = .mintSIRTAX
                            .EffectiveTaxNo1 = gobjBumon.mudtBUMON(0).EffectiveTaxNo1
                            .EffectiveTaxNo2 = gobjBumon.mudtBUMON(0).EffectiveTaxNo2
                            .EffectiveTaxNoD = gobjBumon.mudtBUMON(0).EffectiveTaxNoD
                        End With
                    End With
                End If

                '消費税番号取得
                If .intTAXNO = 0 Then
                    ' Tax numbers already on the line are kept; only zero values take the
                    ' product's or department's effective numbers.
                    .intTAXNO = gobjSYOHN.mudtSYOHN(0).EffectiveTaxNo1
                End If

                If .intTAXNO_D = 0 Then
                    .intTAXNO_D = gobjSYOHN.mudtSYOHN(0).EffectiveTaxNoD
                End If

                ' The rates are looked up for the voucher's processing date, so a rate change
                ' takes effect by date rather than by today's date.
                .decTAXRATE = GetTaxRate(TaxNo.No1, gobjSYOHN.mudtSYOHN(0), udtkey.intS_DATE)
                .decTAXRATE_D = GetTaxRate(TaxNo.D, gobjSYOHN.mudtSYOHN(0), udtkey.intS_DATE)

                ' A tax-free kind (2) or a failed lookup (GetTaxRate returns -1) both end up as
                ' rate 0; for example, -1 becomes 0.
                If .intTAXKUBN = 2 Or .decTAXRATE < 0 Then .decTAXRATE = 0
                If .intTAXKUBN = 2 Or .decTAXRATE_D < 0 Then .decTAXRATE_D = 0

                'Grid値設定
                mrsMEISAI(j, "TAX").Value = modMyTool.fncGetTaxName(.intTAXKUBN, .decTAXRATE_D)

                ' New entries take the set kind from the product, while edits keep the original
                ' JAN, quantity and totals for comparison when the voucher is saved.
                If genmMode = modH0302NZ.処理Mode.新規 Then
                    .intMKUBN = gobjSYOHN.mudtSYOHN(0).mintSETKUB        'セット区分
                Else
                    '修正モードの場合
                    .lngJan_Old = .lngJAN
                    .decZKOSU_Old = .decKOSU
                    .decZDKEI_Old = .decDKEI
                    .decZUKEI_Old = .decUKEI
                End If

            End With
        Next

        ' Counts only rows locked in the newer layout; with gblnNewType off it always returns 0.
        Return intCount
    End Function

    ''' <summary>
    ''' Returns the tax rate for a product on a date. It gives 0 when the chosen tax kind is 2
    ''' without looking anything up, and -1 when the tax table has no entry.
    ''' </summary>
    Public Function GetTaxRate(ByVal enmTaxNo As TaxNo _
                               , ByVal udtSyohn As clsSYOHN.mclsSYOHN.Data _
                               , ByVal intSDate As Integer) As Decimal
        Dim decTaxRate As Decimal = 0
        Dim intTaxNo As Integer
        Dim intTaxKubun As Integer

        Dim udtTAX As clsTAXMF.TaxInfo

        ' The sales tax kind is the default; only the D case switches to the purchase tax kind
        ' along with the D tax number.
        intTaxKubun = udtSyohn.EffectiveUriTax

        Select Case enmTaxNo
            Case TaxNo.No1
                intTaxNo = udtSyohn.EffectiveTaxNo1
            Case TaxNo.No2
                intTaxNo = udtSyohn.EffectiveTaxNo2
            Case TaxNo.D
                intTaxNo = udtSyohn.EffectiveTaxNoD
                intTaxKubun = udtSyohn.EffectiveSirTax
        End Select

        ' For example, kind 2 skips the lookup and returns 0; any other kind with a tax number
        ' missing for that date returns -1.
        If intTaxKubun <> 2 Then
            udtTAX = gobjTaxmf.GetTaxInfo(intTaxNo, intSDate)
            If udtTAX Is Nothing = False Then
                decTaxRate = udtTAX.RITU
            Else
                Return -1
            End If
        End If

        Return decTaxRate
    End Function

    ''' <summary>
    ''' Adds decPrice to the running total for its tax rate, appending a new entry when the rate is
    ''' not yet in the list. For example, a list holding 0.1 with 500 becomes 0.1 with 700 after
    ''' adding 200.
    ''' </summary>
    Public Sub SetTaxPrice(ByRef lstTaxPrice As List(Of TaxPrice) _
                           , ByVal decTaxRate As Decimal _
                           , ByVal decPrice As Decimal)

        Dim udtWk As TaxPrice


        ' TaxPrice is a structure, so reading lstTaxPrice(i) gives a copy; the entry is rebuilt in
        ' udtWk and written back through the indexer to change the stored total.
        For i = 0 To lstTaxPrice.Count - 1
            If lstTaxPrice(i).decTaxRate = decTaxRate Then
                udtWk.decTaxRate = decTaxRate
                udtWk.decSumPrice = lstTaxPrice(i).decSumPrice + decPrice
                lstTaxPrice(i) = udtWk
                Exit Sub
            End If
        Next

        ' No entry had this rate: for example, adding 0.08 with 300 to a list holding only 0.1
        ' appends a second entry of 300.
        udtWk.decTaxRate = decTaxRate
        udtWk.decSumPrice = decPrice

        lstTaxPrice.Add(udtWk)
    End Sub

End Module
