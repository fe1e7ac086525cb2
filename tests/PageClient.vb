Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Script.Serialization
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The site that host/test.sh starts (BLOODBANK_URL, its App_Data in BLOODBANK_DATA), its database, and a
''' client that uses the page as a browser does: it keeps the session cookie and posts the form back.
''' </summary>
Public Class PageClient
    Public Shared ReadOnly PageUrl As String = Environment.GetEnvironmentVariable("BLOODBANK_URL")
    Public Shared ReadOnly DataDirectory As String = Environment.GetEnvironmentVariable("BLOODBANK_DATA")

    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Private url As String
    Public Html As String

    ''' <summary>
    ''' Code of the program run in this process reads the site's database and, as System.Web once loaded wants, the
    ''' site's web.config, as a web application does under Mono.
    ''' </summary>
    Shared Sub New()
        AppDomain.CurrentDomain.SetData("DataDirectory", DataDirectory)
        AppDomain.CurrentDomain.SetData(".appPath", IO.Path.GetDirectoryName(DataDirectory.TrimEnd("/"c)))
        AppDomain.CurrentDomain.SetData(".appVPath", "/")
        AppDomain.CurrentDomain.SetData(".:!MonoAspNetHostedApp!:.", "yes")
    End Sub

    ''' <summary>Empties the stock and gives back the seeded right and setting.</summary>
    Public Shared Sub Reset()
        Sql("DELETE FROM BloodBags")
        Sql("UPDATE HospitalSettings SET RemarkRequired = 0")
        Sql("DELETE FROM UserMenuRights")
        Sql("INSERT INTO UserMenuRights VALUES ('H01', 'U01', 'BB', 'EXPIRY MARKING')")
    End Sub

    ''' <summary>Puts a bag into stock (or, with a status, out of it) that expires in the given number of days.</summary>
    Public Shared Sub AddBag(bagNo As String, component As String, volume As Double, info As String, expiresInDays As Integer,
                             Optional hoCode As String = "H01", Optional status As String = "S")
        Sql("INSERT INTO BloodBags (BagNo, BleedingID, Component, BaggingDate, ExpiryTime, BloodVolume, AdditionalInfo, HoCode, Status)
             VALUES (@p0, 'BL' || @p0, @p1, datetime('now', 'localtime', '-1 days'), datetime('now', 'localtime', @p2 || ' days'), @p3, @p4, @p5, @p6)",
            bagNo, component, expiresInDays, volume, info, hoCode, status)
    End Sub

    Public Shared Function Sql(command As String, ParamArray values As Object()) As Object
        Using connection As New SqliteConnection("Data Source=" & IO.Path.Combine(DataDirectory, "BloodBank.db")),
              cmd As New SqliteCommand(command, connection)
            connection.Open()
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function [Get](Optional query As String = "") As String
        url = PageUrl & query
        Html = client.GetStringAsync(url).Result
        Return Html
    End Function

    ''' <summary>
    ''' Posts the form back with its hidden and text inputs and its enabled ticked boxes, then the given
    ''' name/value pairs over them (Nothing leaves a field out, as an unticked box).
    ''' </summary>
    Public Function Post(ParamArray fields As String()) As String
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input\s[^>]*>")
            Dim attributes As Dictionary(Of String, String) = Regex.Matches(input.Value, "([\w-]+)=""([^""]*)""").Cast(Of Match)() _
                .ToDictionary(Function(m) m.Groups(1).Value.ToLower, Function(m) HttpUtility.HtmlDecode(m.Groups(2).Value))
            If Not attributes.ContainsKey("name") Then Continue For
            Dim value As String = If(attributes.ContainsKey("value"), attributes("value"), "")
            Select Case attributes("type")
                Case "hidden", "text"
                    form(attributes("name")) = value
                Case "checkbox"
                    If attributes.ContainsKey("checked") AndAlso Not attributes.ContainsKey("disabled") Then form(attributes("name")) = "on"
            End Select
        Next
        For i As Integer = 0 To fields.Length - 1 Step 2
            form.Remove(fields(i))
            If fields(i + 1) IsNot Nothing Then form(fields(i)) = fields(i + 1)
        Next
        url = New Uri(New Uri(url), HttpUtility.HtmlDecode(Regex.Match(Html, "<form[^>]* action=""([^""]*)""").Groups(1).Value)).ToString
        Html = client.PostAsync(url, New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ''' <summary>Calls the page method as the confirmation dialog's Yes does, and returns its answer d.</summary>
    Public Function DoStatusUpdation(bags As String, status As String, statusText As String, bleedingIds As String) As String
        Dim json As String = New JavaScriptSerializer().Serialize(New With {bags, .BagStatus = status, .StatusSTR = statusText, .BleedingIDS = bleedingIds})
        Dim answer As String = client.PostAsync(PageUrl & "/DoStatusUpdation", New StringContent(json, Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync().Result
        Return New JavaScriptSerializer().Deserialize(Of Dictionary(Of String, String))(answer)("d")
    End Function

    ''' <summary>The bag numbers of the stock list (first tab), in order.</summary>
    Public Function StockBags() As String()
        Return Regex.Matches(Html, "name=""rptBloodBagStock\$ctl\d+\$hidBagNo""[^>]* value=""([^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>The bag numbers of the grid (second tab), in order.</summary>
    Public Function GridBags() As String()
        Return Regex.Matches(Html, "imgEdit""[^>]*>\s*</td><td>([^<]*)</td>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>The form name of a stock row's control, such as its chkItemSelect.</summary>
    Public Function RowField(bagNo As String, control As String) As String
        Dim row As String = Regex.Match(Html, "name=""(rptBloodBagStock\$ctl\d+\$)hidBagNo""[^>]* value=""" & bagNo & """").Groups(1).Value
        Return row & control
    End Function

    ''' <summary>The value the page's registered script gives a hidden input, as $('#id').val('...').</summary>
    Public Function ScriptValue(id As String) As String
        Return Regex.Unescape(Regex.Match(Html, "\$\('#" & id & "'\)\.val\('([^']*)'\)").Groups(1).Value)
    End Function
End Class
