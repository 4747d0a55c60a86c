Imports libExtensions

''' <summary>
''' Each test builds and shows a real frmAbout through ShowAbout, then reads its controls by name;
''' Using disposes the form.
''' </summary>
Public Class AboutFormTests

    Private Shared Function Label(form As Form, name As String) As String
        ' Find searches nested controls too; if no control has the name, indexing the empty array
        ' throws instead of failing an assertion.
        Return form.Controls.Find(name, True)(0).Text
    End Function

    Private Shared Function ShowAbout(maintenance As String) As frmAbout
        ' Every property is set in the initializer, before Show; only the maintenance text varies
        ' between tests.
        Dim frm As New frmAbout With {
            .SoftwareVersion = "5.1", .ReleaseDate = "2026-11-30", .LicensedTo = "County Club",
            .LicenseType = "Site", .PurchaseDate = "2024-01-02", .MaintCoverage = maintenance, .eJudgeStatus = "Enabled",
            .UserName = "Pat", .UserEmail = "pat@club.example", .UserPhone = "555-0100", .Address = "1 Pool Road",
            .CityStateZip = "Springfield"}
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub ShowsTheValuesItsCallerSet()
        Using frm = ShowAbout("Covered to 2027-01-02")
            Assert.Equal("5.1", Label(frm, "lblVersion"))
            Assert.Equal("2026-11-30", Label(frm, "lblReleased"))
            Assert.Equal("County Club", Label(frm, "lblLicensedTo"))
            Assert.Equal("Site", Label(frm, "lblLicenseType"))
            Assert.Equal("2024-01-02", Label(frm, "lblPurchaseDate"))
            Assert.Equal("Covered to 2027-01-02", Label(frm, "lblMaintenance"))
            Assert.Equal("Enabled", Label(frm, "lbleJudge"))
            ' With a covered maintenance text, the label must not be red.
            Assert.NotEqual(Color.Red, frm.Controls.Find("lblMaintenance", True)(0).ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub ExpiredMaintenanceTurnsRed()
        Using frm = ShowAbout("Maintenance HAS EXPIRED")
            ' Only the maintenance text differs from the first test, so the red colour comes from
            ' that text alone.
            Assert.Equal(Color.Red, frm.Controls.Find("lblMaintenance", True)(0).ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub LicenseContactShowsTheSixDetails()
        Dim details As String() = Nothing
        Using frm = ShowAbout(Nothing), timer As New Timer With {.Interval = 200}
            ' The timer starts before the click so its ticks can reach the dialog while the click
            ' is still running, copy the six labels and close it.
            AddHandler timer.Tick,
                Sub()
                    Dim dialog = Application.OpenForms.OfType(Of frmDetails)().FirstOrDefault()
                    ' Ticks before the dialog exists or is visible do nothing.
                    If dialog Is Nothing OrElse Not dialog.Visible Then Return
                    details = {"lblLicensedTo", "lblContact", "lblEmail", "lblPhone", "lblAddress", "lblCSZ"}.
                        Select(Function(name) Label(dialog, name)).ToArray()
                    CType(dialog.Controls.Find("btnClose", True)(0), Button).PerformClick()
                End Sub
            timer.Start()
            CType(frm.Controls.Find("btnContact", True)(0), Button).PerformClick()
            Assert.True(frm.Enabled)
        End Using
        Assert.Equal({"County Club", "Pat", "pat@club.example", "555-0100", "1 Pool Road", "Springfield"}, details)
    End Sub

End Class
