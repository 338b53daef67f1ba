' Stand-in for the Jet 4.0 / Excel 8.0 OleDb provider, which Mono does not have.
' It declares, in Namespace System.Data.OleDb, only the OleDbConnection, OleDbCommand and
' OleDbDataAdapter members the site calls (a type in the project's own source wins over the
' framework's type of the same name). Database files (.mdb names kept) are SQLite files opened
' through Mono.Data.Sqlite; the Jet SQL the code sends is translated to SQLite. A source whose
' connection string says "Extended Properties=Excel 8.0" is an .xls workbook read with the
' ExcelDataReader package (first row = column names). Values come back typed as Jet gives them:
' Int32, DateTime, Boolean and String, taken from the column types declared in the schema.
Option Strict Off

Namespace System.Data.OleDb

    ''' <summary>
    ''' This exception carries only a message and an inner exception. The framework's OleDbException
    ''' also exposes the provider's Errors collection and an ErrorCode.
    ''' </summary>
    Public Class OleDbException
        Inherits Global.System.Data.Common.DbException
        Public Sub New(ByVal message As String, Optional ByVal inner As Exception = Nothing)
            MyBase.New(message, inner)
        End Sub
    End Class

    ''' <summary>
    ''' Unlike the framework's OleDbConnection, this class has no State property and no Dispose, so
    ''' it cannot be used in a Using block.
    ''' </summary>
    Public Class OleDbConnection
        Public Property ConnectionString As String = ""
        Friend Db As Global.Mono.Data.Sqlite.SqliteConnection
        Friend ExcelPath As String
        Friend IsOpen As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>
        ''' The Provider keyword is never read here. Any string with a Data Source opens that file
        ''' with SQLite, or as a workbook when Extended Properties mention Excel, whereas the
        ''' framework class loads the provider the string names.
        ''' </summary>
        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("The connection is already open.")
            Dim path As String = Nothing
            Dim excel As Boolean = False
            For Each kv As KeyValuePair(Of String, String) In ParseConnectionString(ConnectionString)
                Select Case kv.Key.ToLowerInvariant()
                    Case "data source"
                        path = kv.Value
                    Case "extended properties"
                        excel = kv.Value.IndexOf("excel", StringComparison.OrdinalIgnoreCase) >= 0
                End Select
            Next
            If String.IsNullOrEmpty(path) Then Throw New InvalidOperationException("The ConnectionString has no Data Source.")
            If Global.System.IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\"c, "/"c)
            If Not Global.System.IO.File.Exists(path) Then
                Throw New OleDbException("Could not find file '" & path & "'.")
            End If
            If excel Then
                ExcelPath = path
            Else
                Dim b As New Global.Mono.Data.Sqlite.SqliteConnectionStringBuilder()
                b.DataSource = path
                Db = New Global.Mono.Data.Sqlite.SqliteConnection(b.ConnectionString)
                Db.Open()
            End If
            IsOpen = True
        End Sub

        Public Sub Close()
            If Db IsNot Nothing Then Db.Dispose()
            Db = Nothing
            ExcelPath = Nothing
            IsOpen = False
        End Sub

        ' Key=value pairs split at ";", a value may be quoted ("Excel 8.0;").
        Private Shared Function ParseConnectionString(ByVal cs As String) As List(Of KeyValuePair(Of String, String))
            Dim l As New List(Of KeyValuePair(Of String, String))
            Dim i As Integer = 0
            If cs Is Nothing Then Return l
            While i < cs.Length
                Dim eq As Integer = cs.IndexOf("="c, i)
                If eq < 0 Then Exit While
                Dim key As String = cs.Substring(i, eq - i).Trim(" "c, ";"c)
                i = eq + 1
                While i < cs.Length AndAlso cs(i) = " "c
                    i += 1
                End While
                Dim value As String
                Dim semi As Integer
                If i < cs.Length AndAlso (cs(i) = """"c OrElse cs(i) = "'"c) Then
                    Dim q As Integer = cs.IndexOf(cs(i), i + 1)
                    If q < 0 Then q = cs.Length
                    value = cs.Substring(i + 1, q - i - 1)
                    semi = cs.IndexOf(";"c, Math.Min(q + 1, cs.Length))
                Else
                    semi = cs.IndexOf(";"c, i)
                    value = cs.Substring(i, If(semi < 0, cs.Length, semi) - i).Trim()
                End If
                l.Add(New KeyValuePair(Of String, String)(key, value))
                i = If(semi < 0, cs.Length, semi + 1)
            End While
            Return l
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            Me.CommandText = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Me.CommandText = cmdText
            Me.Connection = connection
        End Sub

        Private Sub CheckOpen(ByVal what As String)
            If Connection Is Nothing OrElse Not Connection.IsOpen Then
                Throw New InvalidOperationException(what & " requires an open and available Connection. The connection's current state is closed.")
            End If
        End Sub

        Public Function ExecuteNonQuery() As Integer
            CheckOpen("ExecuteNonQuery")
            If Connection.Db Is Nothing Then Throw New OleDbException("Operation must use an updateable query.")
            Return JetEngine.NonQuery(Connection.Db, BoundText())
        End Function

        Public Function ExecuteScalar() As Object
            CheckOpen("ExecuteScalar")
            Dim rs As JetResult = RunSelect(False)
            If rs Is Nothing OrElse rs.Rows.Count = 0 OrElse rs.Names.Count = 0 Then Return Nothing
            Return rs.Rows(0)(0)
        End Function

        ' A SELECT gives its rows; any other statement is run and gives Nothing.
        Friend Function RunSelect(ByVal withTies As Boolean) As JetResult
            If Connection.Db Is Nothing Then Return ExcelSource.Query(Connection.ExcelPath, BoundText())
            Return JetEngine.Query(Connection.Db, BoundText(), withTies)
        End Function

        ' The text with each ? outside quotes replaced, in order, by its parameter as a literal.
        Private Function BoundText() As String
            If Parameters.Values.Count = 0 Then Return CommandText
            Dim sb As New Global.System.Text.StringBuilder()
            Dim quote As Char = Nothing
            Dim k As Integer = 0
            For Each c As Char In CommandText
                If quote <> Nothing Then
                    If c = quote Then quote = Nothing
                    sb.Append(c)
                ElseIf c = "?"c Then
                    Dim v As Object = Parameters.Values(k)
                    k += 1
                    If v Is Nothing OrElse TypeOf v Is DBNull Then
                        sb.Append("NULL")
                    ElseIf TypeOf v Is DateTime Then
                        sb.Append("'" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss", Global.System.Globalization.CultureInfo.InvariantCulture) & "'")
                    ElseIf TypeOf v Is Boolean Then
                        sb.Append(If(CBool(v), "-1", "0"))
                    ElseIf TypeOf v Is String OrElse TypeOf v Is Char Then
                        sb.Append("'" & v.ToString().Replace("'", "''") & "'")
                    Else
                        sb.Append(Convert.ToString(v, Global.System.Globalization.CultureInfo.InvariantCulture))
                    End If
                Else
                    If c = "'"c OrElse c = """"c OrElse c = "`"c Then quote = c
                    If c = "["c Then quote = "]"c
                    sb.Append(c)
                End If
            Next
            Return sb.ToString()
        End Function
    End Class

    ' Positional parameters (?), as Jet takes them; names are not used.
    Public Class OleDbParameterCollection
        Friend Values As New List(Of Object)

        ''' <summary>
        ''' The name is ignored, as OleDb also binds by position. Unlike the framework method, this
        ''' returns the value itself, not an OleDbParameter, and keeps no type, size or direction.
        ''' </summary>
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As Object
            Values.Add(value)
            Return value
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function

        ' Like DbDataAdapter.Fill: opens and closes a closed connection itself, adds the rows to the
        ' named table (made if missing, columns added by name), rows left Unchanged.
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            If SelectCommand Is Nothing OrElse SelectCommand.Connection Is Nothing Then
                Throw New InvalidOperationException("Fill: SelectCommand.Connection property has not been initialized.")
            End If
            Dim conn As OleDbConnection = SelectCommand.Connection
            Dim opened As Boolean = False
            If Not conn.IsOpen Then
                conn.Open()
                opened = True
            End If
            Dim rs As JetResult
            Try
                rs = SelectCommand.RunSelect(True)
            Finally
                If opened Then conn.Close()
            End Try
            If rs Is Nothing Then Return 0
            Dim dt As DataTable
            If dataSet.Tables.Contains(srcTable) Then
                dt = dataSet.Tables(srcTable)
            Else
                dt = dataSet.Tables.Add(srcTable)
            End If
            Dim map(rs.Names.Count - 1) As Integer
            Dim used As New List(Of String)
            For i As Integer = 0 To rs.Names.Count - 1
                Dim name As String = rs.Names(i)
                Dim k As Integer = 1
                While used.Contains(name.ToLowerInvariant())
                    name = rs.Names(i) & k.ToString()
                    k += 1
                End While
                used.Add(name.ToLowerInvariant())
                If Not dt.Columns.Contains(name) Then dt.Columns.Add(name, rs.Types(i))
                map(i) = dt.Columns(name).Ordinal
            Next
            dt.BeginLoadData()
            For Each row As Object() In rs.Rows
                Dim vals(dt.Columns.Count - 1) As Object
                For i As Integer = 0 To map.Length - 1
                    vals(map(i)) = row(i)
                Next
                dt.LoadDataRow(vals, True)
            Next
            dt.EndLoadData()
            Return rs.Rows.Count
        End Function
    End Class

    ' Column names, column types and rows of one result.
    Friend Class JetResult
        Public Names As New List(Of String)
        Public Types As New List(Of Type)
        Public Rows As New List(Of Object())
    End Class

    ' One token of Jet SQL; Text is its SQLite form, Name the bare identifier or string value.
    Friend Class JetToken
        Public Kind As Integer
        Public Text As String
        Public Name As String
        Public Sub New(ByVal kind As Integer, ByVal text As String, ByVal name As String)
            Me.Kind = kind
            Me.Text = text
            Me.Name = name
        End Sub
    End Class

    ' One Jet statement, tokenized and rewritten for SQLite.
    Friend Class JetStatement
        Public Const SPACE As Integer = 0, WORD As Integer = 1, IDENT As Integer = 2, STR As Integer = 3, NUM As Integer = 4, SYM As Integer = 5
        Public Toks As New List(Of JetToken)
        Public Verb As String = ""
        Public TopN As Integer = -1

        Public Sub New(ByVal sql As String)
            Tokenize(If(sql, ""))
            Rewrite()
        End Sub

        Public Shared Function Q(ByVal name As String) As String
            Return "`" & name.Replace("`", "``") & "`"
        End Function

        ''' <summary>
        ''' Jet's #...# date literals are not recognised here: # becomes a plain symbol and reaches
        ''' SQLite unchanged.
        ''' </summary>
        Private Sub Tokenize(ByVal s As String)
            Dim i As Integer = 0
            Dim n As Integer = s.Length
            While i < n
                Dim c As Char = s(i)
                Dim j As Integer = i + 1
                If Char.IsWhiteSpace(c) Then
                    While j < n AndAlso Char.IsWhiteSpace(s(j))
                        j += 1
                    End While
                    Toks.Add(New JetToken(SPACE, " ", Nothing))
                ElseIf c = "'"c OrElse c = """"c OrElse c = "["c OrElse c = "`"c Then
                    Dim close As Char = If(c = "["c, "]"c, c)
                    Dim sb As New Global.System.Text.StringBuilder()
                    While True
                        If j >= n Then Throw New OleDbException("Syntax error (missing closing " & close & ") in query expression '" & s & "'.")
                        If s(j) = close Then
                            If j + 1 < n AndAlso s(j + 1) = close Then
                                sb.Append(close)
                                j += 2
                                Continue While
                            End If
                            j += 1
                            Exit While
                        End If
                        sb.Append(s(j))
                        j += 1
                    End While
                    If c = "'"c OrElse c = """"c Then
                        Dim v As String = NormaliseDateText(sb.ToString())
                        Toks.Add(New JetToken(STR, "'" & v.Replace("'", "''") & "'", v))
                    Else
                        Toks.Add(New JetToken(IDENT, Q(sb.ToString()), sb.ToString()))
                    End If
                ElseIf Char.IsDigit(c) Then
                    While j < n AndAlso (Char.IsDigit(s(j)) OrElse s(j) = "."c)
                        j += 1
                    End While
                    Toks.Add(New JetToken(NUM, s.Substring(i, j - i), Nothing))
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse AscW(c) > 127 Then
                    While j < n AndAlso (Char.IsLetterOrDigit(s(j)) OrElse s(j) = "_"c OrElse s(j) = "$"c OrElse AscW(s(j)) > 127)
                        j += 1
                    End While
                    Dim w As String = s.Substring(i, j - i)
                    Toks.Add(New JetToken(WORD, w, w))
                Else
                    ' & passes through as a symbol. Jet uses it to join strings, while SQLite
                    ' reads it as bitwise AND, so a Jet concatenation gives a number here.
                    If j < n AndAlso "<>=!|".IndexOf(c) >= 0 AndAlso "<>=|".IndexOf(s(j)) >= 0 Then j += 1
                    Toks.Add(New JetToken(SYM, s.Substring(i, j - i), Nothing))
                End If
                i = j
            End While
        End Sub

        ' A quoted value that is a date with a time (e.g. Now.ToString in any culture) is stored
        ' as yyyy-MM-dd HH:mm:ss, so date columns sort and read back alike.
        Private Shared Function NormaliseDateText(ByVal v As String) As String
            If v.Length > 40 OrElse Not Global.System.Text.RegularExpressions.Regex.IsMatch(v, "^\d{1,4}[-/.]\d{1,2}[-/.]\d{1,4}\s.*\d:\d\d") Then Return v
            Dim d As DateTime
            If DateTime.TryParse(v, Global.System.Globalization.CultureInfo.CurrentCulture, Global.System.Globalization.DateTimeStyles.None, d) _
               OrElse DateTime.TryParse(v, Global.System.Globalization.CultureInfo.InvariantCulture, Global.System.Globalization.DateTimeStyles.None, d) Then
                Return d.ToString("yyyy-MM-dd HH:mm:ss", Global.System.Globalization.CultureInfo.InvariantCulture)
            End If
            Return v
        End Function

        Public Function NextSig(ByVal i As Integer) As Integer
            For k As Integer = i + 1 To Toks.Count - 1
                If Toks(k).Kind <> SPACE Then Return k
            Next
            Return -1
        End Function

        Public Function IsWord(ByVal i As Integer, ByVal w As String) As Boolean
            Return i >= 0 AndAlso i < Toks.Count AndAlso Toks(i).Kind = WORD AndAlso String.Equals(Toks(i).Name, w, StringComparison.OrdinalIgnoreCase)
        End Function

        ' Index of the ")" closing the "(" at i.
        Public Function CloseParen(ByVal i As Integer) As Integer
            Dim depth As Integer = 0
            For k As Integer = i To Toks.Count - 1
                If Toks(k).Kind = SYM Then
                    If Toks(k).Text = "(" Then depth += 1
                    If Toks(k).Text = ")" Then
                        depth -= 1
                        If depth = 0 Then Return k
                    End If
                End If
            Next
            Throw New OleDbException("Syntax error (missing operator) in query expression.")
        End Function

        ' Index of a word at parenthesis depth 0, from position start.
        Public Function FindTop(ByVal w As String, Optional ByVal start As Integer = 0) As Integer
            Dim depth As Integer = 0
            For k As Integer = start To Toks.Count - 1
                If Toks(k).Kind = SYM AndAlso Toks(k).Text = "(" Then depth += 1
                If Toks(k).Kind = SYM AndAlso Toks(k).Text = ")" Then depth -= 1
                If depth = 0 AndAlso IsWord(k, w) Then Return k
            Next
            Return -1
        End Function

        ' Token ranges between depth-0 commas, from..to inclusive.
        Public Function SplitTop(ByVal from As Integer, ByVal upto As Integer) As List(Of Integer())
            Dim l As New List(Of Integer())
            Dim depth As Integer = 0
            Dim st As Integer = from
            For k As Integer = from To upto
                If Toks(k).Kind = SYM AndAlso Toks(k).Text = "(" Then depth += 1
                If Toks(k).Kind = SYM AndAlso Toks(k).Text = ")" Then depth -= 1
                If depth = 0 AndAlso Toks(k).Kind = SYM AndAlso Toks(k).Text = "," Then
                    l.Add(New Integer() {st, k - 1})
                    st = k + 1
                End If
            Next
            l.Add(New Integer() {st, upto})
            Return l
        End Function

        Public Function Text(Optional ByVal from As Integer = 0, Optional ByVal upto As Integer = -1) As String
            If upto < 0 Then upto = Toks.Count - 1
            Dim sb As New Global.System.Text.StringBuilder()
            For k As Integer = from To upto
                sb.Append(Toks(k).Text)
            Next
            Return sb.ToString().Trim()
        End Function

        ' true/false -> -1/0, now() -> local time, left(x,n) -> substr(x,1,n),
        ' trim(x) compares without case as Jet does, select top N -> TopN.
        Private Sub Rewrite()
            For i As Integer = 0 To Toks.Count - 1
                Dim t As JetToken = Toks(i)
                If t.Kind <> WORD Then Continue For
                Dim nx As Integer = NextSig(i)
                Dim isCall As Boolean = nx >= 0 AndAlso Toks(nx).Kind = SYM AndAlso Toks(nx).Text = "("
                Select Case t.Name.ToLowerInvariant()
                    Case "true"
                        If Not isCall Then t.Kind = NUM : t.Text = "-1"
                    Case "false"
                        If Not isCall Then t.Kind = NUM : t.Text = "0"
                    Case "now"
                        If isCall Then
                            Dim cp As Integer = CloseParen(nx)
                            ' Used directly in a select list, now() comes back as a String here,
                            ' because expression columns take their type from the values. Jet
                            ' gives a Date.
                            t.Text = "datetime('now','localtime')"
                            For k As Integer = i + 1 To cp
                                Toks(k).Text = ""
                            Next
                        End If
                    Case "left"
                        If isCall Then
                            Dim cp As Integer = CloseParen(nx)
                            Dim parts As List(Of Integer()) = SplitTop(nx + 1, cp - 1)
                            If parts.Count = 2 Then
                                t.Text = "substr"
                                Toks(parts(0)(1) + 1).Text = ",1,"
                            End If
                        End If
                    Case "trim"
                        If isCall Then
                            Dim cp As Integer = CloseParen(nx)
                            ' Jet compares text without case everywhere. Here, only trim(...)
                            ' results and columns added through ALTER TABLE get COLLATE NOCASE;
                            ' other text comparisons follow each column's SQLite collation.
                            Toks(cp).Text = ") COLLATE NOCASE"
                        End If
                End Select
            Next
            Dim f As Integer = NextSig(-1)
            If f >= 0 AndAlso Toks(f).Kind = WORD Then Verb = Toks(f).Name.ToLowerInvariant()
            If Verb = "select" Then
                Dim k As Integer = NextSig(f)
                If IsWord(k, "distinct") OrElse IsWord(k, "distinctrow") OrElse IsWord(k, "all") Then
                    If Not IsWord(k, "all") Then Toks(k).Text = "distinct"
                    k = NextSig(k)
                End If
                Dim nn As Integer = NextSig(k)
                ' TOP n PERCENT is read as TOP n, and the word PERCENT stays in the SQL sent to
                ' SQLite; Jet instead returns that share of the rows.
                If IsWord(k, "top") AndAlso nn >= 0 AndAlso Toks(nn).Kind = NUM Then
                    TopN = CInt(Val(Toks(nn).Text))
                    Toks(k).Text = ""
                    Toks(nn).Text = ""
                End If
            End If
        End Sub

        Public Function SqlWithLimit() As String
            Return Text() & If(TopN >= 0, " LIMIT " & TopN.ToString(), "")
        End Function

        ' For TOP N with ORDER BY: no LIMIT, the ORDER BY terms added as hidden last columns so the
        ' reader can keep the rows tied with the Nth one, as Jet does.
        Public Function SqlWithKeys(ByRef keys As Integer) As String
            keys = 0
            Dim fr As Integer = FindTop("from")
            Dim ob As Integer = FindTop("order")
            If TopN < 0 OrElse fr < 0 OrElse ob < 0 OrElse Not IsWord(NextSig(ob), "by") Then Return SqlWithLimit()
            Dim extra As String = ""
            Dim by As Integer = NextSig(ob)
            For Each p As Integer() In SplitTop(by + 1, Toks.Count - 1)
                Dim e As Integer = p(1)
                While e >= p(0) AndAlso Toks(e).Kind = SPACE
                    e -= 1
                End While
                If IsWord(e, "asc") OrElse IsWord(e, "desc") Then e -= 1
                If e < p(0) Then Return SqlWithLimit()
                extra &= ", (" & Text(p(0), e) & ") AS " & Q("__jetkey" & keys.ToString())
                keys += 1
            Next
            Return Text(0, fr - 1) & extra & " " & Text(fr)
        End Function
    End Class

    ' Runs translated Jet statements on a SQLite connection.
    Friend Class JetEngine

        Public Shared Function Query(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal sql As String, ByVal withTies As Boolean) As JetResult
            Dim st As New JetStatement(sql)
            If st.Verb <> "select" OrElse st.FindTop("into") >= 0 Then
                NonQuery(db, sql)
                Return Nothing
            End If
            Try
                Dim keys As Integer = 0
                Dim text As String = If(withTies, st.SqlWithKeys(keys), st.SqlWithLimit())
                If keys > 0 Then
                    Try
                        Return Read(db, text, keys, st.TopN)
                    Catch ex As Global.Mono.Data.Sqlite.SqliteException
                        ' e.g. an ORDER BY naming an output alias: plain LIMIT then.
                    End Try
                End If
                ' This fallback keeps only the first N rows and drops the rows tied with the Nth
                ' one, which Jet would also return.
                Return Read(db, st.SqlWithLimit(), 0, st.TopN)
            Catch ex As Global.Mono.Data.Sqlite.SqliteException
                Throw New OleDbException(Clean(ex.Message), ex)
            End Try
        End Function

        Public Shared Function NonQuery(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal sql As String) As Integer
            Dim st As New JetStatement(sql)
            Try
                Select Case st.Verb
                    Case "select"
                        If st.FindTop("into") >= 0 Then Return SelectInto(db, st)
                        Read(db, st.SqlWithLimit(), 0, 0)
                        Return -1
                    Case "alter"
                        Return Alter(db, st)
                    Case "insert", "update", "delete"
                        Dim n As Integer = Exec(db, st.SqlWithLimit())
                        If n > 0 AndAlso st.Verb <> "delete" Then
                            Dim t As Integer = st.NextSig(st.NextSig(-1))
                            If st.Verb = "insert" Then t = st.NextSig(t)
                            If t >= 0 AndAlso (st.Toks(t).Kind = JetStatement.WORD OrElse st.Toks(t).Kind = JetStatement.IDENT) Then
                                NormaliseYesNo(db, st.Toks(t).Name)
                            End If
                        End If
                        Return n
                    Case Else
                        Exec(db, st.SqlWithLimit())
                        Return 0
                End Select
            Catch ex As Global.Mono.Data.Sqlite.SqliteException
                Throw New OleDbException(Clean(ex.Message), ex)
            End Try
        End Function

        Private Shared Function Clean(ByVal m As String) As String
            Return m.Replace(vbCr, " ").Replace(vbLf, " ")
        End Function

        Private Shared Function Exec(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal sql As String) As Integer
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = db.CreateCommand()
                cmd.CommandText = sql
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ' Reads a SELECT; the last keys columns are hidden ORDER BY terms used for TOP ties.
        Private Shared Function Read(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal sql As String, ByVal keys As Integer, ByVal topN As Integer) As JetResult
            Dim rs As New JetResult()
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = db.CreateCommand()
                cmd.CommandText = sql
                Using r As Global.Mono.Data.Sqlite.SqliteDataReader = cmd.ExecuteReader()
                    Dim all As Integer = r.FieldCount
                    Dim n As Integer = all - keys
                    Dim kinds(all - 1) As Type
                    For i As Integer = 0 To all - 1
                        kinds(i) = KindOf(r.GetDataTypeName(i))
                        If i < n Then
                            rs.Names.Add(r.GetName(i))
                            rs.Types.Add(kinds(i))
                        End If
                    Next
                    Dim last As Object() = Nothing
                    While r.Read()
                        Dim vals(all - 1) As Object
                        For i As Integer = 0 To all - 1
                            vals(i) = ReadValue(r, i, kinds(i))
                        Next
                        If topN >= 0 AndAlso rs.Rows.Count >= topN Then
                            If keys = 0 OrElse last Is Nothing OrElse Not SameKeys(vals, last, n) Then Exit While
                        End If
                        Dim row(n - 1) As Object
                        Array.Copy(vals, row, n)
                        rs.Rows.Add(row)
                        If rs.Rows.Count = topN Then last = vals
                    End While
                End Using
            End Using
            ' Expression columns have no declared type: take it from the values.
            For i As Integer = 0 To rs.Types.Count - 1
                If rs.Types(i) IsNot Nothing Then Continue For
                Dim t As Type = Nothing
                For Each row As Object() In rs.Rows
                    If row(i) Is DBNull.Value Then Continue For
                    If t Is Nothing Then
                        t = row(i).GetType()
                    ElseIf t IsNot row(i).GetType() Then
                        t = GetType(String)
                    End If
                Next
                If t Is Nothing Then t = GetType(String)
                rs.Types(i) = t
                If t Is GetType(String) Then
                    For Each row As Object() In rs.Rows
                        If row(i) IsNot DBNull.Value Then row(i) = Convert.ToString(row(i), Global.System.Globalization.CultureInfo.InvariantCulture)
                    Next
                End If
            Next
            Return rs
        End Function

        Private Shared Function SameKeys(ByVal a As Object(), ByVal b As Object(), ByVal from As Integer) As Boolean
            For k As Integer = from To a.Length - 1
                If TypeOf a(k) Is String AndAlso TypeOf b(k) Is String Then
                    If Not String.Equals(CStr(a(k)), CStr(b(k)), StringComparison.OrdinalIgnoreCase) Then Return False
                ElseIf Not Object.Equals(a(k), b(k)) Then
                    Return False
                End If
            Next
            Return True
        End Function

        ' The .NET type Jet gives for a declared column type; Nothing for an expression.
        Friend Shared Function KindOf(ByVal decl As String) As Type
            Dim d As String = If(decl, "").ToUpperInvariant()
            If d = "" Then Return Nothing
            If d.Contains("BIT") OrElse d.Contains("BOOL") OrElse d.Contains("YESNO") OrElse d.Contains("LOGICAL") Then Return GetType(Boolean)
            If d.Contains("DATE") OrElse d.Contains("TIME") Then Return GetType(DateTime)
            If d.Contains("INT") OrElse d.Contains("COUNTER") OrElse d = "LONG" OrElse d.Contains("AUTOINCREMENT") Then Return GetType(Integer)
            If d.Contains("REAL") OrElse d.Contains("FLOA") OrElse d.Contains("DOUB") OrElse d.Contains("NUM") OrElse d.Contains("DEC") OrElse d.Contains("CURRENCY") OrElse d.Contains("SINGLE") Then Return GetType(Double)
            Return GetType(String)
        End Function

        Private Shared Function ReadValue(ByVal r As Global.Mono.Data.Sqlite.SqliteDataReader, ByVal i As Integer, ByVal kind As Type) As Object
            If r.IsDBNull(i) Then Return DBNull.Value
            If kind Is GetType(DateTime) Then
                Dim s As String = Nothing
                Try
                    s = r.GetString(i)
                Catch
                End Try
                If s IsNot Nothing Then Return ParseDate(s)
                Try
                    Return DateTime.FromOADate(r.GetDouble(i))
                Catch
                    Return DBNull.Value
                End Try
            End If
            Dim v As Object
            Try
                v = r.GetValue(i)
            Catch
                v = r.GetString(i)
            End Try
            If kind Is Nothing Then
                If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
                Return v
            End If
            If kind Is GetType(String) Then Return Convert.ToString(v, Global.System.Globalization.CultureInfo.InvariantCulture)
            Try
                Return Convert.ChangeType(v, kind, Global.System.Globalization.CultureInfo.InvariantCulture)
            Catch
                Return v
            End Try
        End Function

        Private Shared Function ParseDate(ByVal s As String) As Object
            Dim d As DateTime
            Dim inv As Global.System.Globalization.CultureInfo = Global.System.Globalization.CultureInfo.InvariantCulture
            Dim iso As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm", "yyyy-MM-dd"}
            If DateTime.TryParseExact(s, iso, inv, Global.System.Globalization.DateTimeStyles.None, d) Then Return d
            If DateTime.TryParse(s, Global.System.Globalization.CultureInfo.CurrentCulture, Global.System.Globalization.DateTimeStyles.None, d) Then Return d
            If DateTime.TryParse(s, inv, Global.System.Globalization.DateTimeStyles.None, d) Then Return d
            Return DBNull.Value
        End Function

        ' Jet keeps a Yes/No value as 0 or -1: any other non-zero value written becomes -1, so
        ' "x=true" (translated to x=-1) finds it.
        Private Shared Sub NormaliseYesNo(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal table As String)
            For Each c As String() In Columns(db, table)
                If KindOf(c(1)) Is GetType(Boolean) Then
                    Dim q As String = JetStatement.Q(c(0))
                    Exec(db, "UPDATE " & JetStatement.Q(table) & " SET " & q & "=-1 WHERE " & q & "<>0 AND " & q & "<>-1")
                End If
            Next
        End Sub

        ' {name, declared type} of each column of a table.
        Private Shared Function Columns(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal table As String) As List(Of String())
            Dim l As New List(Of String())
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = db.CreateCommand()
                cmd.CommandText = "PRAGMA table_info(" & JetStatement.Q(table) & ")"
                Using r As Global.Mono.Data.Sqlite.SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        l.Add(New String() {Convert.ToString(r.GetValue(1)), Convert.ToString(r.GetValue(2))})
                    End While
                End Using
            End Using
            Return l
        End Function

        Private Shared Function CreateSql(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal table As String) As String
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = db.CreateCommand()
                cmd.CommandText = "SELECT sql FROM sqlite_master WHERE type='table' AND name=" & "'" & table.Replace("'", "''") & "' COLLATE NOCASE"
                Dim o As Object = cmd.ExecuteScalar()
                If o Is Nothing OrElse o Is DBNull.Value Then
                    Throw New OleDbException("The Microsoft Jet database engine cannot find the input table or query '" & table & "'.")
                End If
                Return CStr(o)
            End Using
        End Function

        ' CREATE TABLE sql with the table renamed.
        Private Shared Function Renamed(ByVal create As String, ByVal newName As String) As String
            Return Global.System.Text.RegularExpressions.Regex.Replace(create,
                "^\s*CREATE\s+TABLE\s+(""(?:[^""]|"""")*""|\[[^\]]*\]|`(?:[^`]|``)*`|'(?:[^']|'')*'|[^\s(]+)",
                "CREATE TABLE " & JetStatement.Q(newName).Replace("$", "$$"),
                Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function

        Private Shared Function Seq(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal table As String) As Long
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = db.CreateCommand()
                cmd.CommandText = "SELECT seq FROM sqlite_sequence WHERE name='" & table.Replace("'", "''") & "' COLLATE NOCASE"
                Try
                    Dim o As Object = cmd.ExecuteScalar()
                    If o Is Nothing OrElse o Is DBNull.Value Then Return 0
                    Return Convert.ToInt64(o)
                Catch ex As Global.Mono.Data.Sqlite.SqliteException
                    Return 0
                End Try
            End Using
        End Function

        ' select * into new from old [where ...]: a table like old (column types, autonumber id and
        ' defaults kept), then its rows copied. Returns the rows copied.
        Private Shared Function SelectInto(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal st As JetStatement) As Integer
            Dim into As Integer = st.FindTop("into")
            Dim target As Integer = st.NextSig(into)
            Dim fr As Integer = st.FindTop("from")
            If target < 0 OrElse fr < 0 Then Throw New OleDbException("Syntax error in SELECT INTO statement.")
            Dim newName As String = st.Toks(target).Name
            Dim list As String = st.Text(st.NextSig(st.NextSig(-1)), into - 1)
            Using tx As Global.Mono.Data.Sqlite.SqliteTransaction = db.BeginTransaction()
                Dim n As Integer
                If list = "*" Then
                    Exec(db, Renamed(CreateSql(db, st.Toks(st.NextSig(fr)).Name), newName))
                    n = Exec(db, "INSERT INTO " & JetStatement.Q(newName) & " SELECT * " & st.Text(fr))
                Else
                    Exec(db, "CREATE TABLE " & JetStatement.Q(newName) & " AS SELECT " & list & " " & st.Text(fr))
                    n = CInt(Val(Convert.ToString(ScalarOf(db, "SELECT count(*) FROM " & JetStatement.Q(newName)))))
                End If
                tx.Commit()
                Return n
            End Using
        End Function

        Private Shared Function ScalarOf(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal sql As String) As Object
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = db.CreateCommand()
                cmd.CommandText = sql
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ' A column definition "name type [DEFAULT x]" from Jet DDL tokens; text columns compare
        ' without case, a default that is not a plain literal is put in parentheses.
        Private Shared Function ColumnDef(ByVal st As JetStatement, ByVal from As Integer, ByVal upto As Integer) As String
            Dim nm As Integer = st.NextSig(from - 1)
            If nm < 0 OrElse nm > upto Then Throw New OleDbException("Syntax error in field definition.")
            Dim df As Integer = -1
            For k As Integer = nm + 1 To upto
                If st.IsWord(k, "default") Then df = k : Exit For
            Next
            Dim typ As String = If(df < 0, st.Text(nm + 1, upto), st.Text(nm + 1, df - 1))
            Dim def As String = JetStatement.Q(st.Toks(nm).Name) & " " & typ
            Dim u As String = typ.ToUpperInvariant()
            If u.Contains("TEXT") OrElse u.Contains("CHAR") OrElse u.Contains("MEMO") OrElse u.Contains("STRING") Then def &= " COLLATE NOCASE"
            If df >= 0 Then
                Dim v As String = st.Text(df + 1, upto)
                If Global.System.Text.RegularExpressions.Regex.IsMatch(v, "^(-?[0-9.]+|'([^']|'')*'|NULL)$", Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    def &= " DEFAULT " & v
                Else
                    def &= " DEFAULT (" & v & ")"
                End If
            End If
            Return def
        End Function

        ' The comma-separated parts of a CREATE TABLE body (quotes and parentheses respected).
        Private Shared Function SplitDefs(ByVal body As String) As List(Of String)
            Dim l As New List(Of String)
            Dim depth As Integer = 0
            Dim quote As Char = Nothing
            Dim st As Integer = 0
            For i As Integer = 0 To body.Length - 1
                Dim c As Char = body(i)
                If quote <> Nothing Then
                    If c = quote Then quote = Nothing
                ElseIf c = "'"c OrElse c = """"c OrElse c = "`"c Then
                    quote = c
                ElseIf c = "["c Then
                    quote = "]"c
                ElseIf c = "("c Then
                    depth += 1
                ElseIf c = ")"c Then
                    depth -= 1
                ElseIf c = ","c AndAlso depth = 0 Then
                    l.Add(body.Substring(st, i - st))
                    st = i + 1
                End If
            Next
            l.Add(body.Substring(st))
            Return l
        End Function

        ' The column name a column definition starts with.
        Private Shared Function DefName(ByVal def As String) As String
            Dim m As Global.System.Text.RegularExpressions.Match = Global.System.Text.RegularExpressions.Regex.Match(def, "^\s*(?:""((?:[^""]|"""")*)""|\[([^\]]*)\]|`((?:[^`]|``)*)`|([^\s(]+))")
            If m.Groups(1).Success Then Return m.Groups(1).Value.Replace("""""", """")
            If m.Groups(2).Success Then Return m.Groups(2).Value
            If m.Groups(3).Success Then Return m.Groups(3).Value.Replace("``", "`")
            Return m.Groups(4).Value
        End Function

        ' alter table t add [column] a type [DEFAULT x], b ...  -> one ADD COLUMN each (Jet's 255
        ' field limit kept); alter table t alter column c type [DEFAULT x] -> table rebuilt with
        ' that column's new definition; alter table t drop [column] c.
        Private Shared Function Alter(ByVal db As Global.Mono.Data.Sqlite.SqliteConnection, ByVal st As JetStatement) As Integer
            Dim k As Integer = st.NextSig(st.NextSig(-1))
            If Not st.IsWord(k, "table") Then Exec(db, st.SqlWithLimit()) : Return 0
            Dim tk As Integer = st.NextSig(k)
            Dim table As String = st.Toks(tk).Name
            Dim op As Integer = st.NextSig(tk)
            Dim body As Integer = st.NextSig(op)
            If st.IsWord(body, "column") Then body = st.NextSig(body)
            If body < 0 Then Throw New OleDbException("Syntax error in ALTER TABLE statement.")
            Using tx As Global.Mono.Data.Sqlite.SqliteTransaction = db.BeginTransaction()
                If st.IsWord(op, "add") Then
                    Dim parts As List(Of Integer()) = st.SplitTop(body, st.Toks.Count - 1)
                    If Columns(db, table).Count + parts.Count > 255 Then Throw New OleDbException("Too many fields defined.")
                    For Each p As Integer() In parts
                        Exec(db, "ALTER TABLE " & JetStatement.Q(table) & " ADD COLUMN " & ColumnDef(st, p(0), p(1)))
                    Next
                ElseIf st.IsWord(op, "alter") Then
                    Dim colName As String = st.Toks(body).Name
                    Dim newDef As String = ColumnDef(st, body, st.Toks.Count - 1)
                    Dim create As String = CreateSql(db, table)
                    Dim open As Integer = create.IndexOf("("c)
                    Dim close As Integer = create.LastIndexOf(")"c)
                    Dim found As Boolean = False
                    Dim sb As New Global.System.Text.StringBuilder()
                    For Each d As String In SplitDefs(create.Substring(open + 1, close - open - 1))
                        If sb.Length > 0 Then sb.Append(", ")
                        If String.Equals(DefName(d), colName, StringComparison.OrdinalIgnoreCase) Then
                            sb.Append(newDef)
                            found = True
                        Else
                            sb.Append(d.Trim())
                        End If
                    Next
                    If Not found Then Throw New OleDbException("Field '" & colName & "' does not exist in table '" & table & "'.")
                    Dim oldSeq As Long = Seq(db, table)
                    Dim tmp As String = "__jet_rebuild"
                    Exec(db, "CREATE TABLE " & JetStatement.Q(tmp) & " (" & sb.ToString() & ")")
                    Exec(db, "INSERT INTO " & JetStatement.Q(tmp) & " SELECT * FROM " & JetStatement.Q(table))
                    Exec(db, "DROP TABLE " & JetStatement.Q(table))
                    Exec(db, "ALTER TABLE " & JetStatement.Q(tmp) & " RENAME TO " & JetStatement.Q(table))
                    If oldSeq > 0 Then
                        Exec(db, "UPDATE sqlite_sequence SET seq=max(seq," & oldSeq.ToString() & ") WHERE name='" & table.Replace("'", "''") & "'")
                    End If
                Else
                    Exec(db, st.SqlWithLimit())
                End If
                tx.Commit()
            End Using
            Return 0
        End Function
    End Class

    ' Reads "select * from [sheetN$] [order by col [asc|desc], ...]" from an .xls/.xlsx workbook.
    Friend Class ExcelSource

        Public Shared Function Query(ByVal path As String, ByVal sql As String) As JetResult
            Dim m As Global.System.Text.RegularExpressions.Match = Global.System.Text.RegularExpressions.Regex.Match(If(sql, ""),
                "^\s*select\s+\*\s+from\s+\[([^\]]+?)\$\]\s*(?:order\s+by\s+(.+?))?\s*;?\s*$",
                Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase Or Global.System.Text.RegularExpressions.RegexOptions.Singleline)
            ' Only this one statement shape is read from a workbook, and anything else throws. The
            ' Jet Excel driver also accepts column lists, WHERE clauses and other SQL.
            If Not m.Success Then Throw New OleDbException("Only SELECT * FROM [sheet$] [ORDER BY ...] is supported on an Excel source.")
            Dim sheetName As String = m.Groups(1).Value
            Dim names As New List(Of String)
            Dim sheets As New List(Of List(Of Object()))
            Using fs As New Global.System.IO.FileStream(path, Global.System.IO.FileMode.Open, Global.System.IO.FileAccess.Read, Global.System.IO.FileShare.ReadWrite)
                Using rd As Global.ExcelDataReader.IExcelDataReader = Global.ExcelDataReader.ExcelReaderFactory.CreateReader(fs)
                    Do
                        Dim rows As New List(Of Object())
                        While rd.Read()
                            Dim a(rd.FieldCount - 1) As Object
                            For i As Integer = 0 To rd.FieldCount - 1
                                a(i) = rd.GetValue(i)
                            Next
                            rows.Add(a)
                        End While
                        names.Add(rd.Name)
                        sheets.Add(rows)
                    Loop While rd.NextResult()
                End Using
            End Using
            ' The sheet of that name; failing that "sheetN" is the Nth sheet.
            Dim idx As Integer = names.FindIndex(Function(x) String.Equals(x, sheetName, StringComparison.OrdinalIgnoreCase))
            ' Falling back from a name like sheet2 to the second sheet by position is a rule of
            ' this stub only. Jet finds a sheet by its name.
            If idx < 0 Then
                Dim nm As Global.System.Text.RegularExpressions.Match = Global.System.Text.RegularExpressions.Regex.Match(sheetName, "^sheet(\d+)$", Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If nm.Success AndAlso CInt(nm.Groups(1).Value) >= 1 AndAlso CInt(nm.Groups(1).Value) <= sheets.Count Then idx = CInt(nm.Groups(1).Value) - 1
            End If
            If idx < 0 Then Throw New OleDbException("The Microsoft Jet database engine could not find the object '" & sheetName & "$'.")
            Dim data As List(Of Object()) = sheets(idx)
            Dim rs As New JetResult()
            Dim width As Integer = 0
            For Each a As Object() In data
                width = Math.Max(width, a.Length)
            Next
            Dim body As New List(Of Object())
            For r As Integer = 1 To data.Count - 1
                Dim row(width - 1) As Object
                Dim empty As Boolean = True
                For c As Integer = 0 To width - 1
                    Dim v As Object = If(c < data(r).Length, data(r)(c), Nothing)
                    If v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then
                        row(c) = DBNull.Value
                    Else
                        If TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then v = Convert.ToDouble(v)
                        row(c) = v
                        empty = False
                    End If
                Next
                If Not empty Then body.Add(row)
            Next
            Dim keep As New List(Of Integer)
            For c As Integer = 0 To width - 1
                Dim h As Object = If(data.Count > 0 AndAlso c < data(0).Length, data(0)(c), Nothing)
                Dim hs As String = If(h Is Nothing, "", Convert.ToString(h, Global.System.Globalization.CultureInfo.InvariantCulture))
                Dim t As Type = Nothing
                For Each row As Object() In body
                    If row(c) Is DBNull.Value Then Continue For
                    If t Is Nothing Then
                        t = row(c).GetType()
                    ElseIf t IsNot row(c).GetType() Then
                        t = GetType(String)
                    End If
                Next
                If hs = "" AndAlso t Is Nothing Then Continue For
                If hs = "" Then hs = "F" & (c + 1).ToString()
                Dim name As String = hs
                Dim k As Integer = 1
                While rs.Names.Exists(Function(x) String.Equals(x, name, StringComparison.OrdinalIgnoreCase))
                    name = hs & k.ToString()
                    k += 1
                End While
                rs.Names.Add(name)
                rs.Types.Add(If(t, GetType(String)))
                keep.Add(c)
            Next
            For Each row As Object() In body
                Dim o(keep.Count - 1) As Object
                For i As Integer = 0 To keep.Count - 1
                    Dim v As Object = row(keep(i))
                    If rs.Types(i) Is GetType(String) AndAlso v IsNot DBNull.Value Then v = Convert.ToString(v, Global.System.Globalization.CultureInfo.CurrentCulture)
                    o(i) = v
                Next
                rs.Rows.Add(o)
            Next
            If m.Groups(2).Success Then Sort(rs, m.Groups(2).Value)
            Return rs
        End Function

        Private Shared Sub Sort(ByVal rs As JetResult, ByVal orderBy As String)
            Dim cols As New List(Of Integer)
            Dim desc As New List(Of Boolean)
            For Each term As String In orderBy.Split(","c)
                Dim tm As Global.System.Text.RegularExpressions.Match = Global.System.Text.RegularExpressions.Regex.Match(term.Trim(), "^\[?(.+?)\]?(?:\s+(asc|desc))?$", Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                Dim nm As String = tm.Groups(1).Value
                Dim ci As Integer = rs.Names.FindIndex(Function(x) String.Equals(x, nm, StringComparison.OrdinalIgnoreCase))
                If ci < 0 Then Throw New OleDbException("No value given for one or more required parameters.")
                cols.Add(ci)
                desc.Add(tm.Groups(2).Success AndAlso tm.Groups(2).Value.ToLowerInvariant() = "desc")
            Next
            Dim order As New List(Of Integer)
            For i As Integer = 0 To rs.Rows.Count - 1
                order.Add(i)
            Next
            Dim rows As List(Of Object()) = rs.Rows
            order.Sort(Function(a As Integer, b As Integer)
                           For k As Integer = 0 To cols.Count - 1
                               Dim c As Integer = CompareCells(rows(a)(cols(k)), rows(b)(cols(k)))
                               If c <> 0 Then Return If(desc(k), -c, c)
                           Next
                           Return a.CompareTo(b)
                       End Function)
            Dim sorted As New List(Of Object())
            For Each i As Integer In order
                sorted.Add(rows(i))
            Next
            rs.Rows = sorted
        End Sub

        Private Shared Function CompareCells(ByVal a As Object, ByVal b As Object) As Integer
            If a Is DBNull.Value OrElse b Is DBNull.Value Then
                Return If(a Is DBNull.Value, 0, 1) - If(b Is DBNull.Value, 0, 1)
            End If
            If TypeOf a Is Double AndAlso TypeOf b Is Double Then Return CDbl(a).CompareTo(CDbl(b))
            If TypeOf a Is DateTime AndAlso TypeOf b Is DateTime Then Return CDate(a).CompareTo(CDate(b))
            Return String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCultureIgnoreCase)
        End Function
    End Class

End Namespace
