' Stand-in for ADOX, the COM library through which the program makes Access files, which this
' machine does not have. It works on the same SQLite files as the OleDb stand-in, with only the
' members that the program calls: Create makes a new file, ActiveConnection opens one, and
' Tables.Append creates the table with its text columns.
Imports System.Collections.Generic
Imports System.Data.OleDb

Namespace Global.ADOX

    Public Enum DataTypeEnum
        adVarWChar = 202
        adLongVarWChar = 203
    End Enum

    Public Class Catalog
        Private connection As OleDbConnection
        Public ReadOnly Property Tables As New Tables(Me)

        ''' <summary>
        ''' A Jet connection string to an existing file.
        ''' </summary>
        Public WriteOnly Property ActiveConnection As String
            Set(ByVal value As String)
                connection = New OleDbConnection(value)
            End Set
        End Property

        ''' <summary>
        ''' Makes a new, empty database at the Data Source of the connection string.
        ''' </summary>
        Public Sub Create(ByVal connectString As String)
            connection = New OleDbConnection(connectString)
            Mono.Data.Sqlite.SqliteConnection.CreateFile(connection.File)
        End Sub

        Friend Sub Execute(ByVal sql As String)
            connection.Open()
            Try
                Dim command As New OleDbCommand(sql, connection)
                command.ExecuteNonQuery()
                command.Dispose()
            Finally
                connection.Close()
            End Try
        End Sub
    End Class

    Public Class Tables
        Private ReadOnly catalog As Catalog

        Friend Sub New(ByVal catalog As Catalog)
            Me.catalog = catalog
        End Sub

        Public Sub Append(ByVal table As Table)
            Dim columns As New List(Of String)
            For Each column In table.Columns.Items
                columns.Add("[" & column.Name & "] TEXT")
            Next
            catalog.Execute("CREATE TABLE [" & table.Name & "] (" & String.Join(", ", columns) & ")")
        End Sub
    End Class

    Public Class Table
        Public Property Name As String
        Public Property ParentCatalog As Catalog
        Public ReadOnly Property Columns As New Columns
    End Class

    Public Class Columns
        Friend ReadOnly Items As New List(Of Column)

        Public Sub Append(ByVal name As String, ByVal type As DataTypeEnum)
            Items.Add(New Column With {.Name = name})
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Column
            Get
                Return Items.Find(Function(column) column.Name = name)
            End Get
        End Property
    End Class

    Public Class Column
        Public Property Name As String
        Private ReadOnly values As New Dictionary(Of String, [Property])

        ''' <summary>
        ''' Jet's column properties ("Nullable", "Jet OLEDB:Allow Zero Length"): SQLite text
        ''' columns take nulls, so their values are kept and not applied.
        ''' </summary>
        Public ReadOnly Property Properties(ByVal name As String) As [Property]
            Get
                If Not values.ContainsKey(name) Then values(name) = New [Property]
                Return values(name)
            End Get
        End Property
    End Class

    Public Class [Property]
        Public Property Value As Object
    End Class
End Namespace
