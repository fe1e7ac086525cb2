Imports System.Configuration
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' The SQLite database named by the connection string "BloodBank". A database that holds no table yet
    ''' gets schema.sql from the data directory (the site's App_Data) when the process first opens it.
    ''' </summary>
    Friend Module Database
        Private ReadOnly SchemaLock As New Object
        Private schemaChecked As Boolean

        Friend Function Open() As SqliteConnection
            Dim connection As New SqliteConnection(ConfigurationManager.ConnectionStrings("BloodBank").ConnectionString)
            connection.Open()
            SyncLock SchemaLock
                If Not schemaChecked Then
                    Using command As New SqliteCommand("SELECT COUNT(*) FROM sqlite_master", connection)
                        If CLng(command.ExecuteScalar()) = 0 Then
                            command.CommandText = File.ReadAllText(Path.Combine(DataDirectory(), "schema.sql"))
                            command.ExecuteNonQuery()
                        End If
                    End Using
                    schemaChecked = True
                End If
            End SyncLock
            Return connection
        End Function

        Friend Function DataDirectory() As String
            Return CStr(AppDomain.CurrentDomain.GetData("DataDirectory"))
        End Function

        Friend Function Fill(command As SqliteCommand) As DataTable
            Dim table As New DataTable
            Using adapter As New SqliteDataAdapter(command)
                adapter.Fill(table)
            End Using
            Return table
        End Function
    End Module

End Namespace
