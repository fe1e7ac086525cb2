Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Net.Mail
Imports Cylaza.Mediware.CAS.Domain
Imports System.IO
Imports System.Web
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Text


Partial Class BloodBank_SelectBagForDamageMarking
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' On the first request this sets the page title, switches to expiry-only mode when asked,
    ''' loads the remark setting and binds both bag lists. On every request, postbacks included, it
    ''' registers scripts that reset the save button's width and caption and call loadTabs, so the
    ''' client layout is rebuilt after each round trip.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.Page.IsPostBack = False Then
            LblTitleName.Text = "Blood/Component Bag Damage / Unuseful / Expiry Marking"
            ' VB compares the trimmed query value with the number 1 by converting it, so "1" or "
            ' 1 " turns on expiry-only mode. In that mode Expiry is ticked and locked, the Damaged
            ' and Unuseful options are hidden, and only marking as expired remains.
            If Not IsNothing(Request("ShowExpiry")) AndAlso Request("ShowExpiry").Trim = 1 Then
                chkExpiry.Checked = True
                InitializeContents()
                LblTitleName.Text = "Blood/Component Expiry Marking"
                chkExpiry.Enabled = False
                chkExpired.Text = "&nbsp;Mark as expired"
                ChkDamaged.Visible = False
                chkUnuseful.Visible = False
            End If

            ' When any repeater filter box still holds text, or a bagText list was passed in, the
            ' lists are bound at this point. The no-data label is cleared and hidden on either
            ' branch.
            If txtRptrBagNo.Value.Trim.Length > 0 Or txtRptrComponent.Value.Trim.Length > 0 Or txtRptrBloodVolume.Value.Trim.Length > 0 Or txtRptrAdditionalInfo.Value.Trim.Length > 0 Or (Not IsNothing(Request("bagText")) AndAlso Request("bagText").Trim.Length > 0) Then
                InitializeContents()
                LBLnodataApproved.Text = ""
                LBLnodataApproved.Visible = False
            Else
                LBLnodataApproved.Text = ""
                LBLnodataApproved.Visible = False
            End If

            ' The remark setting goes into hdnRemarkStatus on the first load only, and later
            ' postbacks read it back from that hidden field. validateMandatoryData and
            ' btnRegistration_ServerClick use it to decide whether a typed remark is required and
            ' used.
            CheckRemarkStatus()
            InitializeContents()

            ' This overrides what InitializeRPTcontainerApproved has just set. In expiry mode
            ' Expired is left ticked but made editable again, and in normal mode it is disabled.
            If chkExpiry.Checked Then
                chkExpired.Enabled = True
            Else
                chkExpired.Enabled = False
            End If

        End If

        ' Each script is wrapped in a document-ready handler because it is registered with
        ' addScriptTag True.
        RunScript(" $('#btnRegistration').css('width', '280px');", True)
        RunScript(" $('#btnRegistration').val('Update Selected Status For Specified Bag(s)');", True)
        RunScript("loadTabs();", True)
    End Sub

    ''' <summary>
    ''' Returns the bag list used for expiry marking. It gives the trimmed bagText query value when
    ''' one is given, and otherwise the first row's Bags column from GetExpiryBagsDT for the
    ''' session's HoCode. It returns an empty string when Expiry is not ticked, when no row comes
    ''' back, or after an error, which is shown to the user through ShowError rather than rethrown.
    ''' </summary>
    Public Function CheckBox() As String
        Dim obj As New BloodBankBLL
        Dim objgen As New GenFunction

        If Not IsNothing(Request("bagText")) AndAlso Me.Request("bagText").Trim.Length > 0 Then
            If chkExpiry.Checked Then
                Return Request("bagText").Trim()
            Else
                Return ""
            End If
        Else
            If chkExpiry.Checked Then
                Try
                    Dim dt As New DataTable
                    dt = obj.GetExpiryBagsDT(Trim(Session("HoCode")))
                    If dt.Rows.Count > 0 Then
                        Return dt.Rows(0)("Bags").ToString.Trim()
                    End If
                Catch ex As Exception
                    objgen.RunScript(Me, "ShowError('Error','Something Wrong Happens');", False)
                End Try
                Return ""
            Else
                Return ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Shows or hides the save bar from the user's menu rights, then fills the bag repeater for the
    ''' current mode and sets the three status checkboxes to match. InitializeContents calls this
    ''' first and relies on the Expired checkbox state it leaves behind.
    ''' </summary>
    Public Sub InitializeRPTcontainerApproved()
        Try
            Dim dtuser As New DataTable
            Dim objMenuBll As New MenuBLL
            Dim menuactionname As String = ""

            dtuser = objMenuBll.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "BB", "S", "")
            If dtuser.Rows.Count > 0 Then
                ' The rows are filtered on the unique id 'EXPIRY MARKING'. Spaces are then removed
                ' and the text is upper-cased, so a match becomes "EXPIRYMARKING". That means the
                ' next comparison holds whenever any row matched.
                If dtuser.Select("CMENU_UNIQUEID='EXPIRY MARKING'").Count > 0 Then
                    menuactionname = dtuser.Select("CMENU_UNIQUEID='EXPIRY MARKING'").CopyToDataTable().Rows(0)("CMENU_UNIQUEID").ToString.Replace(" ", "").Trim.ToUpper
                End If

                If menuactionname = "EXPIRYMARKING" Then
                    RunScript("$('#divBottomSave').show();", True)
                    RunScript("$('#PNLinfo').show();", True)
                Else
                    RunScript("$('#divBottomSave').hide();", True)
                    RunScript("$('#PNLinfo').hide();", True)
                End If
            Else
                RunScript("$('#divBottomSave').hide();", True)
                RunScript("$('#PNLinfo').hide();", True)
            End If

            Dim objbb As New Cylaza.Mediware.CAS.Domain.BloodBankBLL
            Dim dt As New DataTable

            ' Expiry mode passes True as the seventh argument and forces Expired ticked with all
            ' status boxes locked. Normal mode passes False, shows the search area, enables all
            ' three boxes and clears Expired.
            If chkExpiry.Checked Then
                divSearch.Visible = False
                dt = objbb.GetStockedBloodBags("=", "", "", "", "", "", True, Trim(Session("HoCode")))

                ChkDamaged.Enabled = False
                chkExpired.Checked = True
                chkExpired.Enabled = False
                chkUnuseful.Enabled = False
            Else
                dt = objbb.GetStockedBloodBags(" = ", "", "", "", "", "", False, Trim(Session("HoCode")))
                divSearch.Visible = True

                ChkDamaged.Enabled = True
                chkExpired.Enabled = True
                chkExpired.Checked = False
                chkUnuseful.Enabled = True
            End If

            If dt.Rows.Count > 0 Then
                ' A serial-number column is inserted at position 0 and numbered from 1 in table
                ' order, so three rows get 1, 2, 3. The column is added with only a name, so it is
                ' a String column and the values are stored as text.
                dt.Columns.Add("SLNO").SetOrdinal(0)
                For i As Int32 = 0 To dt.Rows.Count - 1 Step 1
                    dt.Rows(i)("SLNO") = (i + 1)
                Next

                rptBloodBagStock.DataSource = dt
                rptBloodBagStock.DataBind()

                LBLnodataApproved.Visible = False
                LBLnodataApproved.Text = ""
            Else
                ' On an empty result, binding Nothing clears any earlier repeater rows. The
                ' no-data row is shown and the save button is hidden through CSS visibility, so it
                ' still takes up its space.
                LBLnodataApproved.Text = "No data Found"
                rptBloodBagStock.DataSource = Nothing
                rptBloodBagStock.DataBind()

                LBLnodataApproved.Visible = True
                RunScript(" $('#tblNoDataVisible').css('display', '');", True)
                RunScript(" $('#btnRegistration').css('visibility', 'hidden');", True)
            End If

            ' Len returns 0 when bagText is absent. When a bag list was passed in, the select-all
            ' box is clicked on the client so every listed bag starts out selected.
            If Len(Request("bagText")) > 0 Then
                RunScript("$('[id$=_chkSelectAll]').click();", True)
            End If
        Catch ex As Exception
            Dim objgen As New GenFunction
            objgen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds both views. The repeater goes first because the grid's expired flag is read from
    ''' chkExpired, which InitializeRPTcontainerApproved has just set to True in expiry mode and
    ''' False otherwise, so both views always show the same mode.
    ''' </summary>
    Public Sub InitializeContents()
        Try
            InitializeRPTcontainerApproved()

            Dim obj As New BloodBankBLL
            grdCampDetails.DataSource = obj.GetStockedBloodBags(" = ", "", "", "", "", "", chkExpired.Checked, Trim(Session("HoCode")))
            grdCampDetails.DataBind()
            ' An empty grid hides its search controls and shows the no-data label instead.
            If grdCampDetails.Rows.Count <= 0 Then
                TDsearchControls.Visible = False
                LBLgridNodataError.Visible = True
            Else
                TDsearchControls.Visible = True
                LBLgridNodataError.Visible = False
            End If
            ' The tabtoshow query value picks which tab is active on the client. Any value other
            ' than "first" or "second" leaves the tab markup as it is.
            If Request("tabtoshow") = "second" Then
                RunScript("$('#LiOne').removeClass('active');$('#LiTwo').addClass('active');", True)
                RunScript("$('#tab_5_contents').removeClass('tab_contents_active');$('#tab_grid_contents').addClass('tab_contents_active');", True)
            ElseIf Request("tabtoshow") = "first" Then
                RunScript("$('#LiTwo').removeClass('active');$('#LiOne').addClass('active');", True)
                RunScript("$('#tab_grid_contents').removeClass('tab_contents_active');$('#tab_5_contents').addClass('tab_contents_active');", True)
            End If
        Catch ex As Exception
            Dim objgen As New GenFunction
            objgen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Registers the script through ScriptManager so it also reaches the browser after a partial
    ''' postback. When addScriptTag is True the script is wrapped in a document-ready handler.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' RegisterClientScriptBlock skips a second block with the same type and key. The key joins
        ' a timestamp to the second with a value from Rnd, so the many calls made within one
        ' request still get distinct keys.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

    ''' <summary>
    ''' The new page index must be set before rebinding, because DataBind renders the page the index
    ''' points at. The data is fetched again by the Expiry mode, and the client is then switched to
    ''' the grid tab.
    ''' </summary>
    Protected Sub grdCampDetails_PageIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdCampDetails.PageIndexChanging
        Try
            grdCampDetails.PageIndex = e.NewPageIndex

            Dim obj As New BloodBankBLL
            If chkExpiry.Checked Then
                grdCampDetails.DataSource = obj.GetStockedBloodBags(" = ", "", "", "", "", "", True, Trim(Session("HoCode")))
            Else
                grdCampDetails.DataSource = obj.GetStockedBloodBags(" = ", "", "", "", "", "", False, Trim(Session("HoCode")))
            End If

            grdCampDetails.DataBind()

            RunScript("$('#LiOne').removeClass('active');$('#LiTwo').addClass('active');", True)
            RunScript("$('#tab_5_contents').removeClass('tab_contents_active');$('#tab_grid_contents').addClass('tab_contents_active');", True)
        Catch ex As Exception
            Dim objgen As New GenFunction
            objgen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Protected Sub grdCampDetails_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdCampDetails.RowCommand
        Try
            If e.CommandName = "EditItem" Then
                ' Val reads only the leading digits of the argument, so "123A" gives 123 and
                ' passes, while "A123" gives 0 and is ignored. The full trimmed argument is what
                ' gets passed to the client edit function.
                If Val(e.CommandArgument) > 0 Then
                    Dim BagNo As String = e.CommandArgument.ToString.Trim

                    RunScript("LoadEditTargetPage('" & BagNo & "')", True)
                End If
            End If
        Catch ex As Exception
            Dim objgen As New GenFunction
            objgen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Searches the grid using only the boxes that hold text, with empty strings for the rest. The
    ''' bleeding id is always empty and the expired flag is always False, whatever mode the page is
    ''' in.
    ''' </summary>
    Protected Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim searchBagNo As String = ""
        Dim searchBloodVolume As String = ""
        Dim searchAdditionalInfo As String = ""
        Dim searchComponant As String = ""

        Dim searchBleedingId As String = ""

        If txtBagNo.Value.Length > 0 Then
            searchBagNo = txtBagNo.Value
        End If
        If txtComponent.Value.Length > 0 Then
            searchComponant = txtComponent.Value
        End If
        If txtBloodVolume.Value.Length > 0 Then
            searchBloodVolume = txtBloodVolume.Value
        End If
        If txtAdditionalInfo.Value.Length > 0 Then
            searchAdditionalInfo = txtAdditionalInfo.Value
        End If

        Dim obj As New BloodBankBLL
        grdCampDetails.DataSource = obj.GetStockedBloodBags(" = ", searchBleedingId, searchBagNo, searchComponant, _
                                                            searchBloodVolume, searchAdditionalInfo, False, Trim(Session("HoCode")))
        grdCampDetails.DataBind()
        LBLnodataApproved.Text = ""
        ' The label is hidden through an inline style here rather than Visible, so it stays in the
        ' markup but is not displayed.
        LBLnodataApproved.Style.Add("display", "none")

        If grdCampDetails.Rows.Count <= 0 Then
            RunScript("ShowError('Warning','No data exists ');", False)
        End If

        RunScript("$('#LiOne').removeClass('active');$('#LiTwo').addClass('active');", True)
        RunScript("$('#tab_5_contents').removeClass('tab_contents_active');$('#tab_grid_contents').addClass('tab_contents_active');", True)
    End Sub

    ''' <summary>
    ''' Saves the selected status. With a ShowExpiry value present it validates, collects the bag
    ''' numbers and updates directly. Otherwise it only writes the selected bags, status code,
    ''' remark and bleed codes into hidden fields and opens a confirmation dialog. DoStatusUpdation
    ''' takes those same four values.
    ''' </summary>
    Protected Sub btnRegistration_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRegistration.ServerClick
        Try
            Dim bagStatus As Boolean = False

            Dim obj As New BloodBankBLL
            Dim objgen As New GenFunction

            Dim bagstatuscode As String = ""
            Dim selectedBagNos As String = ""
            Dim selectedBleedCodes As String = ""
            Dim statusSTR As String = ""

            ' The button is disabled at the start and re-enabled in Finally on every exit path,
            ' including the early Exit Sub statements.
            RunScript("$('#btnRegistration').attr('disabled', 'disabled');", False)

            ' Any non-empty ShowExpiry value takes this path, whereas Page_Load turns on expiry
            ' mode only for the value 1.
            If Len(Request("ShowExpiry")) > 0 Then
                ' validateMandatoryData returns True when something is missing, so True means stop
                ' here. It has already shown the warning.
                If validateMandatoryData() Then
                    Exit Sub
                Else
                    bagstatuscode = "E"
                    selectedBagNos = ""
                    selectedBleedCodes = ""
                    Dim selBagNo As String = ""
                    ' Each ticked row with a non-empty hidden bag number is appended with a
                    ' trailing comma, for example "B1,B2,". The check that follows drops the final
                    ' comma, giving "B1,B2".
                    For nitm As Integer = 0 To rptBloodBagStock.Items.Count - 1 Step 1
                        If DirectCast(rptBloodBagStock.Items(nitm).FindControl("chkItemSelect"), CheckBox).Checked Then
                            selBagNo = DirectCast(rptBloodBagStock.Items(nitm).FindControl("hidBagNo"), HtmlInputHidden).Value
                            If selBagNo.Length > 0 Then
                                selectedBagNos = selectedBagNos & selBagNo.Trim & ","
                            End If
                        End If
                    Next

                    If selectedBagNos.Length > 0 Then
                        If Microsoft.VisualBasic.Right(selectedBagNos.Trim, 1) = "," Then
                            selectedBagNos = Microsoft.VisualBasic.Left(selectedBagNos.Trim, Microsoft.VisualBasic.Len(selectedBagNos.Trim) - 1)
                        End If
                    End If

                    ' The status text carries the current time. Bleed codes stay empty on this
                    ' path.
                    statusSTR = "Bag marked as Expired on " & objgen.GetDateString(System.DateTime.Now, "dd/MM/yyyy hh:mm:ss tt")

                    ' The update runs only when the session user holds the expiry-marking right.
                    ' Otherwise bagStatus stays False and the failure message below is shown.
                    If HasExpiryMarkingRight() Then bagStatus = obj.UpdateDamageUnusefulExpiredStatus(selectedBagNos.Trim.ToUpper, bagstatuscode, statusSTR, selectedBleedCodes, Trim(Session("HoCode")))
                End If
            Else
                If validateMandatoryData() = True Then
                    Exit Sub
                End If

                Dim selectedBagCount As Integer = 0
                For nitm As Integer = 0 To rptBloodBagStock.Items.Count - 1 Step 1
                    If DirectCast(rptBloodBagStock.Items(nitm).FindControl("chkItemSelect"), CheckBox).Checked Then
                        selectedBagCount = selectedBagCount + 1
                    End If
                Next

                If selectedBagCount > 0 Then
                    Dim sb As New StringBuilder
                    Dim remarktext As String = ""
                    Dim statustext As String = ""

                    ' When remarks are required, the typed remark is used as is. Otherwise a
                    ' timestamped sentence is generated. If several status boxes are ticked,
                    ' Damaged wins over Unuseful, which wins over Expired.
                    If CBool(hdnRemarkStatus.Value) Then
                        remarktext = txtRemarks.Value
                        If ChkDamaged.Checked Then
                            bagstatuscode = "D"
                            statustext = "Damaged"
                        ElseIf chkUnuseful.Checked Then
                            bagstatuscode = "U"
                            statustext = "Unuseful"
                        ElseIf chkExpired.Checked Then
                            bagstatuscode = "E"
                            statustext = "Expired"
                        End If
                    Else
                        If ChkDamaged.Checked Then
                            bagstatuscode = "D"
                            remarktext = "Bag marked as Damaged on " + objgen.GetDateString(System.DateTime.Now, "dd/MM/yyyy hh:mm:ss tt")
                            statustext = "Damaged"
                        ElseIf chkUnuseful.Checked Then
                            bagstatuscode = "U"
                            remarktext = "Bag Marked As Unuseful On " + objgen.GetDateString(System.DateTime.Now, "dd/MM/yyyy hh:mm:ss tt")
                            statustext = "Unuseful"
                        ElseIf chkExpired.Checked Then
                            bagstatuscode = "E"
                            remarktext = "Bag Marked As Expired On " + objgen.GetDateString(System.DateTime.Now, "dd/MM/yyyy hh:mm:ss tt")
                            statustext = "Expired"
                        End If
                    End If
                    ' With three bags and Damaged ticked the text reads "3 Bag(s) Will Update As
                    ' Damaged . Do you want to continue?".
                    sb.Append(selectedBagCount.ToString + " Bag(s) Will Update As " + statustext + " . Do you want to continue?")
                    selectedBagNos = ""
                    selectedBleedCodes = ""

                    Dim selBagNo As String = ""
                    For nitm As Integer = 0 To rptBloodBagStock.Items.Count - 1 Step 1
                        If DirectCast(rptBloodBagStock.Items(nitm).FindControl("chkItemSelect"), CheckBox).Checked Then
                            selBagNo = DirectCast(rptBloodBagStock.Items(nitm).FindControl("hidBagNo"), HtmlInputHidden).Value
                            If selBagNo.Length > 0 Then
                                selectedBagNos = selectedBagNos & selBagNo.Trim & ","
                            End If
                        End If
                    Next

                    If selectedBagNos.Length > 0 Then
                        If Microsoft.VisualBasic.Right(selectedBagNos.Trim, 1) = "," Then
                            selectedBagNos = Microsoft.VisualBasic.Left(selectedBagNos.Trim, Microsoft.VisualBasic.Len(selectedBagNos.Trim) - 1)
                        End If
                    End If

                    ' These hidden fields hold the values for the confirmation step. Only the
                    ' remark is JavaScript-encoded before it is placed in the script.
                    RunScript("$('#hidSelectedBags').val('" & selectedBagNos.Trim & "')", True)
                    RunScript("$('#hidBagStatus').val('" & bagstatuscode.Trim & "')", True)
                    RunScript("$('#hidStatusSTR').val('" & HttpUtility.JavaScriptStringEncode(remarktext.Trim) & "')", True)
                    RunScript("$('#hidSelectedBleedCodes').val('" & selectedBleedCodes.Trim & "')", True)

                    RunScript("$('#divConfirmationText').text('" & sb.ToString & "');", True)
                    ' The dialog script is registered without the document-ready wrapper. Exit Sub
                    ' skips the bagStatus handling below, but Finally still re-enables the button.
                    RunScript("$('#dialog').dialog('open');$('.ui-dialog-titlebar').show();", False)
                    Exit Sub
                Else
                    RunScript("ShowError('Warning','No Bag(s) Is Selected ');", False)
                    Exit Sub
                End If
            End If

            ' After a direct update the lists are rebound so the marked bags drop out of the view.
            If bagStatus = True Then
                RunScript("ShowSuccess();", False)
                InitializeContents()

                If Len(Request("bagText")) > 0 Then
                    ' This label text is set after InitializeContents, so the rebind does not
                    ' overwrite it.
                    LBLnodataApproved.Text = "No Bag(s) Exists For Expiry Marking"
                End If
            Else
                RunScript("ShowError('Warning','Sorry, Unable to save...Something went wrong ');", False)
                RunScript("$('#btnRegistration').removeAttr('disabled');", False)
            End If
        Catch ex As Exception
            ' The exception message is JavaScript-encoded so it can sit inside the quoted
            ' ShowError argument.
            RunScript("ShowError('Error','" + HttpUtility.JavaScriptStringEncode(ex.Message) + "');", False)
            Dim objgen As New GenFunction
            objgen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
            RunScript("$('#btnRegistration').removeAttr('disabled');", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when input is missing and shows only the first problem found. It checks, in
    ''' order: a status is chosen, at least one bag row is ticked, and a remark is present when
    ''' remarks are required. If an exception occurs it is logged and False is returned, which
    ''' callers treat as valid input.
    ''' </summary>
    Public Function validateMandatoryData() As Boolean
        Try
            Dim isMandatoryError As Boolean = False
            If ChkDamaged.Checked = False And chkUnuseful.Checked = False And chkExpired.Checked = False Then
                RunScript("ShowError('Warning','Bag Status Is Not Selected');", False)
                ChkDamaged.Focus()
                isMandatoryError = True
                Return isMandatoryError
            End If

            Dim blnCheckSelecteditem As Boolean = False
            For nitm As Integer = 0 To rptBloodBagStock.Items.Count - 1 Step 1
                If DirectCast(rptBloodBagStock.Items(nitm).FindControl("chkItemSelect"), CheckBox).Checked Then
                    blnCheckSelecteditem = True
                    Exit For
                End If
            Next
            If blnCheckSelecteditem = False Then
                RunScript("ShowError('Warning','No Bag(s) Selected');", False)
                isMandatoryError = True
                Return isMandatoryError
            End If

            ' CBool parses the "True" or "False" text that CheckRemarkStatus stored in the hidden
            ' field.
            If CBool(hdnRemarkStatus.Value) Then
                If txtRemarks.Value.Trim.Length <= 0 Then
                    RunScript("ShowError('Warning','Remark Not Selected');", False)
                    txtRemarks.Focus()
                    isMandatoryError = True
                    Return isMandatoryError
                End If
            End If

            Return isMandatoryError
        Catch ex As Exception
            Dim objgen As New GenFunction
            objgen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A page method that can be called from client script. Because it is Shared, it reads HoCode
    ''' through HttpContext.Current.Session. It returns "okay" when the update reports success,
    ''' "flop" when it does not or when the user lacks the right, and "Error ... " after an
    ''' exception.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function DoStatusUpdation(ByVal bags As String, ByVal BagStatus As String, ByVal StatusSTR As String, ByVal BleedingIDS As String) As String
        Dim updateStatus As Boolean = False
        Dim obj As New BloodBankBLL
        Try
            ' The menu right is checked here as well, since this method can be called without
            ' going through the page's save button.
            If HasExpiryMarkingRight() Then updateStatus = obj.UpdateDamageUnusefulExpiredStatus(bags, BagStatus, StatusSTR, BleedingIDS, Trim(System.Web.HttpContext.Current.Session("HoCode")))
            If updateStatus = True Then
                Return "okay"
            Else
                Return "flop"
            End If
        Catch ex As Exception
            Dim objgen As New GenFunction
            objgen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Error ... "
        Finally

        End Try
    End Function

    ' The right that shows the save bar (see InitializeRPTcontainerApproved), checked again before a bag is marked.
    Private Shared Function HasExpiryMarkingRight() As Boolean
        ' True when any menu row for the session's HoCode, user code and user name, in module
        ' "BB", has the unique id 'EXPIRY MARKING'.
        Dim userSession As SessionState.HttpSessionState = System.Web.HttpContext.Current.Session
        Dim objMenuBll As New MenuBLL
        Return objMenuBll.GetUserMenuData(userSession("HoCode"), userSession("UserCode"), userSession("UserName"), "BB", "S", "").Select("CMENU_UNIQUEID='EXPIRY MARKING'").Count > 0
    End Function

    ''' <summary>
    ''' Closing the upload panel rebinds both lists so they reflect any change made while it was
    ''' open.
    ''' </summary>
    Protected Sub btnCloseImgUpload_ServerClick(sender As Object, e As EventArgs) Handles btnCloseImgUpload.ServerClick
        InitializeContents()
    End Sub

    ''' <summary>
    ''' Applies the repeater's own filter boxes, leaving empty ones as empty strings. Like
    ''' btnSearch_Click it always passes False for the expired flag, and it renumbers the rows from
    ''' 1 before binding.
    ''' </summary>
    Protected Sub btnRptrSearch_Click(sender As Object, e As EventArgs) Handles btnRptrSearch.Click
        Dim searchBagNo As String = ""
        Dim searchBloodVolume As String = ""
        Dim searchAdditionalInfo As String = ""
        Dim searchComponant As String = ""

        Dim searchBleedingId As String = ""

        If txtRptrBagNo.Value.Length > 0 Then
            searchBagNo = txtRptrBagNo.Value
        End If
        If txtRptrComponent.Value.Length > 0 Then
            searchComponant = txtRptrComponent.Value
        End If
        If txtRptrBloodVolume.Value.Length > 0 Then
            searchBloodVolume = txtRptrBloodVolume.Value
        End If
        If txtRptrAdditionalInfo.Value.Length > 0 Then
            searchAdditionalInfo = txtRptrAdditionalInfo.Value
        End If

        Dim obj As New BloodBankBLL
        Dim dt As New DataTable

        dt = obj.GetStockedBloodBags(" = ", searchBleedingId, searchBagNo, searchComponant, searchBloodVolume, _
                                     searchAdditionalInfo, False, Trim(Session("HoCode")))
        If dt.Rows.Count > 0 Then
            dt.Columns.Add("SLNO").SetOrdinal(0)
            For i As Int32 = 0 To dt.Rows.Count - 1 Step 1
                dt.Rows(i)("SLNO") = (i + 1)
            Next

            rptBloodBagStock.DataSource = dt
            rptBloodBagStock.DataBind()
        Else
            ' Binding Nothing clears the rows left from the previous search.
            rptBloodBagStock.DataSource = Nothing
            rptBloodBagStock.DataBind()
        End If

        If rptBloodBagStock.Items.Count <= 0 Then
            RunScript("ShowError('Warning','No data exists ');", False)
        End If
    End Sub

    ''' <summary>
    ''' Clears only the grid's filter boxes and switches to the grid tab without rebinding, so the
    ''' grid keeps showing the last search until the next search or page change.
    ''' </summary>
    Protected Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        txtBagNo.Value = ""
        txtComponent.Value = ""
        txtBloodVolume.Value = ""
        txtAdditionalInfo.Value = ""

        RunScript("$('#LiOne').removeClass('active');$('#LiTwo').addClass('active');", True)
        RunScript("$('#tab_5_contents').removeClass('tab_contents_active');$('#tab_grid_contents').addClass('tab_contents_active');", True)
    End Sub

    ''' <summary>
    ''' Unlike btnClear_Click, this rebinds straight away, so the unfiltered list comes back at
    ''' once.
    ''' </summary>
    Protected Sub btnRptrClear_Click(sender As Object, e As EventArgs) Handles btnRptrClear.Click
        txtRptrBagNo.Value = ""
        txtRptrComponent.Value = ""
        txtRptrBloodVolume.Value = ""
        txtRptrAdditionalInfo.Value = ""

        InitializeContents()
    End Sub

    ''' <summary>
    ''' Clearing the repeater filters before InitializeContents makes sure the new mode's list is
    ''' loaded unfiltered. Leaving expiry mode also unticks Expired so it cannot carry over into a
    ''' normal marking.
    ''' </summary>
    Protected Sub chkExpiry_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkExpiry.CheckedChanged
        txtRptrBagNo.Value = ""
        txtRptrComponent.Value = ""
        txtRptrBloodVolume.Value = ""
        txtRptrAdditionalInfo.Value = ""

        InitializeContents()

        If chkExpiry.Checked Then
            chkExpired.Enabled = True
        Else
            chkExpired.Checked = False
            chkExpired.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the setting from DDLCancelRemakStatus for the session's HoCode as "True" or "False"
    ''' text, and shows the remark box only when it is True. Later postbacks read this stored value
    ''' rather than asking again.
    ''' </summary>
    Public Sub CheckRemarkStatus()
        Dim objbb As New Cylaza.Mediware.CAS.Domain.BloodBankBLL
        Dim SAVEREMARK_STATUS As Boolean = objbb.DDLCancelRemakStatus(Session("HoCode"))
        hdnRemarkStatus.Value = SAVEREMARK_STATUS.ToString
        If CBool(hdnRemarkStatus.Value) = True Then
            divRemark.Visible = True
        Else
            divRemark.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Counts the ticked repeater rows and enables the save button only when at least one is
    ''' ticked. The script is registered without a document-ready wrapper.
    ''' </summary>
    Protected Sub Check_Changed(sender As Object, e As EventArgs)
        Dim itemselectcount As Integer = 0
        For i As Integer = 0 To rptBloodBagStock.Items.Count - 1
            If CType(rptBloodBagStock.Items(i).FindControl("chkItemSelect"), CheckBox).Checked Then
                itemselectcount = itemselectcount + 1
            End If
        Next

        If itemselectcount > 0 Then
            RunScript("$('#btnRegistration').removeAttr('disabled');", False)
        Else
            RunScript("$('#btnRegistration').attr('disabled', 'disabled');", False)
        End If
    End Sub

End Class
