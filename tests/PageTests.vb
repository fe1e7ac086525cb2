''' <summary>
''' The jobs of the page, driven over HTTP through the site that host/test.sh starts (nginx in front of
''' fastcgi-mono-server4), against its database.
''' </summary>
Public Class PageTests
    ''' <summary>
    ''' Each test gets its own client and so its own cookie container, which means a fresh session
    ''' per test; the tests all share one database, so they run one after another.
    ''' </summary>
    Private ReadOnly page As New PageClient

    Public Sub New()
        ' Reset runs before every test. It empties BloodBags, sets RemarkRequired back to 0 and
        ' restores the single right row for H01/U01, so each test starts from the same stock and
        ' settings.
        PageClient.Reset()
    End Sub

    <Fact>
    Public Sub OpenListsTheHospitalsStockInBothTabs()
        ' Of these four bags, only 1001 and 1002 pass the Status = 'S' AND HoCode filter of
        ' GetStockedBloodBags; 1003 is Damaged and 2001 belongs to H02.
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        PageClient.AddBag("1002", "FFP", 200, "A+", -2)
        PageClient.AddBag("1003", "PRBC", 450, "B+", 30, status:="D")
        PageClient.AddBag("2001", "PRBC", 450, "B+", 30, hoCode:="H02")

        page.Get()

        Assert.Contains(">Blood/Component Bag Damage / Unuseful / Expiry Marking</span>", page.Html)
        ' The order follows ORDER BY ExpiryTime, BagNo. Bag 1002 expired two days ago and 1001
        ' expires in twenty days, so 1002 comes first in both tabs.
        Assert.Equal({"1002", "1001"}, page.StockBags())
        Assert.Equal({"1002", "1001"}, page.GridBags())
        Assert.DoesNotContain("id=""LBLnodataApproved""", page.Html)
    End Sub

    <Fact>
    Public Sub OpenWithoutStockShowsTheNoDataLabels()
        page.Get()

        ' With no bag in stock, both lists render no rows, and the page shows its no-data labels
        ' and table instead.
        Assert.Empty(page.StockBags())
        Assert.Matches("id=""LBLnodataApproved""[^>]*>No data Found<", page.Html)
        Assert.Contains("$('#tblNoDataVisible').css('display', '');", page.Html)
        Assert.Contains("id=""LBLgridNodataError""", page.Html)
    End Sub

    <Fact>
    Public Sub SaveBarFollowsTheUsersRightAndRemarkBoxTheHospitalsSetting()
        page.Get()
        ' After Reset the user holds one right row and RemarkRequired is 0, so the save bar is
        ' shown and the remark box is not rendered.
        Assert.Contains("$('#divBottomSave').show();", page.Html)
        Assert.DoesNotContain("id=""divRemark""", page.Html)

        PageClient.Sql("DELETE FROM UserMenuRights")
        ' DDLCancelRemakStatus reads RemarkRequired through Convert.ToBoolean, so the value 1
        ' reads as True.
        PageClient.Sql("UPDATE HospitalSettings SET RemarkRequired = 1 WHERE HoCode = 'H01'")
        page.Get()
        Assert.Contains("$('#divBottomSave').hide();", page.Html)
        Assert.Contains("$('#PNLinfo').hide();", page.Html)
        Assert.Contains("id=""divRemark""", page.Html)
    End Sub

    <Fact>
    Public Sub StockSearchFiltersByEveryBoxAndWarnsWhenNothingMatches()
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        PageClient.AddBag("1002", "PRBC", 450, "O+", 20)
        PageClient.AddBag("1003", "FFP", 450, "O+", 20)
        PageClient.AddBag("1004", "PRBC", 450, "A+", 20)
        page.Get()

        ' The filters are joined with AND. Bag 1002 is the only PRBC bag that has volume 450 and
        ' info O+.
        page.Post("btnRptrSearch", "Search", "txtRptrComponent", "PRBC", "txtRptrBloodVolume", "450", "txtRptrAdditionalInfo", "O+")
        Assert.Equal({"1002"}, page.StockBags())

        ' Post starts from the inputs rendered by the last answer, so the boxes keep their
        ' previous values unless overridden. Blanking them here lets AddFilter skip them, since it
        ' ignores values that are empty after Trim, which leaves only the bag-number filter.
        page.Post("btnRptrSearch", "Search", "txtRptrBagNo", "1003", "txtRptrComponent", "", "txtRptrBloodVolume", "", "txtRptrAdditionalInfo", "")
        Assert.Equal({"1003"}, page.StockBags())

        ' The other boxes still hold their blank values, so only bag 9999 is searched for, and it
        ' matches nothing.
        page.Post("btnRptrSearch", "Search", "txtRptrBagNo", "9999")
        Assert.Empty(page.StockBags())
        Assert.Contains("ShowError('Warning','No data exists ');", page.Html)
    End Sub

    <Fact>
    Public Sub StockClearEmptiesTheBoxesAndListsAllAgain()
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        PageClient.AddBag("1002", "FFP", 200, "A+", 20)
        page.Get()
        page.Post("btnRptrSearch", "Search", "txtRptrBagNo", "1001")

        page.Post("btnRptrClear", "Clear")

        Assert.Equal({"1001", "1002"}, page.StockBags())
        ' The negative lookahead asserts that the bag-number box no longer carries the value 1001
        ' that the earlier search typed in.
        Assert.Matches("<input name=""txtRptrBagNo"" id=""txtRptrBagNo"" type=""text""(?![^>]*value=""1001"")", page.Html)
    End Sub

    <Fact>
    Public Sub GridSearchAndClearKeepTheSecondTab()
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        PageClient.AddBag("1002", "FFP", 200, "A+", 20)
        page.Get()

        ' The grid tab has its own search boxes and buttons. After each postback the second tab
        ' must stay the active one.
        page.Post("btnSearch", "Search", "txtComponent", "FFP")
        Assert.Equal({"1002"}, page.GridBags())
        Assert.Contains("$('#tab_grid_contents').addClass('tab_contents_active');", page.Html)

        page.Post("btnSearch", "Search", "txtComponent", "WB")
        Assert.Contains("ShowError('Warning','No data exists ');", page.Html)

        page.Post("btnClear", "Clear")
        Assert.DoesNotContain("value=""WB""", page.Html)
        Assert.Contains("$('#tab_grid_contents').addClass('tab_contents_active');", page.Html)
    End Sub

    <Fact>
    Public Sub PagerShowsTheChosenPageOfFifteen()
        ' Seventeen bags expire in 1 to 17 days, so expiry order equals bag-number order.
        For bag As Integer = 1001 To 1017
            PageClient.AddBag(bag.ToString, "PRBC", 350, "", bag - 1000)
        Next
        page.Get()
        Assert.Equal(15, page.GridBags().Length)

        ' "Page$2" is the postback argument a GridView pager sends for page 2. With fifteen rows
        ' per page, only bags 1016 and 1017 remain for it.
        page.Post("__EVENTTARGET", "grdCampDetails", "__EVENTARGUMENT", "Page$2")

        Assert.Equal({"1016", "1017"}, page.GridBags())
        Assert.Contains("$('#tab_grid_contents').addClass('tab_contents_active');", page.Html)
    End Sub

    <Fact>
    Public Sub GridEditIconLoadsThatBagForMarking()
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        PageClient.AddBag("1002", "FFP", 200, "A+", 30)
        page.Get()

        ' An image button posts its click coordinates as name.x and name.y. Row ctl03 is the
        ' grid's second data row, which is bag 1002 because it expires after 1001.
        page.Post("grdCampDetails$ctl03$imgEdit.x", "5", "grdCampDetails$ctl03$imgEdit.y", "5")

        Assert.Contains("LoadEditTargetPage('1002')", page.Html)
    End Sub

    <Fact>
    Public Sub ExpiryTickListsOnlyExpiredBagsAndLocksTheStatus()
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        PageClient.AddBag("1002", "FFP", 200, "A+", -1)
        page.Get()

        ' This posts the tick as its auto-postback would. The expired-only search appends the
        ' Expired clause, so only bag 1002 remains, as it expired a day ago.
        page.Post("__EVENTTARGET", "chkExpiry", "chkExpiry", "on")
        Assert.Equal({"1002"}, page.StockBags())
        Assert.DoesNotContain("id=""divSearch""", page.Html)
        Assert.Matches("<input id=""chkExpired"" type=""checkbox"" name=""chkExpired"" checked=""checked"" />", page.Html)
        Assert.Matches("<input id=""ChkDamaged"" type=""checkbox"" name=""ChkDamaged"" disabled=""disabled"" />", page.Html)

        ' Nothing drops the field from the form, as a browser does for an unticked box, which
        ' brings back the full list and the search boxes.
        page.Post("__EVENTTARGET", "chkExpiry", "chkExpiry", Nothing)
        Assert.Equal({"1002", "1001"}, page.StockBags())
        Assert.Contains("id=""divSearch""", page.Html)
    End Sub

    <Fact>
    Public Sub ExpiryModeMarksTheTickedBagsExpiredAtOnce()
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        PageClient.AddBag("1002", "FFP", 200, "A+", -1)
        PageClient.AddBag("1003", "FFP", 200, "A+", -2)
        ' In expiry mode the list holds only the expired bags: 1003, which expired two days ago,
        ' comes before 1002, which expired one day ago.
        page.Get("?ShowExpiry=1")
        Assert.Contains(">Blood/Component Expiry Marking</span>", page.Html)
        Assert.Equal({"1003", "1002"}, page.StockBags())
        Assert.DoesNotContain("id=""ChkDamaged""", page.Html)

        ' In this mode the save button marks the ticked bag Expired straight away, with no
        ' confirmation step.
        page.Post("__EVENTTARGET", "btnRegistration", page.RowField("1002", "chkItemSelect"), "on")

        Assert.Contains("ShowSuccess();", page.Html)
        Assert.Equal({"1003"}, page.StockBags())
        Assert.Equal("E", PageClient.Sql("SELECT Status FROM BloodBags WHERE BagNo = '1002'"))
        Assert.StartsWith("Bag marked as Expired on ", PageClient.Sql("SELECT StatusRemark FROM BloodBags WHERE BagNo = '1002'"))

        PageClient.Sql("DELETE FROM UserMenuRights")
        ' Without a right row the save fails with a warning, and bag 1003 keeps status S.
        page.Post("__EVENTTARGET", "btnRegistration", page.RowField("1003", "chkItemSelect"), "on")
        Assert.Contains("ShowError('Warning','Sorry, Unable to save...Something went wrong ');", page.Html)
        Assert.Equal("S", PageClient.Sql("SELECT Status FROM BloodBags WHERE BagNo = '1003'"))

        ' When bagText names a bag, the page returns a script that ticks all rows; CheckBoxTests
        ' covers which bag numbers it picks.
        page.Get("?ShowExpiry=1&bagText=1003")
        Assert.Contains("$('[id$=_chkSelectAll]').click();", page.Html)
    End Sub

    <Fact>
    Public Sub TickingRowsEnablesSaveAndUntickingAllDisablesIt()
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        page.Get()
        Dim tick As String = page.RowField("1001", "chkItemSelect")
        ' The form name separates its parts with $, while the rendered id uses _ in their place.
        Assert.Contains("id=""" & tick.Replace("$", "_") & """", page.Html)

        page.Post("__EVENTTARGET", tick, tick, "on")
        Assert.Contains("$('#btnRegistration').removeAttr('disabled');", page.Html)

        page.Post("__EVENTTARGET", tick, tick, Nothing)
        Assert.Contains("$('#btnRegistration').attr('disabled', 'disabled');", page.Html)
    End Sub

    <Fact>
    Public Sub SaveChecksStatusRowsAndRemarkBeforeAskingToConfirm()
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        PageClient.AddBag("1002", "FFP", 200, "A+", 20)
        PageClient.Sql("UPDATE HospitalSettings SET RemarkRequired = 1 WHERE HoCode = 'H01'")
        page.Get()
        Dim tick1 As String = page.RowField("1001", "chkItemSelect")
        Dim tick2 As String = page.RowField("1002", "chkItemSelect")

        ' The checks run in this order: the status first, then the ticked rows, then the remark,
        ' which is required here because RemarkRequired is 1.
        page.Post("__EVENTTARGET", "btnRegistration", tick1, "on")
        Assert.Contains("ShowError('Warning','Bag Status Is Not Selected');", page.Html)

        ' The previous answer may render tick1 as ticked, so Nothing leaves it out of the form.
        page.Post("__EVENTTARGET", "btnRegistration", "chkUnuseful", "on", tick1, Nothing)
        Assert.Contains("ShowError('Warning','No Bag(s) Selected');", page.Html)

        page.Post("__EVENTTARGET", "btnRegistration", "chkUnuseful", "on", tick1, "on", tick2, "on")
        Assert.Contains("ShowError('Warning','Remark Not Selected');", page.Html)

        page.Post("__EVENTTARGET", "btnRegistration", "chkUnuseful", "on", tick1, "on", tick2, "on", "txtRemarks", "Seal broken")
        ' A full selection only opens the confirmation dialog, filling hidden inputs for the page
        ' method. The bags keep status S until the user confirms.
        Assert.Contains("$('#divConfirmationText').text('2 Bag(s) Will Update As Unuseful . Do you want to continue?');", page.Html)
        Assert.Contains("$('#dialog').dialog('open');", page.Html)
        Assert.Equal("1001,1002", page.ScriptValue("hidSelectedBags"))
        Assert.Equal("U", page.ScriptValue("hidBagStatus"))
        Assert.Equal("Seal broken", page.ScriptValue("hidStatusSTR"))
        Assert.Equal("S", PageClient.Sql("SELECT Status FROM BloodBags WHERE BagNo = '1001'"))
    End Sub

    <Fact>
    Public Sub ConfirmingUpdatesTheBagsAndBackReloadsTheLists()
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        PageClient.AddBag("1002", "FFP", 200, "A+", 20)
        page.Get()
        page.Post("__EVENTTARGET", "btnRegistration", "ChkDamaged", "on", page.RowField("1002", "chkItemSelect"), "on")
        ' With no remark box shown, the status text is generated from the chosen status.
        Assert.StartsWith("Bag marked as Damaged on ", page.ScriptValue("hidStatusSTR"))

        ' This sends the hidden values that the dialog's Yes would post to the page method.
        Dim answer As String = page.DoStatusUpdation(page.ScriptValue("hidSelectedBags"), page.ScriptValue("hidBagStatus"),
                                                     page.ScriptValue("hidStatusSTR"), page.ScriptValue("hidSelectedBleedCodes"))

        Assert.Equal("okay", answer)
        Assert.Equal("D", PageClient.Sql("SELECT Status FROM BloodBags WHERE BagNo = '1002'"))
        Assert.StartsWith("Bag marked as Damaged on ", PageClient.Sql("SELECT StatusRemark FROM BloodBags WHERE BagNo = '1002'"))
        ' After confirming, Back lists only the bag that is still in stock, in both tabs.
        page.Post("btnCloseImgUpload", "Back")
        Assert.Equal({"1001"}, page.StockBags())
        Assert.Equal({"1001"}, page.GridBags())
    End Sub

    <Fact>
    Public Sub PageMethodAnswersFlopForNoRightOrBagAndErrorOnAFailure()
        PageClient.AddBag("1001", "PRBC", 350, "O+", 20)
        PageClient.AddBag("2001", "PRBC", 350, "O+", 20, hoCode:="H02")

        PageClient.Sql("DELETE FROM UserMenuRights")
        ' Without a right row the page method refuses the update.
        Assert.Equal("flop", page.DoStatusUpdation("1001", "D", "x", "BL1001"))
        PageClient.Sql("INSERT INTO UserMenuRights VALUES ('H01', 'U01', 'BB', 'EXPIRY MARKING')")
        ' Bag 9999 does not exist, 2001 fails the HoCode filter, and BL9999 fails the BleedingID
        ' filter. In each case ExecuteNonQuery returns 0, so the update reads as False.
        Assert.Equal("flop", page.DoStatusUpdation("9999", "D", "x", ""))
        Assert.Equal("flop", page.DoStatusUpdation("2001", "D", "x", ""))
        Assert.Equal("flop", page.DoStatusUpdation("1001", "D", "x", "BL9999"))
        ' AddBag sets BleedingID to 'BL' followed by the bag number, so BL1001 matches bag 1001.
        Assert.Equal("okay", page.DoStatusUpdation("1001", "D", "x", "BL1001"))
        ' Bag 1001 is now Damaged, and the update only touches bags with Status = 'S', so marking
        ' it again changes no row.
        Assert.Equal("flop", page.DoStatusUpdation("1001", "U", "x", ""))

        ' Renaming the table makes every query fail. Finally renames it back so that later tests
        ' still find BloodBags.
        PageClient.Sql("ALTER TABLE BloodBags RENAME TO BloodBagsAway")
        Try
            Assert.Equal("Error ... ", page.DoStatusUpdation("1001", "D", "x", ""))
        Finally
            PageClient.Sql("ALTER TABLE BloodBagsAway RENAME TO BloodBags")
        End Try
    End Sub

    <Fact>
    Public Sub TabToShowPicksTheTab()
        ' The tabtoshow query value selects which tab is made active when the page opens.
        page.Get("?tabtoshow=second")
        Assert.Contains("$('#tab_5_contents').removeClass('tab_contents_active');$('#tab_grid_contents').addClass('tab_contents_active');", page.Html)

        page.Get("?tabtoshow=first")
        Assert.Contains("$('#tab_grid_contents').removeClass('tab_contents_active');$('#tab_5_contents').addClass('tab_contents_active');", page.Html)
    End Sub

    <Fact>
    Public Sub CaughtExceptionsGoToTheLogFile()
        ' AddToLogFile falls back to BloodBank.log when the LogFile setting is unset, and this
        ' test reads that file.
        Dim log As String = IO.Path.Combine(PageClient.DataDirectory, "BloodBank.log")
        IO.File.Delete(log)
        PageClient.Sql("ALTER TABLE BloodBags RENAME TO BloodBagsAway")
        Try
            page.Get()
        Finally
            PageClient.Sql("ALTER TABLE BloodBagsAway RENAME TO BloodBags")
        End Try

        Dim text As String = IO.File.ReadAllText(log)
        ' The entry holds the message, followed by Convert.ToString(ex), which is why the
        ' exception's type name and SQLite's own message appear in it.
        Assert.Contains("Method : InitializeRPTcontainerApproved , Exception: ", text)
        Assert.Contains("Mono.Data.Sqlite.SqliteException", text)
        Assert.Contains("no such table: BloodBags", text)
    End Sub
End Class
