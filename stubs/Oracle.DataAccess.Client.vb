' 代替（stand-in）: Oracle.DataAccess.Client（Oracle の ADO.NET ドライバ）の代わりに、
' Npgsql 5.0 で PostgreSQL へつなぐ小さな接続・コマンド・リーダー。
' プログラムが組み立てる Oracle の SQL は、実行直前に PostgreSQL 向けに書き換える：
'   (+) の外部結合 → LEFT JOIN、SYSDATE → LOCALTIMESTAMP、名前.NEXTVAL → nextval('名前')。
'   NVL / DECODE / DUAL は stubs/db/oracle.sql が用意する。
' :NAME の埋め込み値は型を付けずに（unknown として）送るので、'12' も数値の列と比べられる。
' 結果の列名は Oracle と同じく大文字で返す。
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NpgsqlTypes

Namespace Oracle.DataAccess.Client

    ''' <summary>データベースのエラー（Npgsql のエラーを包む）</summary>
    Public Class OracleException
        Inherits Exception

        ''' <summary>
        ''' Only a message and the inner Npgsql exception are kept here, with no Oracle error Number
        ''' such as ODP.NET's OracleException provides.
        ''' </summary>
        Public Sub New(ByVal strMessage As String, ByVal excInner As Exception)
            MyBase.New(strMessage, excInner)
        End Sub
    End Class

    ''' <summary>接続。ConnectionString は Npgsql の接続文字列（Host=...;Database=...）。</summary>
    Public Class OracleConnection
        Implements IDisposable

        Private mstrConn As String = ""
        Friend mcnnPg As NpgsqlConnection = Nothing
        Friend mtrnNow As OracleTransaction = Nothing

        Public Sub New()
        End Sub

        Public Sub New(ByVal connStr As String)
            mstrConn = connStr
        End Sub

        Public Property ConnectionString As String
            Get
                Return mstrConn
            End Get
            Set(ByVal value As String)
                mstrConn = If(value, "")
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                If mcnnPg Is Nothing Then Return ConnectionState.Closed
                If mcnnPg.State = ConnectionState.Open Then Return ConnectionState.Open
                Return ConnectionState.Closed
            End Get
        End Property

        Public Sub Open()
            If State = ConnectionState.Open Then
                Throw New InvalidOperationException("接続は既に開いています。")
            End If
            If mcnnPg IsNot Nothing Then
                mcnnPg.Dispose()
            End If
            mcnnPg = New NpgsqlConnection(mstrConn)
            Try
                mcnnPg.Open()
            Catch ex As NpgsqlException
                mcnnPg.Dispose()
                mcnnPg = Nothing
                Throw New OracleException("データベースに接続できません: " & ex.Message, ex)
            End Try
        End Sub

        Public Sub Close()
            mtrnNow = Nothing
            If mcnnPg IsNot Nothing Then
                mcnnPg.Close()
            End If
        End Sub

        Public Function BeginTransaction() As OracleTransaction
            If State <> ConnectionState.Open Then
                Throw New InvalidOperationException("接続が開いていません。")
            End If
            mtrnNow = New OracleTransaction(mcnnPg.BeginTransaction())
            Return mtrnNow
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
            If mcnnPg IsNot Nothing Then
                mcnnPg.Dispose()
                mcnnPg = Nothing
            End If
        End Sub

        ''' <summary>開いた Npgsql 接続を返す（開いていなければ例外）</summary>
        Friend Function PgConnection() As NpgsqlConnection
            If State <> ConnectionState.Open Then
                Throw New InvalidOperationException("接続が開いていません。")
            End If
            Return mcnnPg
        End Function

        ''' <summary>実行中のトランザクション（なければ Nothing）</summary>
        Friend Function ActiveTransaction() As OracleTransaction
            If mtrnNow IsNot Nothing AndAlso mtrnNow.mblnDone Then mtrnNow = Nothing
            Return mtrnNow
        End Function
    End Class

    ''' <summary>トランザクション</summary>
    Public Class OracleTransaction
        Implements IDisposable

        Friend ReadOnly mtrnPg As NpgsqlTransaction
        Friend mblnDone As Boolean = False

        Friend Sub New(ByVal trn As NpgsqlTransaction)
            mtrnPg = trn
        End Sub

        Public Sub Commit()
            mtrnPg.Commit()
            mblnDone = True
        End Sub

        Public Sub Rollback()
            mtrnPg.Rollback()
            mblnDone = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' 確定していないものは取り消す（ODP.NET と同じ）
            If Not mblnDone Then
                Try
                    If mtrnPg.Connection IsNot Nothing Then mtrnPg.Rollback()
                Catch ex As InvalidOperationException
                End Try
                mblnDone = True
            End If
            mtrnPg.Dispose()
        End Sub
    End Class

    ''' <summary>埋め込み値（:NAME）</summary>
    Public Class OracleParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(ByVal strName As String, ByVal objValue As Object)
            ParameterName = strName
            Value = objValue
        End Sub
    End Class

    Public Class OracleParameterCollection
        Private ReadOnly mlst As New List(Of OracleParameter)

        Public Function Add(ByVal name As String, ByVal value As Object) As OracleParameter
            Dim prm As New OracleParameter(name, value)
            mlst.Add(prm)
            Return prm
        End Function

        Public Sub Clear()
            mlst.Clear()
        End Sub

        Friend ReadOnly Property Items As List(Of OracleParameter)
            Get
                Return mlst
            End Get
        End Property
    End Class

    ''' <summary>コマンド。Oracle の SQL を書き換えて Npgsql で実行する。</summary>
    Public Class OracleCommand
        Implements IDisposable

        Public Property Connection As OracleConnection
        Public Property CommandText As String = ""
        Public Property Transaction As OracleTransaction
        Public Property CommandType As CommandType = CommandType.Text
        ''' <summary>名前で結び付けるかどうか（常に名前で結び付けるので使わない）</summary>
        Public Property BindByName As Boolean
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal conn As OracleConnection)
            CommandText = sql
            Connection = conn
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return CInt(Run(Function(cmd) cmd.ExecuteNonQuery()))
        End Function

        ''' <summary>
        ''' Every row is read into a DataTable before the reader is returned. ODP.NET's reader
        ''' instead fetches rows from the server as Read is called.
        ''' </summary>
        Public Function ExecuteReader() As OracleDataReader
            Dim dtb As New DataTable
            Fill(dtb)
            Return New OracleDataReader(dtb)
        End Function

        Public Function ExecuteScalar() As Object
            Dim dtb As New DataTable
            Fill(dtb)
            If dtb.Rows.Count = 0 OrElse dtb.Columns.Count = 0 Then Return Nothing
            Return dtb.Rows(0)(0)
        End Function

        ''' <summary>
        ''' The body is empty, unlike ODP.NET's OracleCommand.Dispose, which releases the command's
        ''' resources. Each NpgsqlCommand here is created and disposed inside Run, so nothing is
        ''' held between calls.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>結果を表へ読み込む（列名は大文字）。読んだ行数を返す。</summary>
        Friend Function Fill(ByVal dtb As DataTable) As Integer
            Return CInt(Run(Function(cmd)
                                Using rdr As NpgsqlDataReader = cmd.ExecuteReader()
                                    Return LoadTable(rdr, dtb)
                                End Using
                            End Function))
        End Function

        ''' <summary>
        ''' 書き換えた SQL を実行する。トランザクション中は文ごとにセーブポイントを置き、
        ''' 失敗した文だけを取り消す（Oracle と同じく、トランザクションは続けられる）。
        ''' </summary>
        Private Function Run(ByVal fnc As Func(Of NpgsqlCommand, Object)) As Object
            If Connection Is Nothing Then
                Throw New InvalidOperationException("Connection が設定されていません。")
            End If
            ' Only CommandType.Text is accepted. A StoredProcedure command, which ODP.NET can run,
            ' throws NotSupportedException here.
            If CommandType <> CommandType.Text Then
                Throw New NotSupportedException("CommandType.Text のみ扱えます。")
            End If
            ' The command text is rewritten by OracleSql.ToPostgres on every run, whereas ODP.NET
            ' sends CommandText to the server unchanged.
            Dim strSQL As String = OracleSql.ToPostgres(CommandText)
            Using cmd As New NpgsqlCommand(strSQL, Connection.PgConnection())
                For Each prm As OracleParameter In Parameters.Items
                    cmd.Parameters.Add(ToPgParameter(prm))
                Next
                Dim trn As OracleTransaction = Connection.ActiveTransaction()
                If trn IsNot Nothing Then
                    cmd.Transaction = trn.mtrnPg
                    trn.mtrnPg.Save("ora_stmt")
                End If
                Try
                    Dim objRet As Object = fnc(cmd)
                    If trn IsNot Nothing Then trn.mtrnPg.Release("ora_stmt")
                    Return objRet
                Catch ex As NpgsqlException
                    If trn IsNot Nothing Then trn.mtrnPg.Rollback("ora_stmt")
                    Throw New OracleException(ex.Message & vbCrLf & "SQL: " & strSQL, ex)
                End Try
            End Using
        End Function

        ''' <summary>値は文字列にして型なし（unknown）で送り、型は PostgreSQL に決めさせる。</summary>
        Private Shared Function ToPgParameter(ByVal prm As OracleParameter) As NpgsqlParameter
            ' ODP.NET infers an OracleDbType from the .NET type of Value. Here that type is
            ' dropped, and the value reaches the server as text.
            Dim strName As String = If(prm.ParameterName, "").TrimStart(":"c)
            Dim pgp As New NpgsqlParameter(strName, NpgsqlDbType.Unknown)
            Dim objVal As Object = prm.Value
            If objVal Is Nothing OrElse IsDBNull(objVal) Then
                pgp.Value = DBNull.Value
            ElseIf TypeOf objVal Is String Then
                ' Oracle では空文字は NULL
                If CStr(objVal) = "" Then
                    pgp.Value = DBNull.Value
                Else
                    pgp.Value = CStr(objVal)
                End If
            ElseIf TypeOf objVal Is DateTime Then
                pgp.Value = CDate(objVal).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            ElseIf TypeOf objVal Is Boolean Then
                pgp.Value = If(CBool(objVal), "1", "0")
            Else
                pgp.Value = Convert.ToString(objVal, CultureInfo.InvariantCulture)
            End If
            Return pgp
        End Function

        ''' <summary>読み手の結果を表へ足す。列名は大文字、同じ名前が続けば 1, 2... を付ける。</summary>
        Private Shared Function LoadTable(ByVal rdr As NpgsqlDataReader, ByVal dtb As DataTable) As Integer
            Dim intCols(rdr.FieldCount - 1) As Integer
            Dim used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To rdr.FieldCount - 1
                Dim strName As String = rdr.GetName(i).ToUpperInvariant()
                If used.Contains(strName) Then
                    Dim n As Integer = 1
                    Do While used.Contains(strName & n.ToString)
                        n += 1
                    Loop
                    strName &= n.ToString
                End If
                used.Add(strName)
                If Not dtb.Columns.Contains(strName) Then
                    dtb.Columns.Add(strName, rdr.GetFieldType(i))
                End If
                intCols(i) = dtb.Columns.IndexOf(strName)
            Next
            Dim intCount As Integer = 0
            Dim objVals(rdr.FieldCount - 1) As Object
            Do While rdr.Read()
                rdr.GetValues(objVals)
                Dim row As DataRow = dtb.NewRow()
                For i As Integer = 0 To objVals.Length - 1
                    'Oracle の NUMBER と同じく、小数は末尾の 0 を持たない（8.00 → 8）
                    If TypeOf objVals(i) Is Decimal Then objVals(i) = CDec(objVals(i)) / 1.0000000000000000000000000000D
                    row(intCols(i)) = objVals(i)
                Next
                dtb.Rows.Add(row)
                intCount += 1
            Loop
            Return intCount
        End Function
    End Class

    ''' <summary>読み手。結果は実行時に全部読み込んであるので、同じ接続で次の SQL も流せる。</summary>
    Public Class OracleDataReader
        Implements IDisposable

        Private ReadOnly mdtb As DataTable
        Private mintRow As Integer = -1
        Private mblnClosed As Boolean = False

        Friend Sub New(ByVal dtb As DataTable)
            mdtb = dtb
        End Sub

        Public Function Read() As Boolean
            If mblnClosed Then Throw New InvalidOperationException("読み手は閉じています。")
            If mintRow < mdtb.Rows.Count Then mintRow += 1
            Return mintRow < mdtb.Rows.Count
        End Function

        Private ReadOnly Property CurrentRow As DataRow
            Get
                If mblnClosed Then Throw New InvalidOperationException("読み手は閉じています。")
                If mintRow < 0 OrElse mintRow >= mdtb.Rows.Count Then
                    Throw New InvalidOperationException("読み込んだ行がありません。")
                End If
                Return mdtb.Rows(mintRow)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return CurrentRow(GetOrdinal(name))
            End Get
        End Property

        Public Function GetOrdinal(ByVal name As String) As Integer
            Dim i As Integer = mdtb.Columns.IndexOf(name)
            If i < 0 Then Throw New IndexOutOfRangeException("列 " & name & " はありません。")
            Return i
        End Function

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return mblnClosed
            End Get
        End Property

        Public Sub Close()
            mblnClosed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    ''' <summary>表への読み込み</summary>
    Public Class OracleDataAdapter
        Implements IDisposable

        Private ReadOnly mcmd As OracleCommand

        Public Sub New(ByVal cmd As OracleCommand)
            mcmd = cmd
        End Sub

        ''' <summary>
        ''' The connection must already be open, because PgConnection throws otherwise.
        ''' DbDataAdapter.Fill in ADO.NET instead opens a closed connection itself and closes it
        ''' again afterwards.
        ''' </summary>
        Public Function Fill(ByVal table As DataTable) As Integer
            Return mcmd.Fill(table)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Oracle の SQL を PostgreSQL で通る形に書き換える。</summary>
    Friend Module OracleSql

        Private ReadOnly rgxOuterCol As New Regex("(\w+)\s*\.\s*(\w+)\s*\(\s*\+\s*\)", RegexOptions.Compiled)
        Private ReadOnly rgxOuterMark As New Regex("\(\s*\+\s*\)", RegexOptions.Compiled)
        Private ReadOnly rgxSysdate As New Regex("\bSYSDATE\b", RegexOptions.Compiled Or RegexOptions.IgnoreCase)
        Private ReadOnly rgxNextval As New Regex("\b(\w+)\s*\.\s*NEXTVAL\b", RegexOptions.Compiled Or RegexOptions.IgnoreCase)
        Private ReadOnly rgxSelect As New Regex("^\s*SELECT\b", RegexOptions.Compiled Or RegexOptions.IgnoreCase)
        Private ReadOnly rgxAliasRef As New Regex("(\w+)\s*\.\s*\w+", RegexOptions.Compiled)

        Public Function ToPostgres(ByVal strSQL As String) As String
            ' 文字列リテラルを退避してから書き換える
            Dim lstLit As New List(Of String)
            Dim strCode As String = MaskLiterals(If(strSQL, ""), lstLit)
            strCode = rgxSysdate.Replace(strCode, "LOCALTIMESTAMP(0)")
            strCode = rgxNextval.Replace(strCode, Function(m) "nextval('" & m.Groups(1).Value.ToLowerInvariant() & "')")
            If rgxOuterMark.IsMatch(strCode) Then
                strCode = RewriteOuterJoins(strCode)
            End If
            Return UnmaskLiterals(strCode, lstLit)
        End Function

        ''' <summary>括弧の中の副問い合わせを先に書き換え、残った (+) をこの段で書き換える</summary>
        Private Function RewriteOuterJoins(ByVal s As String) As String
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            Do While i < s.Length
                If s(i) = "("c Then
                    Dim intDepth As Integer = 0
                    Dim j As Integer = i
                    Do While j < s.Length
                        If s(j) = "("c Then intDepth += 1
                        If s(j) = ")"c Then intDepth -= 1
                        If intDepth = 0 Then Exit Do
                        j += 1
                    Loop
                    If j >= s.Length Then
                        sb.Append(s.Substring(i))
                        Exit Do
                    End If
                    Dim strInner As String = s.Substring(i + 1, j - i - 1)
                    If rgxSelect.IsMatch(strInner) AndAlso rgxOuterMark.IsMatch(strInner) Then
                        strInner = RewriteOuterJoins(strInner)
                    End If
                    sb.Append("("c).Append(strInner).Append(")"c)
                    i = j + 1
                Else
                    sb.Append(s(i))
                    i += 1
                End If
            Loop
            Dim strOut As String = sb.ToString
            If rgxOuterMark.IsMatch(strOut) Then strOut = RewriteOuterJoin(strOut)
            Return strOut
        End Function

        ''' <summary>'...' を \u0001番号\u0001 に置き換え、中身を lst に取っておく</summary>
        Private Function MaskLiterals(ByVal s As String, ByVal lst As List(Of String)) As String
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            Do While i < s.Length
                If s(i) = "'"c Then
                    Dim j As Integer = i + 1
                    Do While j < s.Length
                        If s(j) = "'"c Then
                            If j + 1 < s.Length AndAlso s(j + 1) = "'"c Then
                                j += 2
                                Continue Do
                            End If
                            Exit Do
                        End If
                        j += 1
                    Loop
                    lst.Add(s.Substring(i, Math.Min(j + 1, s.Length) - i))
                    sb.Append(ChrW(1)).Append((lst.Count - 1).ToString).Append(ChrW(1))
                    i = j + 1
                Else
                    sb.Append(s(i))
                    i += 1
                End If
            Loop
            Return sb.ToString
        End Function

        Private Function UnmaskLiterals(ByVal s As String, ByVal lst As List(Of String)) As String
            Return Regex.Replace(s, ChrW(1) & "(\d+)" & ChrW(1), Function(m) lst(CInt(m.Groups(1).Value)))
        End Function

        ''' <summary>括弧の外（深さ 0）で、語の境目にある keyword の位置（なければ -1）</summary>
        Private Function FindTopLevel(ByVal s As String, ByVal keyword As String, ByVal intStart As Integer) As Integer
            Dim intDepth As Integer = 0
            For i As Integer = intStart To s.Length - 1
                Dim c As Char = s(i)
                If c = "("c Then
                    intDepth += 1
                ElseIf c = ")"c Then
                    intDepth -= 1
                ElseIf intDepth = 0 AndAlso IsWordAt(s, i, keyword) Then
                    Return i
                End If
            Next
            Return -1
        End Function

        Private Function IsWordAt(ByVal s As String, ByVal i As Integer, ByVal word As String) As Boolean
            If i + word.Length > s.Length Then Return False
            If String.Compare(s, i, word, 0, word.Length, StringComparison.OrdinalIgnoreCase) <> 0 Then Return False
            If i > 0 AndAlso IsWordChar(s(i - 1)) Then Return False
            If i + word.Length < s.Length AndAlso IsWordChar(s(i + word.Length)) Then Return False
            Return True
        End Function

        Private Function IsWordChar(ByVal c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c
        End Function

        ''' <summary>深さ 0 の区切り（"," または AND）で分ける。BETWEEN x AND y の AND では分けない。</summary>
        Private Function SplitTopLevel(ByVal s As String, ByVal blnAnd As Boolean) As List(Of String)
            Dim lst As New List(Of String)
            Dim intDepth As Integer = 0
            Dim intFrom As Integer = 0
            Dim blnBetween As Boolean = False
            Dim i As Integer = 0
            Do While i < s.Length
                Dim c As Char = s(i)
                If c = "("c Then
                    intDepth += 1
                ElseIf c = ")"c Then
                    intDepth -= 1
                ElseIf intDepth = 0 Then
                    If Not blnAnd AndAlso c = ","c Then
                        lst.Add(s.Substring(intFrom, i - intFrom))
                        intFrom = i + 1
                    ElseIf blnAnd AndAlso IsWordAt(s, i, "BETWEEN") Then
                        blnBetween = True
                    ElseIf blnAnd AndAlso IsWordAt(s, i, "AND") Then
                        If blnBetween Then
                            blnBetween = False
                        Else
                            lst.Add(s.Substring(intFrom, i - intFrom))
                            intFrom = i + 3
                        End If
                    End If
                End If
                i += 1
            Loop
            lst.Add(s.Substring(intFrom))
            Return lst
        End Function

        ''' <summary>
        ''' SELECT ... FROM A, B, C WHERE ... A.X = B.X(+) ... を
        ''' SELECT ... FROM A CROSS JOIN C LEFT JOIN B ON (A.X = B.X) WHERE ... にする。
        ''' (+) の付いた条件は、その表の ON へ移す。
        ''' </summary>
        Private Function RewriteOuterJoin(ByVal s As String) As String
            Dim intFrom As Integer = FindTopLevel(s, "FROM", 0)
            If intFrom < 0 Then Return s
            Dim intWhere As Integer = FindTopLevel(s, "WHERE", intFrom)
            If intWhere < 0 Then Return s
            Dim intEnd As Integer = s.Length
            For Each strKey As String In New String() {"GROUP", "ORDER", "HAVING", "UNION", "FOR"}
                Dim k As Integer = FindTopLevel(s, strKey, intWhere)
                If k >= 0 AndAlso k < intEnd Then intEnd = k
            Next

            Dim strHead As String = s.Substring(0, intFrom)
            Dim strTables As String = s.Substring(intFrom + 4, intWhere - intFrom - 4)
            Dim strConds As String = s.Substring(intWhere + 5, intEnd - intWhere - 5)
            Dim strTail As String = s.Substring(intEnd)

            ' 表と別名
            Dim lstTable As New List(Of String)
            Dim lstAlias As New List(Of String)
            For Each strItem As String In SplitTopLevel(strTables, False)
                Dim strT As String = strItem.Trim
                If strT = "" Then Continue For
                Dim strWords() As String = strT.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                lstTable.Add(strT)
                lstAlias.Add(strWords(strWords.Length - 1).ToUpperInvariant())
            Next

            ' 条件を (+) の付いた表ごとに振り分ける
            Dim dicOn As New Dictionary(Of String, List(Of String))
            Dim lstWhere As New List(Of String)
            For Each strCond As String In SplitTopLevel(strConds, True)
                If strCond.Trim = "" Then Continue For
                Dim m As Match = rgxOuterCol.Match(strCond)
                If m.Success Then
                    Dim strAlias As String = m.Groups(1).Value.ToUpperInvariant()
                    If Not dicOn.ContainsKey(strAlias) Then dicOn(strAlias) = New List(Of String)
                    dicOn(strAlias).Add(rgxOuterMark.Replace(strCond, "").Trim)
                Else
                    lstWhere.Add(strCond.Trim)
                End If
            Next

            Dim sb As New StringBuilder
            sb.Append(strHead).Append("FROM ")
            Dim blnFirst As Boolean = True
            For i As Integer = 0 To lstTable.Count - 1
                If dicOn.ContainsKey(lstAlias(i)) Then Continue For
                If Not blnFirst Then sb.Append(" CROSS JOIN ")
                sb.Append(lstTable(i))
                blnFirst = False
            Next
            ' 外部結合の表は、ON が見る表が先に並ぶ順に（FROM の順を基本に）つなぐ
            Dim lstJoined As New HashSet(Of String)
            Dim lstLeft As New List(Of Integer)
            For i As Integer = 0 To lstTable.Count - 1
                If dicOn.ContainsKey(lstAlias(i)) Then
                    lstLeft.Add(i)
                Else
                    lstJoined.Add(lstAlias(i))
                End If
            Next
            Do While lstLeft.Count > 0
                Dim intPick As Integer = lstLeft(0)
                For Each i As Integer In lstLeft
                    Dim blnReady As Boolean = True
                    For Each strCond As String In dicOn(lstAlias(i))
                        For Each m As Match In rgxAliasRef.Matches(strCond)
                            Dim strRef As String = m.Groups(1).Value.ToUpperInvariant()
                            If strRef <> lstAlias(i) AndAlso lstAlias.Contains(strRef) AndAlso Not lstJoined.Contains(strRef) Then
                                blnReady = False
                            End If
                        Next
                    Next
                    If blnReady Then
                        intPick = i
                        Exit For
                    End If
                Next
                lstLeft.Remove(intPick)
                lstJoined.Add(lstAlias(intPick))
                sb.Append(" LEFT JOIN ").Append(lstTable(intPick))
                sb.Append(" ON (").Append(String.Join(" AND ", dicOn(lstAlias(intPick)))).Append(")")
            Loop
            If lstWhere.Count > 0 Then
                sb.Append(" WHERE ").Append(String.Join(" AND ", lstWhere))
            End If
            sb.Append(" ").Append(strTail)
            Return sb.ToString
        End Function
    End Module

End Namespace
