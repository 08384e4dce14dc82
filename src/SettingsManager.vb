' Holds the program's settings in two sets: defaults, partly taken from the main window, and a
' current set read from an in-memory XML element tree that is written back to a file only when its
' content differs. Load resets the current values to the defaults, overlays each key read through
' ReadValue, and then runs ValidateSettings. LoadFromFile does the same and then overlays any keys
' found in an INI section. ReadValue, WriteValue and RemoveValue all go through EnsureLoaded,
' which loads the XML once and caches it in settingsXml. Save pushes all 21 fields through
' WriteValue before WriteToFile persists the tree, and DecodedString10 serves throughout as the
' marker for a missing value.
Imports StringDecoding

Public Class SettingsManager

    Public Shared Instance As SettingsManager

    'Settings Version
    Private Const SettingsVersionMajor As Integer = 1
    Private Const SettingsVersionMinor As Integer = 1

    'Registry
    Private Const RegistryPath = "HKEY_CURRENT_USER\Software\EvriZo.com\Pixie"
    ''' <summary>
    ''' With As New on both declarators, each name gets its own SettingsValues instance, so editing
    ''' CurrentSettings never changes DefaultSettings.
    ''' </summary>
    Public CurrentSettings, DefaultSettings As New SettingsValues

    ''' <summary>
    ''' Root of the cached settings tree, which stays Nothing until EnsureLoaded first runs; every
    ''' read, write and remove works on this tree, and only WriteToFile touches the disk.
    ''' </summary>
    Private settingsXml As XElement
    Private Const OptionsFileName As String = "PixieOptions.xml"

    ''' <summary>
    ''' A plain bag of public fields. Adding a setting means adding it to ApplyDefaults, Load,
    ''' LoadFromFile and Save, because each lists the fields one by one.
    ''' </summary>
    Public Class SettingsValues

        ''' <summary>
        ''' Starts as the same DecodedString10 value that the loaders treat as absent, and
        ''' ApplyDefaults replaces it. The other fields sit at 0 or False until then.
        ''' </summary>
        Public PicturesFolder As String = StringTable.DecodedString10()
        Public ViewMode As Integer
        Public Left As Integer             'Start Position Left
        Public Top As Integer              'Start Position Top
        Public Width As Integer            'Start Size Width
        Public Height As Integer           'Start Size Height
        Public ShowToolbar As Boolean
        Public IgnoreSavedPlacement As Boolean
        Public ShowStatusBar As Boolean
        Public ImageQuality As Integer
        Public CheckForUpdates As Boolean
        Public ShowGrid As Boolean
        Public IntervalSeconds As Integer
        Public ShowHints As Boolean
        Public LoopPlayback As Boolean
        Public Fullscreen As Boolean
        Public PlaySounds As Boolean
        Public MaxRecentItems As Integer
        Public LaunchMinimized As Boolean
        Public AlwaysOnTop As Boolean
        Public Sequential As Boolean

    End Class

    ''' <summary>
    ''' Fills DefaultSettings and then copies it field by field into CurrentSettings. Copying the
    ''' values, rather than sharing the object, keeps the two sets independent.
    ''' </summary>
    Private Sub ApplyDefaults()
        'Apply Default Values
        With DefaultSettings
            .PicturesFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
            .ViewMode = 1
            ' The default geometry is wherever MainForm is when this runs, so the window's
            ' position at load time becomes the fallback for any position the store lacks.
            .Left = My.Forms.MainForm.Left
            .Top = My.Forms.MainForm.Top
            .Width = My.Forms.MainForm.Width
            .Height = My.Forms.MainForm.Height
            .ShowToolbar = True
            .IgnoreSavedPlacement = False
            .ShowStatusBar = True
            .ImageQuality = 6
            .CheckForUpdates = True
            .ShowGrid = False
            .IntervalSeconds = 3
            .ShowHints = True
            .LoopPlayback = True
            .Fullscreen = False
            .PlaySounds = True
            .MaxRecentItems = 10
            .LaunchMinimized = False
            .AlwaysOnTop = False
            .Sequential = True
        End With

        'Make defaults the current values
        With CurrentSettings
            .PicturesFolder = DefaultSettings.PicturesFolder
            .ViewMode = DefaultSettings.ViewMode
            .Left = DefaultSettings.Left
            .Top = DefaultSettings.Top
            .Width = DefaultSettings.Width
            .Height = DefaultSettings.Height
            .ShowToolbar = DefaultSettings.ShowToolbar
            .IgnoreSavedPlacement = DefaultSettings.IgnoreSavedPlacement
            .ShowStatusBar = DefaultSettings.ShowStatusBar
            .ImageQuality = DefaultSettings.ImageQuality
            .CheckForUpdates = DefaultSettings.CheckForUpdates
            .ShowGrid = DefaultSettings.ShowGrid
            .IntervalSeconds = DefaultSettings.IntervalSeconds
            .ShowHints = DefaultSettings.ShowHints
            .LoopPlayback = DefaultSettings.LoopPlayback
            .Fullscreen = DefaultSettings.Fullscreen
            .PlaySounds = DefaultSettings.PlaySounds
            .MaxRecentItems = DefaultSettings.MaxRecentItems
            .LaunchMinimized = DefaultSettings.LaunchMinimized
            .AlwaysOnTop = DefaultSettings.AlwaysOnTop
            .Sequential = DefaultSettings.Sequential
        End With
    End Sub

    ''' <summary>
    ''' Errors are caught here and shown as a warning. Fields assigned before the failure keep their
    ''' read values, and the rest keep the defaults from ApplyDefaults.
    ''' </summary>
    Public Sub Load()
        'Load user settings
        Try
            ' Must run first, because every ReadValue below falls back to a DefaultSettings field
            ' that is only filled here.
            ApplyDefaults()
            With CurrentSettings
                ' ReadValue returns a String. VB converts it implicitly into each Integer or
                ' Boolean field, and a value that cannot convert throws into the Catch below.
                .PicturesFolder = ReadValue(StringTable.DecodedString59(), DefaultSettings.PicturesFolder, False)
                .ViewMode = ReadValue(StringTable.DecodedString43(), DefaultSettings.ViewMode, False)
                .Left = ReadValue(StringTable.DecodedString121(), DefaultSettings.Left, False)
                .Top = ReadValue(StringTable.DecodedString122(), DefaultSettings.Top, False)
                .Width = ReadValue(StringTable.DecodedString123(), DefaultSettings.Width, False)
                .Height = ReadValue(StringTable.DecodedString124(), DefaultSettings.Height, False)
                ' Boolean fields pass True so that ReadValue collapses the stored text into one of
                ' two fixed strings before the conversion to Boolean.
                .ShowToolbar = ReadValue(StringTable.DecodedString125(), DefaultSettings.ShowToolbar, True)
                .IgnoreSavedPlacement = ReadValue(StringTable.DecodedString126(), DefaultSettings.IgnoreSavedPlacement, True)
                .ShowStatusBar = ReadValue(StringTable.DecodedString127(), DefaultSettings.ShowStatusBar, True)
                .ImageQuality = ReadValue(StringTable.DecodedString128(), DefaultSettings.ImageQuality, False)
                .CheckForUpdates = ReadValue(StringTable.DecodedString129(), DefaultSettings.CheckForUpdates, True)
                .ShowGrid = ReadValue(StringTable.DecodedString130(), DefaultSettings.ShowGrid, True)
                .IntervalSeconds = ReadValue(StringTable.DecodedString131(), DefaultSettings.IntervalSeconds, False)
                .ShowHints = ReadValue(StringTable.DecodedString132(), DefaultSettings.ShowHints, True)
                .LoopPlayback = ReadValue(StringTable.DecodedString133(), DefaultSettings.LoopPlayback, True)
                .Fullscreen = ReadValue(StringTable.DecodedString134(), DefaultSettings.Fullscreen, True)
                .PlaySounds = ReadValue(StringTable.DecodedString135(), DefaultSettings.PlaySounds, True)
                .MaxRecentItems = ReadValue(StringTable.DecodedString137(), DefaultSettings.MaxRecentItems, False)
                .LaunchMinimized = ReadValue("LaunchMinimized", DefaultSettings.LaunchMinimized, True)
                .AlwaysOnTop = ReadValue("AlwaysOnTop", DefaultSettings.AlwaysOnTop, True)
                .Sequential = ReadValue("Sequential", DefaultSettings.Sequential, True)

                ' Under a debugger, update checks are switched off whatever the store says, and
                ' this is applied before validation.
                If Debugger.IsAttached Then
                    .CheckForUpdates = False
                End If
                ' Runs after all fields are read, so corrections such as an off-screen position
                ' reset to 0,0 override the stored values.
                ValidateSettings()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, AppUtils.GetTitle(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Layers an INI file over the normal load. It has no Try, so a value that fails conversion,
    ''' such as non-numeric text for ViewMode, raises to the caller.
    ''' </summary>
    Public Sub LoadFromFile(ByVal path As String)
        ' Even when the file is missing, the XML settings and defaults are still fully loaded
        ' first.
        Load()
        If IO.File.Exists(path) Then
            With CurrentSettings
                ' Every key is read from the DecodedString136 section with DecodedString10 as its
                ' default, so a key absent from the file comes back as that marker.
                Dim folderValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString59(), StringTable.DecodedString10(), True)
                Dim viewModeValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString43(), StringTable.DecodedString10(), False)
                Dim leftValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString121(), StringTable.DecodedString10(), False)
                Dim topValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString122(), StringTable.DecodedString10(), False)
                Dim heightValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString124(), StringTable.DecodedString10(), False)
                Dim widthValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString123(), StringTable.DecodedString10(), False)
                Dim toolbarValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString125(), StringTable.DecodedString10(), False)
                Dim ignorePlacementValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString126(), StringTable.DecodedString10(), False)
                Dim statusBarValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString127(), StringTable.DecodedString10(), False)
                Dim qualityValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString128(), StringTable.DecodedString10(), False)
                Dim updatesValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString129(), StringTable.DecodedString10(), False)
                Dim gridValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString130(), StringTable.DecodedString10(), False)
                Dim intervalValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString131(), StringTable.DecodedString10(), False)
                Dim hintsValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString132(), StringTable.DecodedString10(), False)
                Dim loopValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString133(), StringTable.DecodedString10(), False)
                Dim fullscreenValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString134(), StringTable.DecodedString10(), False)
                Dim soundsValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString135(), StringTable.DecodedString10(), False)
                Dim recentValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), StringTable.DecodedString137(), StringTable.DecodedString10(), False)
                Dim launchMinimizedValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), "LaunchMinimized", StringTable.DecodedString10(), False)
                Dim alwaysOnTopValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), "AlwaysOnTop", StringTable.DecodedString10(), False)
                Dim sequentialValue As String = IniFile.ReadValue(path, StringTable.DecodedString136(), "Sequential", StringTable.DecodedString10(), False)

                ' Only keys that came back different from the marker replace the values from Load.
                ' A file that sets just a few keys changes only those.
                If folderValue <> StringTable.DecodedString10() Then
                    .PicturesFolder = folderValue
                End If
                If viewModeValue <> StringTable.DecodedString10() Then
                    ' The String is converted implicitly to Integer, and text such as "abc" throws
                    ' InvalidCastException.
                    .ViewMode = viewModeValue
                End If
                If leftValue <> StringTable.DecodedString10() Then
                    .Left = leftValue
                End If
                If topValue <> StringTable.DecodedString10() Then
                    .Top = topValue
                End If
                If widthValue <> StringTable.DecodedString10() Then
                    .Width = widthValue
                End If
                If heightValue <> StringTable.DecodedString10() Then
                    .Height = heightValue
                End If
                If toolbarValue <> StringTable.DecodedString10() Then
                    .ShowToolbar = toolbarValue
                End If
                If ignorePlacementValue <> StringTable.DecodedString10() Then
                    .IgnoreSavedPlacement = ignorePlacementValue
                End If
                If statusBarValue <> StringTable.DecodedString10() Then
                    .ShowStatusBar = statusBarValue
                End If
                If qualityValue <> StringTable.DecodedString10() Then
                    .ImageQuality = qualityValue
                End If
                If updatesValue <> StringTable.DecodedString10() Then
                    .CheckForUpdates = updatesValue
                    ' The debugger override is repeated only here, because Load already forced the
                    ' flag off and nothing else in this method changes it.
                    If Debugger.IsAttached Then
                        .CheckForUpdates = False
                    End If
                End If
                If gridValue <> StringTable.DecodedString10() Then
                    .ShowGrid = gridValue
                End If
                If hintsValue <> StringTable.DecodedString10() Then
                    .ShowHints = hintsValue
                End If
                If intervalValue <> StringTable.DecodedString10() Then
                    .IntervalSeconds = intervalValue
                End If
                If loopValue <> StringTable.DecodedString10() Then
                    .LoopPlayback = loopValue
                End If
                If fullscreenValue <> StringTable.DecodedString10() Then
                    .Fullscreen = fullscreenValue
                End If
                If soundsValue <> StringTable.DecodedString10() Then
                    .PlaySounds = soundsValue
                End If
                If recentValue <> StringTable.DecodedString10() Then
                    .MaxRecentItems = recentValue
                End If
                If launchMinimizedValue <> StringTable.DecodedString10() Then
                    .LaunchMinimized = launchMinimizedValue
                End If
                If alwaysOnTopValue <> StringTable.DecodedString10() Then
                    .AlwaysOnTop = alwaysOnTopValue
                End If
                If sequentialValue <> StringTable.DecodedString10() Then
                    .Sequential = sequentialValue
                End If

                ' Runs again because the INI values may have put the window off-screen or the
                ' interval out of range.
                ValidateSettings()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Works on the CurrentSettings of MainForm's Settings instance, not on Me, so the corrections
    ''' land on whichever manager that form holds.
    ''' </summary>
    Private Sub ValidateSettings()
        'Adjust invalid settings
        If Not IsOnScreen(My.Forms.MainForm.Settings.CurrentSettings.Left, My.Forms.MainForm.Settings.CurrentSettings.Top) Then
            My.Forms.MainForm.Settings.CurrentSettings.Left = 0
            My.Forms.MainForm.Settings.CurrentSettings.Top = 0
        End If
        ' A folder equal to the missing-value marker is left untouched.
        If My.Forms.MainForm.Settings.CurrentSettings.PicturesFolder <> StringTable.DecodedString10() Then
            If Not My.Forms.MainForm.Settings.CurrentSettings.PicturesFolder.EndsWith(StringTable.DecodedString118()) Then
                ' Appends DecodedString118 when the path does not already end with it and holds it
                ' at least once, as a folder directly under a drive or the root does. A path
                ' without it is left as it is.
                If My.Forms.MainForm.Settings.CurrentSettings.PicturesFolder.Contains(StringTable.DecodedString118()) Then
                    My.Forms.MainForm.Settings.CurrentSettings.PicturesFolder = My.Forms.MainForm.Settings.CurrentSettings.PicturesFolder & StringTable.DecodedString118()
                End If
            End If
        End If
        ' Only 0 and 6 are kept; any other quality, for example 3 or 10, becomes 6.
        If My.Forms.MainForm.Settings.CurrentSettings.ImageQuality <> 0 AndAlso My.Forms.MainForm.Settings.CurrentSettings.ImageQuality <> 6 Then
            My.Forms.MainForm.Settings.CurrentSettings.ImageQuality = 6
        End If
        ' Bounds are inclusive: 0 and 60 stay, while -1 or 61 falls back to the default interval,
        ' which is 3 after ApplyDefaults.
        If (My.Forms.MainForm.Settings.CurrentSettings.IntervalSeconds < 0) Or (My.Forms.MainForm.Settings.CurrentSettings.IntervalSeconds > 60) Then
            My.Forms.MainForm.Settings.CurrentSettings.IntervalSeconds = My.Forms.MainForm.Settings.DefaultSettings.IntervalSeconds
        End If
    End Sub

    ''' <summary>
    ''' Returns True if any attached screen contains the point. Both edges are inclusive, so on a
    ''' screen with Left 0 and Right 1920, X = 1920 still counts as on-screen.
    ''' </summary>
    Private Shared Function IsOnScreen(ByVal X As Integer, ByVal Y As Integer) As Boolean
        For Each SingleScreen In Screen.AllScreens
            If X >= SingleScreen.Bounds.Left AndAlso Y >= SingleScreen.Bounds.Top AndAlso X <= SingleScreen.Bounds.Right And Y <= SingleScreen.Bounds.Bottom Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Errors are reported as an information message box, and the file is not written when any step
    ''' throws first.
    ''' </summary>
    Public Sub Save()
        'Save all options when application closes
        Try
            WriteValue(StringTable.DecodedString59(), CurrentSettings.PicturesFolder, DefaultSettings.PicturesFolder)
            WriteValue(StringTable.DecodedString43(), CurrentSettings.ViewMode, DefaultSettings.ViewMode)
            WriteValue(StringTable.DecodedString125(), CurrentSettings.ShowToolbar, DefaultSettings.ShowToolbar)
            ' The live window geometry is copied into CurrentSettings before the four WriteValue
            ' calls below, which read those fields. If IgnoreSavedPlacement is set, the geometry
            ' from load time is written back unchanged.
            If Not CurrentSettings.IgnoreSavedPlacement Then
                My.Forms.MainForm.Settings.CurrentSettings.Left = My.Forms.MainForm.Left
                My.Forms.MainForm.Settings.CurrentSettings.Top = My.Forms.MainForm.Top
                My.Forms.MainForm.Settings.CurrentSettings.Width = My.Forms.MainForm.Width
                My.Forms.MainForm.Settings.CurrentSettings.Height = My.Forms.MainForm.Height
            End If
            WriteValue(StringTable.DecodedString126(), CurrentSettings.IgnoreSavedPlacement, DefaultSettings.IgnoreSavedPlacement)
            WriteValue(StringTable.DecodedString127(), CurrentSettings.ShowStatusBar, DefaultSettings.ShowStatusBar)
            WriteValue(StringTable.DecodedString128(), CurrentSettings.ImageQuality, DefaultSettings.ImageQuality)
            ' Integer and Boolean arguments become Strings implicitly on the way into WriteValue.
            WriteValue(StringTable.DecodedString121(), CurrentSettings.Left, DefaultSettings.Left)
            WriteValue(StringTable.DecodedString122(), CurrentSettings.Top, DefaultSettings.Top)
            WriteValue(StringTable.DecodedString123(), CurrentSettings.Width, DefaultSettings.Width)
            WriteValue(StringTable.DecodedString124(), CurrentSettings.Height, DefaultSettings.Height)
            WriteValue(StringTable.DecodedString129(), CurrentSettings.CheckForUpdates, DefaultSettings.CheckForUpdates)
            WriteValue(StringTable.DecodedString130(), CurrentSettings.ShowGrid, DefaultSettings.ShowGrid)
            WriteValue(StringTable.DecodedString131(), CurrentSettings.IntervalSeconds, DefaultSettings.IntervalSeconds)
            WriteValue(StringTable.DecodedString132(), CurrentSettings.ShowHints, DefaultSettings.ShowHints)
            WriteValue(StringTable.DecodedString133(), CurrentSettings.LoopPlayback, DefaultSettings.LoopPlayback)
            WriteValue(StringTable.DecodedString134(), CurrentSettings.Fullscreen, DefaultSettings.Fullscreen)
            WriteValue(StringTable.DecodedString135(), CurrentSettings.PlaySounds, DefaultSettings.PlaySounds)
            WriteValue(StringTable.DecodedString137(), CurrentSettings.MaxRecentItems, DefaultSettings.MaxRecentItems)
            WriteValue("LaunchMinimized", CurrentSettings.LaunchMinimized, DefaultSettings.LaunchMinimized)
            WriteValue("AlwaysOnTop", CurrentSettings.AlwaysOnTop, DefaultSettings.AlwaysOnTop)
            WriteValue("Sequential", CurrentSettings.Sequential, DefaultSettings.Sequential)

            ' Until now only the in-memory tree has changed. This call decides whether the file
            ' needs rewriting.
            WriteToFile()
        Catch ex As Exception
            MessageBox.Show(ex.Message, AppUtils.GetTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text of the child element named key, falling back to defaultValue when the
    ''' element is missing or holds the marker value. On any error, it shows a warning and returns
    ''' DecodedString10.
    ''' </summary>
    Public Function ReadValue(ByVal key As String, ByVal defaultValue As String, Optional ByVal isFlag As Boolean = False) As String
        'Return value from XML
        Try
            ' Stays the marker unless a matching element is found, so a missing element and an
            ' element holding the marker both reach the default.
            Dim result As String = StringTable.DecodedString10()
            EnsureLoaded()

            'If we find what we are looking for return that
            If settingsXml.Element(key) IsNot Nothing Then
                result = settingsXml.Element(key).Value
            End If

            'Check to see if we found what we were looking for
            If result = StringTable.DecodedString10() Then
                ' For Boolean fields, defaultValue arrives as the text of a VB Boolean, "True" or
                ' "False", and that text is normalized below like stored text.
                result = defaultValue
            End If

            If isFlag Then
                ' The first group, which includes the marker itself, maps to DecodedString138. Any
                ' other text, including anything unrecognized, maps to DecodedString143. The
                ' uppercase comparisons make those keys case-insensitive.
                If result = StringTable.DecodedString10() OrElse result = StringTable.DecodedString138() OrElse result.ToUpper = StringTable.DecodedString139() OrElse result.ToUpper = StringTable.DecodedString140() OrElse result.ToUpper = StringTable.DecodedString141() OrElse result.ToUpper = StringTable.DecodedString142() Then
                    result = StringTable.DecodedString138()
                Else
                    result = StringTable.DecodedString143()
                End If
            End If

            Return result
        Catch ex As Exception
            MessageBox.Show(ex.Message, AppUtils.GetTitle(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Callers assigning this to an Integer or Boolean field then face a conversion of the
            ' marker value.
            Return StringTable.DecodedString10()
        End Try
    End Function

    ''' <summary>
    ''' Writes a key into the in-memory tree. SetElementValue creates the child element when it is
    ''' missing and replaces its text when it exists.
    ''' </summary>
    Public Sub WriteValue(ByVal key As String, ByVal value As String, ByVal defaultValue As String, Optional ByVal isFlag As Boolean = False)
        'Set new value, create if doesn't exist
        Try
            EnsureLoaded()

            'If Setting isn't the current value, overwrite it
            If ReadValue(key, StringTable.DecodedString10(), False) <> value Then
                ' Runs only when the stored text differs from value, so an unchanged value leaves
                ' the tree as it is and WriteToFile can skip the save.
                settingsXml.SetElementValue(key, value)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, AppUtils.GetTitle(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first child element named key, if present. The change reaches disk only through
    ''' a later WriteToFile.
    ''' </summary>
    Public Sub RemoveValue(ByVal key As String)
        'Remove value if it exists
        Try
            EnsureLoaded()

            If settingsXml.Element(key) IsNot Nothing Then
                ' Element returns only the first match, so if duplicate elements exist, one
                ' survives each call.
                settingsXml.Element(key).Remove()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, AppUtils.GetTitle(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Maps recognized spellings onto one of two fixed strings and returns defaultValue for
    ''' anything else. The ToUpper calls need value to be non-Nothing once the first exact
    ''' comparison fails.
    ''' </summary>
    Public Function NormalizeFlag(ByVal value As String, ByVal defaultValue As String) As String
        ' The exact comparisons here are case-sensitive, while those after ToUpper are not.
        If value = StringTable.DecodedString138() OrElse value.ToUpper = StringTable.DecodedString139() OrElse value.ToUpper = StringTable.DecodedString140() OrElse value.ToUpper = StringTable.DecodedString141() OrElse value.ToUpper = StringTable.DecodedString142() Then
            value = StringTable.DecodedString138()
        ElseIf value = StringTable.DecodedString143() OrElse value = StringTable.DecodedString144() OrElse value.ToUpper = StringTable.DecodedString145() OrElse value.ToUpper = StringTable.DecodedString146() OrElse value.ToUpper = StringTable.DecodedString147() OrElse value.ToUpper = StringTable.DecodedString148() Then
            value = StringTable.DecodedString143()
        Else
            ' Unrecognized text is replaced by the caller's default, whereas ReadValue maps it to
            ' DecodedString143.
            value = defaultValue
        End If
        Return value
    End Function

    ''' <summary>
    ''' Loads the tree once. Later calls reuse settingsXml even if the file changes on disk.
    ''' </summary>
    Private Sub EnsureLoaded()
        If settingsXml Is Nothing Then
            ' The path is the folder from GetSettingsFolder joined with DecodedString149.
            ' WriteToFile uses the same join, so reads and writes target one file.
            If IO.File.Exists(GetSettingsFolder() & StringTable.DecodedString149()) Then
                settingsXml = XElement.Load(GetSettingsFolder() & StringTable.DecodedString149())
            Else
                ' With no file yet, it starts an empty root named DecodedString61, and WriteToFile
                ' creates the file later.
                settingsXml = New XElement(StringTable.DecodedString61())
            End If
        End If
    End Sub

    Private Sub WriteToFile()
        'Write from memory to file
        If settingsXml Is Nothing Then Exit Sub
        ' Re-reads the saved file and compares it with the tree, so a Save that changed nothing
        ' does not touch the disk.
        If IO.File.Exists(GetSettingsFolder() & StringTable.DecodedString149()) Then
            Dim savedXml As XElement = XElement.Load(GetSettingsFolder() & StringTable.DecodedString149())
            ' Compares names and values of all elements. When they match, the file is not
            ' rewritten.
            If XNode.DeepEquals(settingsXml, savedXml) Then
                Exit Sub
            End If
        End If

        ' The per-user folder may not exist on first save, so it is created before Save writes
        ' into it.
        If Not IO.Directory.Exists(GetSettingsFolder()) Then
            IO.Directory.CreateDirectory(GetSettingsFolder())
        End If

        ' Overwrites the whole file with the current tree.
        settingsXml.Save(GetSettingsFolder() & StringTable.DecodedString149())
    End Sub

    ''' <summary>
    ''' A settings file beside the executable takes precedence. Otherwise, the folder is
    ''' ApplicationData joined with DecodedString57, and this is checked again on every call.
    ''' </summary>
    Private Function GetSettingsFolder() As String
        If IO.File.Exists(Application.StartupPath & StringTable.DecodedString149()) Then
            Return Application.StartupPath
        Else
            ' The result is used by EnsureLoaded and WriteToFile, so creating or deleting the file
            ' beside the executable at runtime switches both to the other location.
            Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & StringTable.DecodedString57()
        End If
    End Function

End Class
