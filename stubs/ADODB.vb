' Stand-in for ADODB (ActiveX Data Objects over the Jet 4 / Access engine), which does not run
' here: it hands the program's SQL to SQLite through Mono.Data.Sqlite, with only the members the
' program calls, and gives values and errors as Jet does through ADO.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenForwardOnly = 0
    End Enum

    Public Enum DataTypeEnum
        adDate = 7
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection
        Friend Sqlite As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetPlus))
        End Sub

        ''' <summary>
        ''' Opens the file that "Data Source=" names; a Windows path such as C:\a\b.mdb is the
        ''' folder C:/a under the working folder, as MONO_IOMAP=all maps it. A missing file is an
        ''' error, and no empty file is made.
        ''' </summary>
        Public Sub Open(ByVal ConnectionString As String)
            Dim source As String = LocalPath(Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value)
            If Not File.Exists(source) Then
                Throw New COMException("Could not find file '" & source & "'.", &H80004005)
            End If
            Sqlite = New SqliteConnection("Data Source=" & source & ";FailIfMissing=True")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Function Execute(ByVal CommandText As String) As Recordset
            Return Run(CommandText, New List(Of Object))
        End Function

        ''' <summary>
        ''' Runs the statements that Translate makes of the Jet SQL; the last one gives the rows.
        ''' </summary>
        Friend Function Run(ByVal sql As String, ByVal values As List(Of Object)) As Recordset
            Try
                Dim rows As Recordset = Nothing
                For Each statement As String In Translate(sql)
                    Using cmd As New SqliteCommand(statement, Sqlite)
                        For Each v As Object In values
                            cmd.Parameters.Add(New SqliteParameter With {.Value = v})
                        Next
                        Using reader As SqliteDataReader = cmd.ExecuteReader()
                            rows = New Recordset(reader)
                        End Using
                    End Using
                Next
                Return rows
            Catch ex As SqliteException
                Dim code As Integer = &H80004005
                If ex.Message.Contains("no such column") Then code = &H80040E10
                If ex.Message.Contains("duplicate column name") OrElse ex.Message.Contains("already exists") Then code = &H80040E21
                Throw New COMException(ex.Message, code)
            End Try
        End Function

        ''' <summary>
        ''' Jet SQL as SQLite statements. A text date in m/d/yyyy form (which Jet stores as a date) and
        ''' #date and time# literals become ISO dates, so they sort and compare as dates. Outside
        ''' quoted text, &amp; joins text, + goes to JETPLUS and LEFT(x, n) to SUBSTR. Jet's UPDATE
        ''' with INNER JOIN becomes UPDATE ... FROM; ALTER TABLE with several columns, one statement
        ''' a column; ALTER COLUMN rebuilds the table; SELECT * INTO t IN 'file' copies the table
        ''' into the named file; INSERT INTO t SELECT * FROM s appends by the names of s's columns.
        ''' </summary>
        Private Function Translate(ByVal sql As String) As List(Of String)
            sql = Regex.Replace(sql, "'(\d{1,2}/\d{1,2}/\d{4})'", AddressOf IsoDate)
            sql = Regex.Replace(sql, "'(?:[^']|'')*'|[^']+", AddressOf Unquoted)
            Dim options As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
            Dim m As Match = Regex.Match(sql, "^\s*UPDATE\s+(\w+)\s+AS\s+(\w+)\s+INNER\s+JOIN\s+(.+?)\s+ON\s+(.+?)\s+SET\s+(.+)$", options)
            If m.Success Then
                Dim assignments As String = Regex.Replace(m.Groups(5).Value, "(^|,)\s*" & m.Groups(2).Value & "\.", "$1 ", RegexOptions.IgnoreCase)
                Return New List(Of String) From {"UPDATE " & m.Groups(1).Value & " AS " & m.Groups(2).Value & " SET " & assignments & " FROM " & m.Groups(3).Value & " WHERE " & m.Groups(4).Value}
            End If
            m = Regex.Match(sql, "^\s*ALTER\s+TABLE\s+(\w+)\s+(ADD|DROP\s+COLUMN)\s+(.+)$", options)
            If m.Success Then
                Return Items(m.Groups(3).Value).Select(Function(item) "ALTER TABLE " & m.Groups(1).Value & " " & m.Groups(2).Value & " " & SeedColumn(item)).ToList()
            End If
            m = Regex.Match(sql, "^\s*INSERT\s+INTO\s+(\w+)\s+SELECT\s+\*\s+FROM\s+(\w+)(.*)$", options)
            If m.Success Then
                Dim names As String = String.Join(", ", TableColumns(m.Groups(2).Value).Select(Function(c) Regex.Match(c, "^\S+").Value))
                Return New List(Of String) From {"INSERT INTO " & m.Groups(1).Value & " (" & names & ") SELECT " & names & " FROM " & m.Groups(2).Value & m.Groups(3).Value}
            End If
            m = Regex.Match(sql, "^\s*ALTER\s+TABLE\s+(\w+)\s+ALTER\s+COLUMN\s+(\w+)\s+(.+)$", options)
            If m.Success Then
                Dim columns As List(Of String) = TableColumns(m.Groups(1).Value)
                Dim i As Integer = columns.FindIndex(Function(c) Regex.IsMatch(c, "^\[?" & m.Groups(2).Value & "\b", RegexOptions.IgnoreCase))
                If i < 0 Then Throw New COMException("no such column: " & m.Groups(2).Value, &H80040E10)
                columns(i) = m.Groups(2).Value & " " & m.Groups(3).Value.Trim()
                Return New List(Of String) From {"CREATE TABLE jet_rebuilt (" & String.Join(", ", columns) & ")", "INSERT INTO jet_rebuilt SELECT * FROM " & m.Groups(1).Value, "DROP TABLE " & m.Groups(1).Value, "ALTER TABLE jet_rebuilt RENAME TO " & m.Groups(1).Value}
            End If
            m = Regex.Match(sql, "^\s*SELECT\s+\*\s+INTO\s+(\w+)\s+IN\s+'([^']+)'\s+FROM\s+(\w+)\s*$", options)
            If m.Success Then
                Dim create As String = Regex.Replace(TableSql(m.Groups(3).Value), "^\s*CREATE\s+TABLE\s+[^\s(]+", "CREATE TABLE jet_in." & m.Groups(1).Value, RegexOptions.IgnoreCase)
                Return New List(Of String) From {"ATTACH DATABASE '" & LocalPath(m.Groups(2).Value).Replace("'", "''") & "' AS jet_in", create, "INSERT INTO jet_in." & m.Groups(1).Value & " SELECT * FROM main." & m.Groups(3).Value, "DETACH DATABASE jet_in"}
            End If
            Return New List(Of String) From {sql}
        End Function

        Private Shared Function Unquoted(ByVal m As Match) As String
            If m.Value.StartsWith("'") Then Return m.Value
            Dim operand As String = "(\w+\([^()]*\)|\[\w+\]|[\w.]+)"
            Dim text As String = Regex.Replace(m.Value, "#(\d[^#]*)#", AddressOf IsoDate).Replace("&", "||")
            text = Regex.Replace(text, "\bLEFT\(([^,()]+),", "SUBSTR($1, 1,", RegexOptions.IgnoreCase)
            Return Regex.Replace(text, operand & "\s*\+\s*" & operand, "JETPLUS($1, $2)")
        End Function

        ''' <summary>
        ''' The items of a comma-separated list, leaving commas inside brackets or quotes alone.
        ''' </summary>
        Private Shared Function Items(ByVal list As String) As List(Of String)
            Return Regex.Matches(list, "(?:'[^']*'|\([^()]*\)|[^,'(])+").Cast(Of Match).Select(Function(i) i.Value.Trim()).Where(Function(i) i <> "").ToList()
        End Function

        ''' <summary>
        ''' A column that ALTER TABLE adds, kept as the seed keeps its kind: a BIT is never Null and
        ''' starts at 0, and text compares without regard to case.
        ''' </summary>
        Private Shared Function SeedColumn(ByVal column As String) As String
            column = Regex.Replace(column, "^(\S+\s+BIT)\b", "$1 NOT NULL DEFAULT 0", RegexOptions.IgnoreCase)
            Return Regex.Replace(column, "^(\S+\s+varchar\(\d+\))", "$1 COLLATE NOCASE", RegexOptions.IgnoreCase)
        End Function

        ''' <summary>
        ''' The column definitions of a table, as its CREATE TABLE gives them.
        ''' </summary>
        Private Function TableColumns(ByVal table As String) As List(Of String)
            Dim create As String = TableSql(table)
            Dim start As Integer = create.IndexOf("("c) + 1
            Return Items(create.Substring(start, create.LastIndexOf(")"c) - start))
        End Function

        Private Function TableSql(ByVal table As String) As String
            Using cmd As New SqliteCommand("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = ?", Sqlite)
                cmd.Parameters.Add(New SqliteParameter With {.Value = table})
                Dim create As Object = cmd.ExecuteScalar()
                If create Is Nothing Then Throw New COMException("The Microsoft Jet database engine cannot find the input table or query '" & table & "'.", &H80040E37)
                Return CStr(create)
            End Using
        End Function

        ''' <summary>
        ''' A date, a time (on Jet's day 0, 12/30/1899) or both, as an ISO date in quotes.
        ''' </summary>
        Private Shared Function IsoDate(ByVal m As Match) As String
            Dim d As Date
            If Not Date.TryParse(m.Groups(1).Value, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, d) Then Return m.Value
            If d.Date = Date.MinValue Then d = New Date(1899, 12, 30).Add(d.TimeOfDay)
            Return "'" & d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Function

        ''' <summary>
        ''' A Windows path as MONO_IOMAP=all reads it under the working folder: C:\a\b.mdb is
        ''' C:/a/b.mdb, the drive letter in capitals, as Windows reads it without regard to case.
        ''' </summary>
        Private Shared Function LocalPath(ByVal path As String) As String
            Return Regex.Replace(path.Replace("\", "/"), "^[a-z]:", Function(d) d.Value.ToUpperInvariant())
        End Function
    End Class

    ''' <summary>
    ''' Jet's + in SQL: Null when either side is Null; numbers add; two dates add their day counts
    ''' (a date plus a time is one timestamp); other values join as text.
    ''' </summary>
    <SqliteFunction(Name:="JETPLUS", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class JetPlus
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If TypeOf args(0) Is DBNull OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
            If TypeOf args(0) Is Long AndAlso TypeOf args(1) Is Long Then Return CLng(args(0)) + CLng(args(1))
            If Not TypeOf args(0) Is String AndAlso Not TypeOf args(1) Is String Then Return CDbl(args(0)) + CDbl(args(1))
            Dim formats() As String = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"}
            Dim x, y As Date
            If Date.TryParseExact(CStr(args(0)), formats, CultureInfo.InvariantCulture, DateTimeStyles.None, x) AndAlso Date.TryParseExact(CStr(args(1)), formats, CultureInfo.InvariantCulture, DateTimeStyles.None, y) Then
                Return Date.FromOADate(x.ToOADate() + y.ToOADate()).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            End If
            Return CStr(args(0)) & CStr(args(1))
        End Function
    End Class

    Public Class Field
        Public Name As String
        Public Property Value As Object
    End Class

    Public Class Fields
        Private ReadOnly Names As List(Of String)
        Private ReadOnly Row As Object()

        Friend Sub New(ByVal names As List(Of String), ByVal row As Object())
            Me.Names = names
            Me.Row = row
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Dim i As Integer
                If TypeOf Index Is String Then
                    i = Names.FindIndex(Function(n) String.Equals(n, Index, StringComparison.OrdinalIgnoreCase))
                    If i < 0 Then Throw New COMException("Item cannot be found in the collection corresponding to the requested name or ordinal.", &H800A0CC1)
                Else
                    i = CInt(Index)
                End If
                Return New Field With {.Name = Names(i), .Value = Row(i)}
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The rows a statement gave, read forward; values as Jet gives them through ADO.
    ''' </summary>
    Public Class Recordset
        Private ReadOnly Names As New List(Of String)
        Private ReadOnly Rows As New List(Of Object())
        Private Position As Integer

        Friend Sub New(ByVal reader As SqliteDataReader)
            For i As Integer = 0 To reader.FieldCount - 1
                Names.Add(reader.GetName(i))
            Next
            While reader.Read()
                Dim row(reader.FieldCount - 1) As Object
                For i As Integer = 0 To reader.FieldCount - 1
                    row(i) = JetValue(reader, i)
                Next
                Rows.Add(row)
            End While
        End Sub

        Private Shared Function JetValue(ByVal reader As SqliteDataReader, ByVal i As Integer) As Object
            If reader.IsDBNull(i) Then Return DBNull.Value
            Dim declared As String = reader.GetDataTypeName(i).ToUpperInvariant()
            If declared.StartsWith("DATE") Then
                Dim text As String = reader.GetString(i)
                Dim d As Date
                If Date.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, d) OrElse Date.TryParse(text, d) Then Return d
                Return text
            End If
            Dim value As Object = reader.GetValue(i)
            If TypeOf value Is Long AndAlso CLng(value) >= Integer.MinValue AndAlso CLng(value) <= Integer.MaxValue Then Return CInt(value)
            Return value
        End Function

        Public ReadOnly Property EOF As Boolean
            Get
                Return Position >= Rows.Count
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                If EOF Then Throw New COMException("Either BOF or EOF is True, or the current record has been deleted.", &H800A0BCD)
                Return New Fields(Names, Rows(Position))
            End Get
        End Property

        Public Sub MoveFirst()
            Position = 0
        End Sub

        Public Sub MoveNext()
            Position += 1
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class Parameter
        Public Value As Object
    End Class

    Public Class Parameters
        Friend ReadOnly Values As New List(Of Object)

        Public Sub Append(ByVal p As Parameter)
            Values.Add(p.Value)
        End Sub
    End Class

    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String
        Public ReadOnly Parameters As New Parameters

        Public Function CreateParameter(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal Direction As ParameterDirectionEnum, ByVal Size As Integer, ByVal Value As Object) As Parameter
            Return New Parameter With {.Value = Value}
        End Function

        Public Function Execute() As Recordset
            Return ActiveConnection.Run(CommandText, Parameters.Values)
        End Function
    End Class
End Namespace
