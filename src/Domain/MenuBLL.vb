Imports Mono.Data.Sqlite

Namespace Cylaza.Mediware.CAS.Domain

    Public Class MenuBLL

        ''' <summary>
        ''' The menu rights (column CMENU_UNIQUEID) that the user holds in that hospital and module. The
        ''' user's name, the menu type and the parent menu narrow nothing here.
        ''' </summary>
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String,
                                        ByVal moduleCode As String, ByVal menuType As String, ByVal parentMenu As String) As DataTable
            Using connection As SqliteConnection = Open(),
                  command As New SqliteCommand("SELECT CMENU_UNIQUEID FROM UserMenuRights WHERE HoCode = @HoCode AND UserCode = @UserCode AND Module = @Module", connection)
                command.Parameters.AddWithValue("@HoCode", hoCode)
                command.Parameters.AddWithValue("@UserCode", userCode)
                command.Parameters.AddWithValue("@Module", moduleCode)
                Return Fill(command)
            End Using
        End Function

    End Class

End Namespace
