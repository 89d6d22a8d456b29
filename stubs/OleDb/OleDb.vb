' Stand-in for the OLE DB classes (Jet provider) that clsMdbDatabase and RefSearch call (stubs/,
' see README). Jet can't run here, so each class hands on to SQLite through Mono.Data.Sqlite: an
' .mdb file is a SQLite file, the connection string's Data Source names it, and "?" markers bind
' by position. Declared in the global namespace OleDb, so OleDb.OleDbConnection in the program's
' code finds these classes.
Imports Mono.Data.Sqlite

Namespace Global.OleDb

    Public Class OleDbConnectionStringBuilder
        Inherits System.Data.Common.DbConnectionStringBuilder

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property Provider() As String
            Get
                Return If(ContainsKey("Provider"), CStr(Me("Provider")), "")
            End Get
            Set(ByVal value As String)
                Me("Provider") = value
            End Set
        End Property

        Public Property DataSource() As String
            Get
                Return If(ContainsKey("Data Source"), CStr(Me("Data Source")), "")
            End Get
            Set(ByVal value As String)
                Me("Data Source") = value
            End Set
        End Property
    End Class

    Public Class OleDbConnection
        Friend ReadOnly Inner As SqliteConnection

        ''' <summary>
        ''' The Data Source's backslashes become this system's separator; a missing file fails to
        ''' open, as with Jet.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Dim file As String = New OleDbConnectionStringBuilder(connectionString).DataSource
            file = file.Replace("\"c, IO.Path.DirectorySeparatorChar)
            Dim b As New SqliteConnectionStringBuilder()
            b.DataSource = file
            b.FailIfMissing = True
            Inner = New SqliteConnection(b.ConnectionString)
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>
        ''' The name is not used: parameters bind to the "?" markers in the order they are added.
        ''' </summary>
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As Object
            Values.Add(value)
            Return value
        End Function
    End Class

    Public Class OleDbCommand
        Public Connection As OleDbConnection
        Public CommandText As String
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Friend Function Prepare() As SqliteCommand
            Dim cmd As New SqliteCommand(CommandText, Connection.Inner)
            For Each v As Object In Parameters.Values
                cmd.Parameters.Add(New SqliteParameter() With {.Value = v})
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Prepare().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Prepare().ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly r As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            r = reader
        End Sub

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return r.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Return r.Read()
        End Function

        Public Function GetOrdinal(ByVal name As String) As Integer
            Return r.GetOrdinal(name)
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return r.GetValue(i)
        End Function

        Public Function GetInt32(ByVal i As Integer) As Integer
            Return Convert.ToInt32(r.GetValue(i))
        End Function

        Public Function GetDouble(ByVal i As Integer) As Double
            Return Convert.ToDouble(r.GetValue(i))
        End Function

        Public Function GetBoolean(ByVal i As Integer) As Boolean
            Return Convert.ToBoolean(r.GetValue(i))
        End Function

        Public Function GetDateTime(ByVal i As Integer) As Date
            Return Convert.ToDateTime(r.GetValue(i))
        End Function

        Public Sub Close()
            r.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly sql As String
        Private ReadOnly connectionString As String

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            sql = selectCommandText
            connectionString = selectConnectionString
        End Sub

        Public Function Fill(ByVal table As DataTable) As Integer
            Dim conn As New OleDbConnection(connectionString)
            Try
                conn.Open()
                Using a As New SqliteDataAdapter(New SqliteCommand(sql, conn.Inner))
                    Return a.Fill(table)
                End Using
            Finally
                conn.Close()
            End Try
        End Function
    End Class

End Namespace
