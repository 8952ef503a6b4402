' 代替（stand-in）: 共通処理ライブラリ clsCommDB（初期設定ファイル、DB 接続、システム日付、
' ログ出力、仕入伝票番号）の代わり。接続は Oracle.DataAccess.Client の代替（PostgreSQL）を使う。
' 初期設定ファイルは <mstrPATH>\INI\初期設定.xml（stubs/INI からビルド先へ写す）。
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports Oracle.DataAccess.Client

Namespace clsCommDB

    ''' <summary>初期設定ファイルの中身（要素名がそのまま項目名）</summary>
    <XmlRoot("初期設定")>
    Public Class 初期設定
        Public Xml会社 As Integer = 1
        Public Xml店舗 As Integer = 1
        Public Xml名称 As String = ""
        Public Xml端末 As Integer = 1
        Public Xml端末名称 As String = ""
        Public Xml担当者 As Long = 0
        Public Xml複数起動 As Integer = 0
        ''' <summary>DB の接続文字列</summary>
        Public Xmlオラクル As String = ""
        Public XmlCSV_READ_PATH As String = ""
        Public XmlCSV_READ_PATHLast As String = ""
        Public XmlCSV_READ_Last As Integer = 0
        Public XmlCSV_WRITE_PATH As String = ""
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlCSV_WRITE_Last As Integer = 0
        Public XmlEXCEL_PATH As String = ""
        Public XmlPDF_PATH As String = ""
        ''' <summary>ログのフォルダー（空ならプログラムのフォルダーの LOG）</summary>
        Public XmlLOG_PATH As String = ""
        ''' <summary>ログのファイル名（空なら PGMID.log）</summary>
        Public XmlLOG As String = ""
        Public Xml端末Level As Integer = 0
        Public Xml担当Level As Integer = 0
        Public XmlメンテMode As Integer = 0
        Public Xml実行チェック As Boolean = False
        Public XmlSuperPassWord As Integer = 0
        Public XmlPrintNo As Integer = 0
        Public Xml検索 As Integer = 0
        Public Xml処理店舗 As Integer = 99999
        Public Xml週開始曜日 As Integer = 0
        Public Xmlプリンター As String = ""
        Public Xml合計検証 As Integer = 0
        Public Xml複数実行 As Integer = 0
        Public Xml履歴実行 As Integer = 0
        Public XmlMATE As Integer = 0
        Public Xml発仕分配 As Integer = 0
        Public Xml伝票変更Pass As Integer = 0
        Public Xml伝票削除Pass As Integer = 0
        Public Xml下代表示 As Integer = 0
        ''' <summary>システム種別（1 = ASP 版）</summary>
        Public XmlSYS_TYPE As Integer = 0
    End Class

    Public Class mclsCommDB

        Private Const C_初期設定 As String = "初期設定.xml"

        ''' <summary>プログラムのフォルダー（INI はこの下）</summary>
        Public mstrPATH As String = ""
        Public mstrPGMID As String = ""
        Public mcnnMate As New OracleConnection()
        Public Xml初期設定 As New 初期設定
        ''' <summary>システム日付 yyyymmdd と時刻 hhmmss（pfcGetSysdate で取得）</summary>
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        ''' <summary>pfcGetSirtzSEQ_999 で取った次の仕入伝票番号</summary>
        Public mintSirtzSEQ_999 As Integer
        ''' <summary>システム種別（1 = ASP 版）。初期設定の XmlSYS_TYPE。</summary>
        Public gintSYS_TYPE As Integer = 0

        Private mintMultipleTax As Integer = -1

        ''' <summary>
        ''' 複数税率（1 = 今日の時点で税番号ごとの税率が 2 種類以上あり、税率ごとに表示する、0 = 1 種類）。
        ''' 消費税マスターから最初の参照で決める。
        ''' </summary>
        Public ReadOnly Property MultipleTax As Integer
            Get
                If mintMultipleTax < 0 AndAlso mcnnMate.State = ConnectionState.Open Then
                    Try
                        Using cmd As New OracleCommand(
                            "SELECT COUNT(DISTINCT T.RITU) AS CNT FROM TAXMF T" &
                            " WHERE T.SDATE = (SELECT MAX(S.SDATE) FROM TAXMF S" &
                            "                   WHERE S.TAXNO = T.TAXNO AND S.SDATE <= :SDATE)", mcnnMate)
                            cmd.Parameters.Add("SDATE", If(mintSYSDATE > 0, mintSYSDATE.ToString, Today.ToString("yyyyMMdd")))
                            mintMultipleTax = If(CInt(cmd.ExecuteScalar()) > 1, 1, 0)
                        End Using
                    Catch ex As Exception
                        psbログ出力ERR(mstrPGMID, "複数税率の判定に失敗しました", ex)
                        Return 0
                    End Try
                End If
                Return Math.Max(mintMultipleTax, 0)
            End Get
        End Property

        ''' <summary>初期設定ファイルのパス</summary>
        Private Function fnc初期設定Path() As String
            Dim strBase As String = mstrPATH
            If String.IsNullOrEmpty(strBase) Then strBase = Application.StartupPath
            Return Path.Combine(Path.Combine(strBase, "INI"), C_初期設定)
        End Function

        ''' <summary>
        ''' 開始処理: 初期設定ファイルを Xml初期設定 へ読み込む（DB へは pfcDBOpen でつなぐ）。
        ''' objArg は呼び出し側の引数（この代替では使わない）。
        ''' </summary>
        Public Function pfc共通開始(ByVal objArg As Object) As Boolean
            Dim strFile As String = fnc初期設定Path()
            Try
                Dim xs As New XmlSerializer(GetType(初期設定))
                Using sr As New StreamReader(strFile, Encoding.UTF8)
                    Xml初期設定 = CType(xs.Deserialize(sr), 初期設定)
                End Using
            Catch ex As Exception
                psbログ出力ERR(mstrPGMID, "初期設定ファイルを読めません: " & strFile, ex)
                Return False
            End Try
            gintSYS_TYPE = Xml初期設定.XmlSYS_TYPE
            Return True
        End Function

        ''' <summary>Xmlオラクル の接続文字列で mcnnMate を開く</summary>
        Public Function pfcDBOpen() As Boolean
            Try
                If mcnnMate.State = ConnectionState.Open Then Return True
                mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
                mcnnMate.Open()
                psbログ出力("DB 接続 " & mstrPGMID)
                Return True
            Catch ex As Exception
                psbログ出力ERR(mstrPGMID, "データベースに接続できません", ex)
                Return False
            End Try
        End Function

        ''' <summary>DB サーバーの日時（つながっていなければこの PC の時計）を mintSYSDATE / mintSYSDATE_Time へ</summary>
        Public Function pfcGetSysdate() As Boolean
            Dim dtmNow As DateTime = Now
            If mcnnMate.State = ConnectionState.Open Then
                Try
                    Using cmd As New OracleCommand("SELECT SYSDATE AS NOW FROM DUAL", mcnnMate)
                        dtmNow = CDate(cmd.ExecuteScalar())
                    End Using
                Catch ex As Exception
                    psbログ出力ERR(mstrPGMID, "SYSDATE の取得に失敗しました", ex)
                    Return False
                End Try
            End If
            mintSYSDATE = CInt(dtmNow.ToString("yyyyMMdd", CultureInfo.InvariantCulture))
            mintSYSDATE_Time = CInt(dtmNow.ToString("HHmmss", CultureInfo.InvariantCulture))
            Return True
        End Function

        ''' <summary>仕入伝票番号の順序から次の番号を取り、mintSirtzSEQ_999 へ</summary>
        Public Function pfcGetSirtzSEQ_999() As Boolean
            Try
                Using cmd As New OracleCommand("SELECT SIRTZ_SEQ_999.NEXTVAL AS SEQ FROM DUAL", mcnnMate)
                    mintSirtzSEQ_999 = CInt(cmd.ExecuteScalar())
                End Using
                Return True
            Catch ex As Exception
                psbログ出力ERR(mstrPGMID, "仕入伝票番号の取得に失敗しました", ex)
                Return False
            End Try
        End Function

        ''' <summary>終了処理: Xml初期設定 を初期設定ファイルへ書き戻す</summary>
        Public Sub psb共通終了()
            Dim strFile As String = fnc初期設定Path()
            Try
                Dim xs As New XmlSerializer(GetType(初期設定))
                Using sw As New StreamWriter(strFile, False, New UTF8Encoding(False))
                    xs.Serialize(sw, Xml初期設定)
                End Using
            Catch ex As Exception
                psbログ出力ERR(mstrPGMID, "初期設定ファイルを書けません: " & strFile, ex)
            End Try
            psbログ出力("終了 " & mstrPGMID)
        End Sub

        ''' <summary>ログへ 1 行書く</summary>
        Public Sub psbログ出力(ByVal strMsg As String)
            subWriteLog("INFO", mstrPGMID, strMsg, Nothing)
        End Sub

        ''' <summary>エラーをログへ書く（SQL など strMsg と例外）</summary>
        Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strMsg As String, ByVal excErr As Exception)
            subWriteLog("ERR", strPGMID, strMsg, excErr)
        End Sub

        ''' <summary>入力エラーなど、画面で知らせた内容をログへ残す</summary>
        Public Sub psbログ出力ERR_LOG(ByVal strPGMID As String, ByVal strMsg As String, ByVal excErr As Exception)
            subWriteLog("ERR_LOG", strPGMID, strMsg, excErr)
        End Sub

        Private Sub subWriteLog(ByVal strKind As String, ByVal strPGMID As String, ByVal strMsg As String, ByVal excErr As Exception)
            Try
                Dim strDir As String = If(Xml初期設定.XmlLOG_PATH, "").Trim
                If strDir = "" Then
                    Dim strBase As String = mstrPATH
                    If String.IsNullOrEmpty(strBase) Then strBase = Application.StartupPath
                    strDir = Path.Combine(strBase, "LOG")
                End If
                Dim strName As String = If(Xml初期設定.XmlLOG, "").Trim
                If strName = "" Then strName = If(String.IsNullOrEmpty(mstrPGMID), "LOG", mstrPGMID) & ".log"
                Directory.CreateDirectory(strDir)
                Dim sb As New StringBuilder
                sb.Append(Now.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture))
                sb.Append(" [").Append(strKind).Append("] ").Append(strPGMID).Append(" ").Append(strMsg)
                If excErr IsNot Nothing Then sb.Append(" : ").Append(excErr.ToString)
                File.AppendAllText(Path.Combine(strDir, strName), sb.ToString & Environment.NewLine, Encoding.UTF8)
            Catch ex As Exception
                ' ログが書けなくても処理は続ける
                Console.Error.WriteLine("LOG: " & strMsg)
            End Try
        End Sub
    End Class

End Namespace

Namespace clsCommDB

    ''' <summary>マスターのデータクラス（cls*）が共通に使う読み込み（このライブラリの中だけ）</summary>
    Friend Module MasterRead

        ''' <summary>SQL を :NAME の値（名前, 値, 名前, 値 ...）で実行し、結果の表を返す。失敗はログに書いて Nothing。</summary>
        Friend Function fncSelect(ByVal cnn As Oracle.DataAccess.Client.OracleConnection,
                                  ByVal objCommDB As mclsCommDB,
                                  ByVal strSQL As String,
                                  ByVal ParamArray objPrm() As Object) As DataTable
            Try
                Dim dtb As New DataTable
                Using cmd As New Oracle.DataAccess.Client.OracleCommand(strSQL, cnn)
                    For i As Integer = 0 To objPrm.Length - 2 Step 2
                        cmd.Parameters.Add(CStr(objPrm(i)), objPrm(i + 1))
                    Next
                    Dim da As New Oracle.DataAccess.Client.OracleDataAdapter(cmd)
                    da.Fill(dtb)
                End Using
                Return dtb
            Catch ex As Exception
                If objCommDB IsNot Nothing Then
                    objCommDB.psbログ出力ERR(objCommDB.mstrPGMID, strSQL, ex)
                End If
                Return Nothing
            End Try
        End Function

        ''' <summary>列の値（NULL は 0 / 空文字）</summary>
        Friend Function fncInt(ByVal row As DataRow, ByVal strCol As String) As Integer
            Return If(row.IsNull(strCol), 0, CInt(row(strCol)))
        End Function

        Friend Function fncLng(ByVal row As DataRow, ByVal strCol As String) As Long
            Return If(row.IsNull(strCol), 0L, CLng(row(strCol)))
        End Function

        Friend Function fncDec(ByVal row As DataRow, ByVal strCol As String) As Decimal
            Return If(row.IsNull(strCol), 0D, CDec(row(strCol)))
        End Function

        Friend Function fncStr(ByVal row As DataRow, ByVal strCol As String) As String
            Return If(row.IsNull(strCol), "", CStr(row(strCol)))
        End Function

        ''' <summary>伝票のデータクラス（clsSITZ・clsIDOT・clsHACY）の値（NULL は 0 / 空白）と、書く文字（空は空白 1 文字）</summary>
        Friend Function fncStr(ByVal str As String) As String
            If String.IsNullOrEmpty(str) Then Return " "
            Return str
        End Function

        Friend Function fncInt(ByVal obj As Object) As Integer
            If obj Is Nothing OrElse IsDBNull(obj) Then Return 0
            Return CInt(obj)
        End Function

        Friend Function fncLng(ByVal obj As Object) As Long
            If obj Is Nothing OrElse IsDBNull(obj) Then Return 0
            Return CLng(obj)
        End Function

        Friend Function fncDec(ByVal obj As Object) As Decimal
            If obj Is Nothing OrElse IsDBNull(obj) Then Return 0
            Return CDec(obj)
        End Function

        Friend Function fncText(ByVal obj As Object) As String
            If obj Is Nothing OrElse IsDBNull(obj) Then Return " "
            Return CStr(obj)
        End Function

        ' 処理日時（clsCommDB のシステム日付、読めなければこの機械の時計）
        Friend Sub subNow(ByVal objCommDB As mclsCommDB, ByRef intDate As Integer, ByRef intTime As Integer)
            If objCommDB IsNot Nothing AndAlso objCommDB.pfcGetSysdate() Then
                intDate = objCommDB.mintSYSDATE
                intTime = objCommDB.mintSYSDATE_Time
            Else
                intDate = CInt(Now.ToString("yyyyMMdd"))
                intTime = CInt(Now.ToString("HHmmss"))
            End If
        End Sub

        ' 失敗した SQL をログへ（ログが書けなくても処理は続ける）
        Friend Sub subLogErr(ByVal objCommDB As mclsCommDB, ByVal strPGMID As String, ByVal strSQL As String, ByVal ex As Exception)
            If objCommDB IsNot Nothing Then
                Try
                    objCommDB.psbログ出力ERR(strPGMID, strSQL, ex)
                Catch
                End Try
            End If
        End Sub
    End Module

End Namespace
