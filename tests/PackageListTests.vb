'******* ADD, EDIT, DELETE, CLEAR AND SAVE THE ADMISSION'S PACKAGE LIST
Public Class PackageListTests
    '******* THE PAGE OPENED FOR A NEW PATIENT, THE ADMISSION'S PACKAGE TP1 PREFILLED
    Private Shared Function OpenPatient(Optional ByVal ptNo As String = Nothing) As Site
        Dim site As New Site
        ' Without a ptNo a fresh discharged patient is created, so each test gets its own
        ' admission and package rows.
        site.Open("?Pt_No=" & If(ptNo, NewPatient()))
        Return site
    End Function

    Private Shared Sub Enter(ByVal site As Site, ByVal pkCode As String, ByVal amount As String, ByVal packAmount As String, ByVal discountPer As String)
        site.Fields("hidPkcode") = pkCode
        site.Fields("txtPackName") = pkCode
        site.Fields("txtAmount") = amount
        site.Fields("txtPackAmount") = packAmount
        site.Fields("txtDiscountPer") = discountPer
        ' 01/12/2026 is the NewPatient admission date, so the start passes the admission-date
        ' check, and the end equals the start because a one-day duration counts the start day.
        site.Fields("txtStdate") = "01/12/2026"
        site.Fields("txtDuration") = "1"
        site.Fields("txtEndDate") = "01/12/2026"
    End Sub

    <Fact>
    Public Sub AddListsThePackageWithItsEndDateAndClearsTheEntry()
        Dim site As Site = OpenPatient()
        site.Fields("txtDuration") = "3"
        site.Fields("txtEndDate") = "05/12/2026"
        site.PostBack("btAddPack")
        Assert.Equal({"TP1"}, site.Rows("hidPkcode"))
        ' The listed amount is TP1's room-type rate of 24000 at two decimals, not its package
        ' amount of 25000.
        Assert.Equal({"24000.00"}, site.Rows("hidAmount"))
        ' A duration of 3 from 01/12/2026 lists 03/12/2026, replacing the typed 05/12/2026,
        ' because the start day counts as the first day.
        Assert.Equal({"03/12/2026"}, site.Rows("hidEndDate"))
        Assert.Equal({"", "", "", ""}, {site.Fields("hidPkcode"), site.Fields("txtPackName"), site.Fields("txtAmount"), site.Fields("txtStdate")})
    End Sub

    ''' <summary>
    ''' Each case blanks or changes one prefilled field; 30/11/2026 is one day before the admission,
    ''' so the start-date check refuses it.
    ''' </summary>
    <Theory>
    <InlineData("hidPkcode", "", "Enter package details.")>
    <InlineData("txtStdate", "", "Enter package start date.")>
    <InlineData("txtDuration", "", "Enter package duration.")>
    <InlineData("txtStdate", "30/11/2026", "Package start date cannot be less than admission date.")>
    Public Sub AddRefusesAnIncompleteEntry(ByVal field As String, ByVal value As String, ByVal message As String)
        Dim site As Site = OpenPatient()
        site.Fields(field) = value
        site.PostBack("btAddPack")
        Assert.Equal({message}, site.Messages)
        Assert.Empty(site.Rows("hidPkcode"))
    End Sub

    <Fact>
    Public Sub AddRefusesAPackageTwice()
        Dim site As Site = OpenPatient()
        site.PostBack("btAddPack")
        ' Entering TP1 again after it is listed is refused even with different amounts, so the
        ' list keeps a single TP1.
        Enter(site, "TP1", "24000", "25000", "")
        site.PostBack("btAddPack")
        Assert.Equal({"Package duplicated... "}, site.Messages)
        Assert.Equal({"TP1"}, site.Rows("hidPkcode"))
    End Sub

    <Fact>
    Public Sub ModeNDiscountsTheSecondAndThirdPackages()
        Dim site As Site = OpenPatient()
        site.PostBack("btAddPack")
        Enter(site, "TP2", "3800", "4000", "10")
        site.PostBack("btAddPack")
        Enter(site, "TP3", "1400", "1500", "15")
        site.PostBack("btAddPack")
        Assert.Equal({"TP1", "TP2", "TP3"}, site.Rows("hidPkcode"))
        ' With package mode N and the hospital's 10 and 15 percent, TP2's package amount of 4000
        ' less 10% is 3600, and TP3's 1500 less 15% is 1275; the first package keeps its rate
        ' undiscounted.
        Assert.Equal({"24000.00", "3600.00", "1275.00"}, site.Rows("hidAmount"))
        Assert.Equal({"0", "10.00", "15.00"}, site.Rows("hidDiscountPer"))
        Assert.Matches("<tr class=""pkrow"">\s*<td>1</td>[\s\S]*<td>2</td>[\s\S]*<td>3</td>", site.Html)
        ' Deleting the first row makes TP2 first, which drops its discount (4000.00 at 0), and TP3
        ' second at 10%: 1500 × 0.9 = 1350.
        site.PostBack("rptPackage$ctl00$lnkDelete")
        Assert.Equal({"4000.00", "1350.00"}, site.Rows("hidAmount"))
        Assert.Equal({"0", "10.00"}, site.Rows("hidDiscountPer"))
    End Sub

    <Fact>
    Public Sub EditFillsTheEntryAndAddReplacesTheRow()
        Dim ptNo As String = NewPatient()
        SavePackage(ptNo, 1, "TP1", 24000)
        Dim site As Site = OpenPatient(ptNo)
        ' ctl00 is the repeater's first row; Edit copies the row into the entry and sets hidEdit
        ' to Y, so Add replaces that row instead of refusing a duplicate.
        site.PostBack("rptPackage$ctl00$lnkEdit")
        Assert.Equal({"TP1", "Test Package 1", "24000.00", "24000.00", "Y"}, {site.Fields("hidPkcode"), site.Fields("txtPackName"), site.Fields("txtAmount"), site.Fields("txtPackAmount"), site.Fields("hidEdit")})
        site.Fields("txtDuration") = "4"
        site.PostBack("btAddPack")
        Assert.Equal({"TP1"}, site.Rows("hidPkcode"))
        Assert.Equal({"4"}, site.Rows("hidDuration"))
        Assert.Equal({"24000.00"}, site.Rows("hidAmount"))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRowUnlessBillItemsAreMappedToIt()
        Dim ptNo As String = NewPatient()
        SavePackage(ptNo, 1, "TP1", 24000)
        SavePackage(ptNo, 2, "TP2", 3800)
        ' The 250 bill item is mapped to TP2 only, so the second row (ctl01) cannot be deleted
        ' while TP1's row can.
        Exec("INSERT INTO bill_item VALUES ('I' || @p0, 'TP2', 'Dressing', 250)", ptNo)
        Dim site As Site = OpenPatient(ptNo)
        site.PostBack("rptPackage$ctl01$lnkDelete")
        Assert.Equal({"Cannot remove,Already items are mapped with this package ... "}, site.Messages)
        Assert.Equal({"TP1", "TP2"}, site.Rows("hidPkcode"))
        site.PostBack("rptPackage$ctl00$lnkDelete")
        Assert.Equal({"TP2"}, site.Rows("hidPkcode"))
        Assert.Equal({"3800.00"}, site.Rows("hidAmount"))
        ' The remaining row is renumbered 1 on screen.
        Assert.Matches("<tr class=""pkrow"">\s*<td>1</td>", site.Html)
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheEntryThenTheScreen()
        Dim site As Site = OpenPatient()
        site.PostBack("btAddPack")
        Enter(site, "TP2", "3800", "4000", "10")
        ' btClearPack empties only the entry fields and keeps the list; btClear then resets the
        ' patient and empties the list as well.
        site.PostBack("btClearPack")
        Assert.Equal({"", "", "", ""}, {site.Fields("hidPkcode"), site.Fields("txtPackName"), site.Fields("txtAmount"), site.Fields("txtDiscountPer")})
        Assert.Equal({"TP1"}, site.Rows("hidPkcode"))
        ' btClear is a submit button, so it is posted by Click rather than PostBack.
        site.Click("btClear")
        Assert.Equal({"", "", ""}, {site.Fields("txtPatientID"), site.Fields("txtName"), site.Fields("hidIpno")})
        Assert.Empty(site.Rows("hidPkcode"))
    End Sub

    <Fact>
    Public Sub SaveReplacesTheSavedListAndReadsItBack()
        Dim ptNo As String = NewPatient()
        SavePackage(ptNo, 1, "TP3", 1400)
        Dim site As Site = OpenPatient(ptNo)
        site.PostBack("rptPackage$ctl00$lnkDelete")
        ' The saved TP3 is deleted and the prefilled TP1 added, so the save must replace the table
        ' rather than append to it.
        site.PostBack("btAddPack")
        site.PostBack("btSave")
        Assert.Equal({"Data saved successfully."}, site.Messages)
        ' The stored pkn_amount is TP1's rate of 24000 and pkn_actamount its package amount of
        ' 25000.
        Assert.Equal("TP1 24000.00 25000.00", CStr(Exec("SELECT string_agg(pk_code || ' ' || pkn_amount || ' ' || pkn_actamount, ',') FROM patient_package WHERE pt_no = @p0", ptNo)))
        Assert.Equal({"24000.00"}, site.Rows("hidAmount"))
        site.PostBack("rptPackage$ctl00$lnkDelete")
        site.PostBack("btSave")
        ' Saving an empty list deletes every row for the admission.
        Assert.Equal(0L, CLng(Exec("SELECT count(*) FROM patient_package WHERE pt_no = @p0", ptNo)))
    End Sub
End Class
