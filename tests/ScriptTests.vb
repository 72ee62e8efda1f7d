'******* WHAT THE PAGE'S SCRIPTS ASK OF THE SERVER
Public Class ScriptTests
    <Fact>
    Public Sub GetEndDateCountsTheStartDayIn()
        ' Five days from 30/12/2026, counting the start day, end on 03/01/2027 across the year
        ' end; a date not in DD/MM/YYYY form gives "N".
        Assert.Equal("{""d"":{""Enddate"":""03/01/2027""}}", Site.PageMethod("GetEndDate", "{""StDate"":""30/12/2026"",""Duration"":""5""}"))
        Assert.Equal("{""d"":{""Enddate"":""N""}}", Site.PageMethod("GetEndDate", "{""StDate"":""2026-12-30"",""Duration"":""5""}"))
    End Sub

    <Fact>
    Public Sub GetPackageFindsAPackageByCodeOrNameAtTheRoomType()
        NewPatient()
        Assert.Equal("{""d"":{""Pkcode"":""TP2"",""PackName"":""Test Package 2"",""Amount"":""3800.00"",""PackAmount"":""4000.00""}}", Site.PageMethod("GetPackage", "{""Package"":""TP2"",""RtCode"":""TRT""}"))
        ' A leading space and lower case still find TP3 by name.
        Assert.Contains("""Pkcode"":""TP3""", Site.PageMethod("GetPackage", "{""Package"":"" test package 3"",""RtCode"":""TRT""}"))
        ' An unknown room type has no package_rate row, so the lookup answers "N".
        Assert.Equal("{""d"":{""Pkcode"":""N""}}", Site.PageMethod("GetPackage", "{""Package"":""TP2"",""RtCode"":""NO-SUCH-ROOM""}"))
    End Sub

    <Fact>
    Public Sub DiscountEditRightFollowsTheUsersMenu()
        Dim site As New Site
        ' The right is removed first so the first Open reads N whatever earlier runs left, and the
        ' Finally removes the inserted menu again.
        Db.Exec("DELETE FROM user_menu WHERE ho_code = 'H1' AND user_code = 'U1' AND cmenu_uniqueid = 'ALLOW_PACKAGE_DISCOUNT_EDIT'")
        site.Open()
        Assert.Equal("N", site.Fields("hidEditright"))
        Db.Exec("INSERT INTO user_menu VALUES ('H1', 'U1', 'IP', 'ALLOW_PACKAGE_DISCOUNT_EDIT')")
        Try
            site.Open()
            Assert.Equal("Y", site.Fields("hidEditright"))
        Finally
            Db.Exec("DELETE FROM user_menu WHERE ho_code = 'H1' AND user_code = 'U1' AND cmenu_uniqueid = 'ALLOW_PACKAGE_DISCOUNT_EDIT'")
        End Try
    End Sub
End Class
