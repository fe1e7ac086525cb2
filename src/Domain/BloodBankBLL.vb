Imports System.Text
Imports Mono.Data.Sqlite

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Blood and component bags. A bag is in stock while its Status is 'S'; marking it Damaged (D),
    ''' Unuseful (U) or Expired (E) takes it out of stock.
    ''' </summary>
    Public Class BloodBankBLL

        Private Const Expired As String = " AND ExpiryTime < datetime('now', 'localtime')"

        ''' <summary>
        ''' The hospital's bags in stock. Each non-empty filter is compared with the given operator; with
        ''' expiredOnly, only bags whose expiry time has passed.
        ''' </summary>
        Public Function GetStockedBloodBags(ByVal compareOperator As String, ByVal bleedingId As String, ByVal bagNo As String,
                                            ByVal component As String, ByVal bloodVolume As String, ByVal additionalInfo As String,
                                            ByVal expiredOnly As Boolean, ByVal hoCode As String) As DataTable
            Using connection As SqliteConnection = Open(), command As New SqliteCommand("", connection)
                Dim sql As New StringBuilder("SELECT BagNo, BleedingID, Component, BaggingDate, ExpiryTime, BloodVolume, AdditionalInfo FROM BloodBags WHERE Status = 'S' AND HoCode = @HoCode")
                command.Parameters.AddWithValue("@HoCode", hoCode)
                AddFilter(sql, command, compareOperator, "BleedingID", bleedingId)
                AddFilter(sql, command, compareOperator, "BagNo", bagNo)
                AddFilter(sql, command, compareOperator, "Component", component)
                AddFilter(sql, command, compareOperator, "BloodVolume", bloodVolume)
                AddFilter(sql, command, compareOperator, "AdditionalInfo", additionalInfo)
                If expiredOnly Then sql.Append(Expired)
                command.CommandText = sql.Append(" ORDER BY ExpiryTime, BagNo").ToString()
                Return Fill(command)
            End Using
        End Function

        Private Sub AddFilter(sql As StringBuilder, command As SqliteCommand, compareOperator As String, column As String, value As String)
            If value.Trim.Length > 0 Then
                sql.Append(" AND " & column & " " & compareOperator.Trim & " @" & column)
                command.Parameters.AddWithValue("@" & column, value.Trim)
            End If
        End Sub

        ''' <summary>One row whose column Bags lists the hospital's expired bags in stock, comma-separated.</summary>
        Public Function GetExpiryBagsDT(ByVal hoCode As String) As DataTable
            Using connection As SqliteConnection = Open(),
                  command As New SqliteCommand("SELECT group_concat(BagNo, ',') AS Bags FROM BloodBags WHERE Status = 'S' AND HoCode = @HoCode" & Expired, connection)
                command.Parameters.AddWithValue("@HoCode", hoCode)
                Return Fill(command)
            End Using
        End Function

        ''' <summary>
        ''' Gives the listed bags in stock (comma-separated; with bleedingIds, only those bleedings) the status
        ''' code and text. True when at least one bag was updated.
        ''' </summary>
        Public Function UpdateDamageUnusefulExpiredStatus(ByVal bagNos As String, ByVal statusCode As String, ByVal statusText As String,
                                                          ByVal bleedingIds As String, ByVal hoCode As String) As Boolean
            Using connection As SqliteConnection = Open(), command As New SqliteCommand("", connection)
                command.CommandText = "UPDATE BloodBags SET Status = @Status, StatusRemark = @StatusText WHERE Status = 'S' AND HoCode = @HoCode AND BagNo IN (" & InList(command, "Bag", bagNos) & ")"
                If bleedingIds.Trim.Length > 0 Then command.CommandText &= " AND BleedingID IN (" & InList(command, "Bleeding", bleedingIds) & ")"
                command.Parameters.AddWithValue("@Status", statusCode)
                command.Parameters.AddWithValue("@StatusText", statusText)
                command.Parameters.AddWithValue("@HoCode", hoCode)
                Return command.ExecuteNonQuery() > 0
            End Using
        End Function

        Private Function InList(command As SqliteCommand, prefix As String, values As String) As String
            Dim names As New List(Of String)
            For Each value As String In values.Split(","c)
                If value.Trim.Length > 0 Then
                    names.Add("@" & prefix & names.Count)
                    command.Parameters.AddWithValue(names.Last, value.Trim)
                End If
            Next
            Return String.Join(", ", names)
        End Function

        ''' <summary>The hospital's setting whether a discard reason must be typed.</summary>
        Public Function DDLCancelRemakStatus(ByVal hoCode As String) As Boolean
            Using connection As SqliteConnection = Open(),
                  command As New SqliteCommand("SELECT RemarkRequired FROM HospitalSettings WHERE HoCode = @HoCode", connection)
                command.Parameters.AddWithValue("@HoCode", hoCode)
                Return Convert.ToBoolean(command.ExecuteScalar())
            End Using
        End Function

    End Class

End Namespace
