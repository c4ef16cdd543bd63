' Replacement for System.Data.OleDb, which Mono does not implement. The provider in the connection
' string says what stands behind a connection:
' - Microsoft.Jet.OLEDB (the Access file of the music database): handed on to SQLite through
'   Mono.Data.Sqlite, on the file named by Data Source without its drive letter and with slashes.
' - any other (SQLOLEDB, the licence server, which can't be had here): a stand-in that always
'   refuses. It reaches no network, every query finds no row and every update changes nothing.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend Sqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Dim Teile As New Common.DbConnectionStringBuilder With {.ConnectionString = connectionString}
            If CStr(Teile("Provider")).StartsWith("Microsoft.Jet.OLEDB", StringComparison.OrdinalIgnoreCase) Then
                Dim Datei As String = CStr(Teile("Data Source"))
                Sqlite = New SqliteConnection("Data Source=" & Datei.Substring(Datei.IndexOf(":") + 1).Replace("\", "/"))
            End If
        End Sub

        Public Sub Open()
            If Sqlite IsNot Nothing Then Sqlite.Open()
        End Sub
    End Class

    ' The values of the ? placeholders, in order.
    Public Class OleDbParameterCollection
        Inherits List(Of Object)

        Public Sub AddWithValue(parameterName As String, value As Object)
            Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public Property CommandType As CommandType
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Friend Function SqliteCommand() As SqliteCommand
            Dim Befehl As New SqliteCommand(CommandText, Connection.Sqlite)
            For Each Wert As Object In Parameters
                Befehl.Parameters.Add(New SqliteParameter With {.Value = Wert})
            Next
            Return Befehl
        End Function

        Public Function ExecuteNonQuery() As Integer
            If Connection.Sqlite Is Nothing Then Return 0
            Return SqliteCommand().ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public ReadOnly Property SelectCommand As New OleDbCommand

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand.CommandText = selectCommandText
            SelectCommand.Connection = selectConnection
        End Sub

        Public Function Fill(dataTable As DataTable) As Integer
            If SelectCommand.Connection.Sqlite Is Nothing Then Return 0
            Return New SqliteDataAdapter(SelectCommand.SqliteCommand()).Fill(dataTable)
        End Function
    End Class

    Public Class OleDbDataReader
    End Class
End Namespace
