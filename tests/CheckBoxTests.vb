Imports System.Web
Imports System.Web.SessionState

''' <summary>
''' The page's public CheckBox(), the bags to preselect, which no request of the page itself calls: run here
''' on the code-behind, with the request and session it reads.
''' </summary>
Public Class CheckBoxTests

    Private Class SignedInPage
        Inherits BloodBank_SelectBagForDamageMarking

        ''' <summary>The code-behind with what processing a request gives a page under Mono: its context and request.</summary>
        Public Sub New(query As String, expiryMode As Boolean)
            Dim context As New HttpContext(New HttpRequest("", PageClient.PageUrl, query), New HttpResponse(IO.TextWriter.Null))
            Dim items As New SessionStateItemCollection
            items("HoCode") = "H01"
            SessionStateUtility.AddHttpSessionStateToContext(context, New HttpSessionStateContainer(
                "test", items, New HttpStaticObjectsCollection, 20, True, HttpCookieMode.UseCookies, SessionStateMode.InProc, False))
            Dim fields As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            GetType(UI.Page).GetField("_context", fields).SetValue(Me, context)
            GetType(UI.Page).GetField("_request", fields).SetValue(Me, context.Request)
            chkExpiry = New UI.WebControls.CheckBox With {.Checked = expiryMode}
        End Sub
    End Class

    <Fact>
    Public Sub CheckBoxNamesTheGivenOrTheExpiredBagsInExpiryModeOnly()
        PageClient.Reset()
        PageClient.AddBag("1001", "PRBC", 350, "", 20)
        PageClient.AddBag("1002", "PRBC", 350, "", -1)
        PageClient.AddBag("1003", "PRBC", 350, "", -2)
        PageClient.AddBag("1004", "PRBC", 350, "", -2, status:="E")
        PageClient.AddBag("2001", "PRBC", 350, "", -2, hoCode:="H02")

        Assert.Equal({"1002", "1003"}, New SignedInPage("", True).CheckBox().Split(","c).OrderBy(Function(bag) bag))
        Assert.Equal("1001", New SignedInPage("bagText=1001+", True).CheckBox())
        Assert.Equal("", New SignedInPage("", False).CheckBox())
        Assert.Equal("", New SignedInPage("bagText=1001", False).CheckBox())
    End Sub

End Class
