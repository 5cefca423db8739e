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
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection
        Friend Sqlite As SqliteConnection

        ''' <summary>
        ''' Opens the file that "Data Source=" names; a Windows path such as C:\a\b.mdb is the
        ''' folder C:/a under the working folder, as MONO_IOMAP=all maps it. A missing file is an
        ''' error, and no empty file is made.
        ''' </summary>
        Public Sub Open(ByVal ConnectionString As String)
            Dim source As String = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Replace("\", "/")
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
        ''' Jet's #m/d/yyyy# literals, and a text date written in m/d/yyyy form (which Jet stores as a
        ''' date), go to SQLite as ISO dates, so they sort and compare as dates.
        ''' </summary>
        Friend Function Run(ByVal sql As String, ByVal values As List(Of Object)) As Recordset
            sql = Regex.Replace(sql, "[#'](\d{1,2}/\d{1,2}/\d{4})[#']", AddressOf IsoDate)
            Try
                Using cmd As New SqliteCommand(sql, Sqlite)
                    For Each v As Object In values
                        cmd.Parameters.Add(New SqliteParameter With {.Value = v})
                    Next
                    Using reader As SqliteDataReader = cmd.ExecuteReader()
                        Return New Recordset(reader)
                    End Using
                End Using
            Catch ex As SqliteException
                Dim code As Integer = &H80004005
                If ex.Message.Contains("no such column") Then code = &H80040E10
                If ex.Message.Contains("duplicate column name") Then code = &H80040E21
                Throw New COMException(ex.Message, code)
            End Try
        End Function

        Private Shared Function IsoDate(ByVal m As Match) As String
            Dim d As Date = Date.ParseExact(m.Groups(1).Value, "M/d/yyyy", CultureInfo.InvariantCulture)
            Return "'" & d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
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
