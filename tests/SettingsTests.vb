''' <summary>
''' These tests check the settings: a save followed by a load, an INI import that changes only the
''' keys the file holds, and the range checks applied while values are read.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub SavedSettingsComeBackOnLoad()
        Dim form As MainForm = FreshMainForm()
        form.Settings.Load()
        form.Left = 41
        form.Top = 0
        With form.Settings.CurrentSettings
            .PicturesFolder = Path.DirectorySeparatorChar & "pictures"
            .IntervalSeconds = 10
            .LaunchMinimized = True
            .AlwaysOnTop = True
            .Sequential = False
        End With
        form.Settings.Save()
        ' Joined, the saved values read as before: "41" "0" and "4" "10".
        form.Left = 4
        form.Top = 10
        form.Settings.Save()

        ' The form's Left is changed before the reload, so the 4 checked below must come from the
        ' saved file.
        form.Left = 0
        form.Settings = New SettingsManager()
        form.Settings.Load()
        With form.Settings.CurrentSettings
            Assert.Equal(4, .Left)
            Assert.Equal(10, .Top)
            ' The folder comes back with a trailing separator added.
            Assert.Equal(Path.DirectorySeparatorChar & "pictures" & Path.DirectorySeparatorChar, .PicturesFolder)
            Assert.Equal(10, .IntervalSeconds)
            Assert.True(.LaunchMinimized)
            Assert.True(.AlwaysOnTop)
            Assert.False(.Sequential)
        End With
    End Sub

    <Fact>
    Public Sub IniImportOverridesOnlyWhatTheFileHolds()
        Dim form As MainForm = FreshMainForm()
        form.Settings.Load()
        form.Settings.CurrentSettings.IntervalSeconds = 7
        form.Settings.CurrentSettings.MaxRecentItems = 4
        form.Settings.Save()
        Environment.SetEnvironmentVariable("PICTURE_ROOT", "/pictures")

        ' The [Other] section and the line starting with ";" are skipped. The section and key
        ' match despite case and spaces, and %PICTURE_ROOT% expands to /pictures.
        form.Settings.LoadFromFile(WriteIni(
            "[Other]", "DecodedString131=20",
            "[decodedstring136]", ";DecodedString137=9",
            " decodedstring121 = 40 ", "DecodedString59=%PICTURE_ROOT%/holiday/",
            "AlwaysOnTop=True", "LaunchMinimized=True"))

        With form.Settings.CurrentSettings
            Assert.Equal(40, .Left)
            Assert.Equal("/pictures/holiday/", .PicturesFolder)
            Assert.True(.AlwaysOnTop)
            Assert.True(.LaunchMinimized)
            Assert.Equal(7, .IntervalSeconds)
            Assert.Equal(4, .MaxRecentItems)
        End With
    End Sub

    <Fact>
    Public Sub ValidationKeepsOnlyAllowedQualityAndInterval()
        Dim form As MainForm = FreshMainForm()
        ' Out-of-range values are replaced, as the asserts show: 3 becomes an ImageQuality of 6
        ' and 61 becomes an IntervalSeconds of 3, while 0 and 60 below are kept.
        form.Settings.LoadFromFile(WriteIni("[DecodedString136]", "DecodedString128=3", "DecodedString131=61"))
        Assert.Equal(6, form.Settings.CurrentSettings.ImageQuality)
        Assert.Equal(3, form.Settings.CurrentSettings.IntervalSeconds)

        form.Settings.LoadFromFile(WriteIni("[DecodedString136]", "DecodedString128=0", "DecodedString131=60"))
        Assert.Equal(0, form.Settings.CurrentSettings.ImageQuality)
        Assert.Equal(60, form.Settings.CurrentSettings.IntervalSeconds)
    End Sub

End Class
