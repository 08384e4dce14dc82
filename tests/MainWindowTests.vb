''' <summary>
''' These tests check the About box's place, TopMost setting and version text against the main
''' window, and check that importing an INI file moves the window and turns on AlwaysOnTop.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub AboutCentresOnTheMainWindowAndShowsTheVersion()
        Dim form As MainForm = FreshMainForm()
        form.Bounds = New System.Drawing.Rectangle(100, 50, 400, 300)
        form.Settings.CurrentSettings.AlwaysOnTop = True
        AppUtils.OwnerForm = form

        Using about As New AboutForm
            about.Show()
            ' The form spans 100 to 500 across and 50 to 350 down, so its centre is at (300, 200).
            Assert.Equal(300 - about.Width \ 2, about.Left)
            Assert.Equal(200 - about.Height \ 2, about.Top)
            Assert.True(about.TopMost)
            Dim version As Version = GetType(AboutForm).Assembly.GetName().Version
            Assert.EndsWith(version.Major & "." & version.Minor, about.lblAppVersion.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ImportSettingsMovesTheWindowAndTurnsAlwaysOnTopOn()
        Dim form As MainForm = FreshMainForm()
        form.ImportSettings(WriteIni("[DecodedString136]", "DecodedString121=40", "DecodedString122=60", "AlwaysOnTop=True"))

        Assert.Equal(New System.Drawing.Point(40, 60), form.Location)
        Assert.True(form.TopMost)
        Assert.True(form.AlwaysOnTopMenuItem.Checked)
    End Sub

End Class
