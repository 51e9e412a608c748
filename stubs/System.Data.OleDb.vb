' Stand-in for OLE DB with the Jet (Access) engine, which this machine does not have: each class
' hands on to Mono.Data.Sqlite. The connection string's Data Source names the database file; when
' that file is missing, it is made from the schema file of the same name with the .sql extension.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable
        Friend ReadOnly Inner As SqliteConnection
        Friend ReadOnly Commands As New List(Of SqliteCommand)

        Public Sub New(ByVal connectionString As String)
            Dim builder As New DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            Dim file As String = CStr(builder("Data Source")).Replace("\", "/")
            Dim schema As String = Path.ChangeExtension(file, ".sql")
            Dim create As Boolean = Not System.IO.File.Exists(file) AndAlso System.IO.File.Exists(schema)
            Inner = New SqliteConnection("Data Source=" & file)
            If create Then
                Open()
                Using cmd As New SqliteCommand(System.IO.File.ReadAllText(schema), Inner)
                    cmd.ExecuteNonQuery()
                End Using
                Inner.Close()
            End If
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        ' OLE DB releases the database file when the connection closes; Sqlite keeps it open
        ' until the commands made on the connection are disposed too.
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each command As SqliteCommand In Commands
                command.Dispose()
            Next
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly Inner As SqliteParameterCollection

        Friend Sub New(ByVal inner As SqliteParameterCollection)
            Me.Inner = inner
        End Sub

        ' OLE DB binds "?" placeholders by position whatever the name; Sqlite does so only for
        ' parameters without a name, so the name is dropped.
        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            Dim parameter As New SqliteParameter()
            parameter.Value = value
            Inner.Add(parameter)
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Inner As SqliteCommand
        Public ReadOnly Parameters As OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Inner = New SqliteCommand(sql, connection.Inner)
            connection.Commands.Add(Inner)
            Parameters = New OleDbParameterCollection(Inner.Parameters)
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Inner.ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return Inner.ExecuteScalar()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Friend ReadOnly Inner As SqliteDataAdapter
        Public ReadOnly SelectCommand As OleDbCommand

        Public Sub New(ByVal sql As String, ByVal connectionString As String)
            Me.New(sql, New OleDbConnection(connectionString))
        End Sub

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, connection)
            Inner = New SqliteDataAdapter(SelectCommand.Inner)
        End Sub

        Public Function Fill(ByVal table As DataTable) As Integer
            Return Inner.Fill(table)
        End Function

        Public Function Fill(ByVal dataSet As DataSet, ByVal tableName As String) As Integer
            Return Inner.Fill(dataSet, tableName)
        End Function

        Public Function Update(ByVal table As DataTable) As Integer
            Return Inner.Update(table)
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Private ReadOnly Inner As SqliteCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            Inner = New SqliteCommandBuilder(adapter.Inner)
        End Sub
    End Class

End Namespace
