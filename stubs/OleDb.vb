' Stand-in for System.Data.OleDb and the Jet engine, which Mono does not have ("OleDb is not
' implemented"). It hands the calls of the program on to SQLite through Mono.Data.Sqlite, with only
' the members that the program calls, and does itself what Jet does and SQLite does not: saved
' queries run by name, "\" in paths, "+" joining text, and the delimited text-file source.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer] = 3
    End Enum

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection
        Friend ReadOnly File As String

        ''' <summary>
        ''' Takes the file named by "Data Source" in a Jet connection string; a missing file fails
        ''' at Open, as with Jet.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            File = Regex.Match(connectionString, "Data Source\s*=\s*([^;]+)", RegexOptions.IgnoreCase).Groups(1).Value.Trim.Replace("\", "/")
            Sqlite = New SqliteConnection("Data Source=" & File & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Friend ReadOnly Name As String
        Friend ReadOnly Type As OleDbType
        Public Property Value As Object

        Public Sub New(ByVal name As String, ByVal type As OleDbType, ByVal size As Integer, ByVal sourceColumn As String)
            Me.Name = name
            Me.Type = type
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Items As New List(Of OleDbParameter)

        Public Function Add(ByVal value As OleDbParameter) As OleDbParameter
            Items.Add(value)
            Return value
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As OleDbParameter
            Get
                Return Items.Find(Function(prm) prm.Name = name)
            End Get
        End Property
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Private ReadOnly text As String
        Private ReadOnly connection As OleDbConnection
        Private command As SqliteCommand
        Public Property CommandType As CommandType = CommandType.Text
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            text = commandText
            Me.connection = connection
        End Sub

        ''' <summary>
        ''' The SQLite command for this one: a stored procedure is the saved query of that name
        ''' that the database holds in its table interogari; other text is read as Jet SQL.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim sql As String
            If CommandType = CommandType.StoredProcedure Then
                Using query As New SqliteCommand("select textsql from interogari where nume = @nume", connection.Sqlite)
                    query.Parameters.AddWithValue("@nume", text)
                    sql = TryCast(query.ExecuteScalar(), String)
                End Using
                If sql Is Nothing Then Throw New InvalidOperationException("The database has no saved query " & text & ".")
            Else
                sql = JoinText(text)
                Dim source = Regex.Match(sql, "\[Text;[^\]]*Database=([^;\]]*)\]\.\[([^\]]+)\]", RegexOptions.IgnoreCase)
                If source.Success Then
                    LoadText(IO.Path.Combine(source.Groups(1).Value.Replace("\", "/"), source.Groups(2).Value))
                    sql = sql.Replace(source.Value, "temp.textsource")
                End If
            End If
            command = New SqliteCommand(sql, connection.Sqlite)
            For Each prm In Parameters.Items
                command.Parameters.AddWithValue(prm.Name, If(prm.Type = OleDbType.Integer, CObj(Convert.ToInt32(prm.Value)), prm.Value))
            Next
            Return command
        End Function

        ''' <summary>
        ''' Jet joins text with "+", SQLite with "||": a "+" just before or after a quoted literal
        ''' becomes "||", as in "trim(foju) +' - '+rtrim(denfoju)".
        ''' </summary>
        Private Shared Function JoinText(ByVal sql As String) As String
            Dim parts = Regex.Split(sql, "('(?:[^']|'')*')")
            For i = 0 To parts.Length - 1 Step 2
                If i > 0 Then parts(i) = Regex.Replace(parts(i), "^(\s*)\+", "$1||")
                If i < parts.Length - 1 Then parts(i) = Regex.Replace(parts(i), "\+(\s*)$", "||$1")
            Next
            Return String.Concat(parts)
        End Function

        ''' <summary>
        ''' Jet's delimited text source: the file becomes the temporary table textsource of the
        ''' connection, its first line giving the column names.
        ''' </summary>
        Private Sub LoadText(ByVal file As String)
            Dim lines = IO.File.ReadAllLines(file)
            Dim columns = Fields(lines(0)).ConvertAll(Function(name) "[" & name.ToString & "] TEXT")
            Using create As New SqliteCommand("DROP TABLE IF EXISTS temp.textsource; CREATE TEMP TABLE textsource (" & String.Join(", ", columns) & ")", connection.Sqlite)
                create.ExecuteNonQuery()
            End Using
            For Each line In lines.Skip(1)
                Dim values = Fields(line)
                Using insert As New SqliteCommand("INSERT INTO temp.textsource VALUES (" & String.Join(", ", Enumerable.Range(0, values.Count).Select(Function(i) "@p" & i)) & ")", connection.Sqlite)
                    For i = 0 To values.Count - 1
                        insert.Parameters.AddWithValue("@p" & i, values(i))
                    Next
                    insert.ExecuteNonQuery()
                End Using
            Next
        End Sub

        ''' <summary>
        ''' The fields of one delimited line: quoted ("" inside quotes is a quote) or plain, with
        ''' spaces between them; an empty field is NULL.
        ''' </summary>
        Private Shared Function Fields(ByVal line As String) As List(Of Object)
            Dim values As New List(Of Object)
            Dim position = 0
            Do
                Dim field = Regex.Match(line.Substring(position), "^\s*(?:""((?:[^""]|"""")*)""|([^,]*))\s*(,|$)")
                Dim value = If(field.Groups(1).Success, field.Groups(1).Value.Replace("""""", """"), field.Groups(2).Value.Trim)
                values.Add(If(value = "", DBNull.Value, CObj(value)))
                If field.Groups(3).Value = "" Then Return values
                position += field.Length
            Loop
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If command IsNot Nothing Then command.Dispose()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly reader As SqliteDataReader
        ' As in Jet, a field can be read only while Read stands on a row.
        Private onRow As Boolean

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                If Not onRow Then Throw New InvalidOperationException("No data exists for the row/column.")
                Return reader.GetValue(i)
            End Get
        End Property

        Public ReadOnly Property HasRows As Boolean
            Get
                Return reader.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            onRow = reader.Read()
            Return onRow
        End Function

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Private ReadOnly adapter As SqliteDataAdapter

        Public Sub New(ByVal selectCommand As OleDbCommand)
            adapter = New SqliteDataAdapter(selectCommand.ToSqlite())
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return adapter.Fill(dataSet, srcTable)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            adapter.Dispose()
        End Sub
    End Class
End Namespace
