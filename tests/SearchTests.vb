'******* OPENING THE PAGE AND SEARCHING AN IN-PATIENT
Public Class SearchTests
    <Fact>
    Public Sub OpeningReadsTheHospitalSettings()
        Dim site As New Site
        site.Open("?ShowDuration=Y")
        ' The expected value is read from the H1 hospital row, the hospital these tests use.
        Assert.Equal(Db.Exec("SELECT hon_decimal FROM hospital WHERE ho_code = 'H1'").ToString, site.Fields("hidDecimal"))
        Assert.Equal("N", site.Fields("hidPackageMode"))
        ' 10.00 and 15.00 are H1's second and third package discounts in ip_param, the percentages
        ' applied in ModeNDiscountsTheSecondAndThirdPackages.
        Assert.Equal("10.00", site.Fields("hidSecPackDiscount"))
        Assert.Equal("15.00", site.Fields("hidThdPackDiscount"))
        Assert.Equal("Y", site.Fields("hidShowPakageDuration"))
        Assert.Contains("id=""trPack""", site.Html)
    End Sub

    <Fact>
    Public Sub PackageModeOHidesThePackageAmountRow()
        ' Mode O is set only for this test and restored to N in the Finally, since the other tests
        ' expect mode N.
        Db.Exec("UPDATE ip_param SET ipc_packagemode = 'O' WHERE ho_code = 'H1'")
        Try
            Dim site As New Site
            site.Open()
            Assert.Equal("O", site.Fields("hidPackageMode"))
            Assert.DoesNotContain("id=""trPack""", site.Html)
        Finally
            Db.Exec("UPDATE ip_param SET ipc_packagemode = 'N' WHERE ho_code = 'H1'")
        End Try
    End Sub

    <Fact>
    Public Sub SearchShowsTheDischargedPatientAndSavedPackages()
        Dim ptNo As String = NewPatient()
        SavePackage(ptNo, 1, "TP2", 3800)
        Dim site As New Site
        site.Open()
        ' The number is typed in lower case with spaces, and the search puts it back in its
        ' stored, trimmed upper-case form.
        site.Fields("txtPatientID") = " " & ptNo.ToLower & " "
        site.Click("btnPatientSearch")
        Assert.Equal(ptNo, site.Fields("txtPatientID"))
        ' The stored name is upper case, but the page shows it in title case.
        Assert.Equal("Anna Varghese", site.Fields("txtName"))
        ' NewPatient's admission number is "I" followed by the patient number.
        Assert.Equal("I" & ptNo, site.Fields("txtIpno"))
        Assert.Equal("01/12/2026", site.Fields("txtAdmissionDate"))
        ' The saved package list appears on search, with TP2 at the amount SavePackage stored.
        Assert.Equal({"TP2"}, site.Rows("hidPkcode"))
        Assert.Equal({"3800.00"}, site.Rows("hidAmount"))
    End Sub

    <Fact>
    Public Sub OpeningWithPtNoPrefillsTheAdmissionPackage()
        Dim site As New Site
        site.Open("?Pt_No=" & NewPatient())
        Assert.Equal("Test Package 1", site.Fields("txtPackName"))
        Assert.Equal("TP1", site.Fields("hidPkcode"))
        ' The prefilled amount is TP1's rate at room type TRT and the package amount is TP1's own,
        ' both shown without decimals, unlike listed rows.
        Assert.Equal("24000", site.Fields("txtAmount"))
        Assert.Equal("25000", site.Fields("txtPackAmount"))
        Assert.Equal("01/12/2026", site.Fields("txtStdate"))
        ' Start and end are the admission and discharge dates, five days counting the first.
        Assert.Equal("05/12/2026", site.Fields("txtEndDate"))
        Assert.Equal("5", site.Fields("txtDuration"))
        ' Nothing is listed until Add is pressed.
        Assert.Empty(site.Rows("hidPkcode"))
    End Sub

    <Theory>
    <InlineData("empty", "Please enter Patient ID")>
    <InlineData("unknown", "No such patient is available")>
    <InlineData("blocked", "Record held by MRD")>
    <InlineData("admitted", "Patient not discharged")>
    <InlineData("billed", "Patient already billed")>
    Public Sub SearchRefuses(ByVal patient As String, ByVal message As String)
        Dim ptNo As String = ""
        ' Each case builds a patient that trips one check: an unknown number, an undischarged
        ' admission, a patient_message row, or a discharge_bill row for the admission; "empty"
        ' searches a blank number.
        Select Case patient
            Case "unknown" : ptNo = "NOSUCHPATIENT"
            Case "admitted" : ptNo = NewPatient(discharged:=False)
            Case "blocked", "billed"
                ptNo = NewPatient()
                Exec(If(patient = "blocked", "INSERT INTO patient_message VALUES (@p0, 'Record held by MRD')", "INSERT INTO discharge_bill (ip_no) VALUES ('I' || @p0)"), ptNo)
        End Select
        Dim site As New Site
        site.Open()
        site.Fields("txtPatientID") = ptNo
        site.Click("btnPatientSearch")
        Assert.Equal({message}, site.Messages)
        ' A refused search fills in no patient details.
        Assert.Equal("", site.Fields("txtName"))
    End Sub
End Class
