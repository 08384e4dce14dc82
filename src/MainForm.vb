''' <summary>
''' The main window ties three shared pieces together: the settings, the gallery store and the
''' playlist in Pictures. On load it reads the settings and galleries, places the window and opens
''' the saved pictures folder. Each action that changes the playlist (opening or rescanning a
''' folder, moving, sorting, shuffling, filtering, deleting a picture or choosing a gallery) ends in
''' ShowPlaylist, which refills the list box and shows the current picture. The updatingLists guard
''' stops those refills from being taken as the user's own choices. StopRequested is the flag a
''' running scan checks, and on close the settings and galleries are saved back.
''' </summary>
Public Class MainForm

    ''' <summary>The program's settings, created with the form so that ValidateSettings finds them.</summary>
    Public Settings As New SettingsManager

    ''' <summary>Set to stop a folder scan that is under way.</summary>
    Public StopRequested As Boolean

    ''' <summary>The pictures that the window lists and shows.</summary>
    Public Pictures As New Playlist

    ''' <summary>The gallery chosen in the Gallery menu, or Nothing.</summary>
    Private currentGallery As GalleryStore.Gallery

    ''' <summary>True while the lists are filled, so that their selection is not taken as a choice.</summary>
    Private updatingLists As Boolean

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppUtils.OwnerForm = Me
        ' Settings must load before ApplySettings and the folder check below, which read
        ' CurrentSettings, and the galleries must load before ShowGalleries lists them.
        Settings.Load()
        GalleryStore.Load()
        ' currentGallery is still Nothing here, so the combo box starts with no selection.
        ShowGalleries()
        ApplySettings()
        ' If the saved folder is gone, the window still shows the empty playlist and resets its
        ' title.
        If AppUtils.DirectoryExists(Settings.CurrentSettings.PicturesFolder) Then
            OpenFolder(Settings.CurrentSettings.PicturesFolder)
        Else
            ShowPlaylist()
        End If
    End Sub

    ''' <summary>Places the window and sets its options from the current settings.</summary>
    Friend Sub ApplySettings()
        With Settings.CurrentSettings
            If Not .IgnoreSavedPlacement Then
                Me.Left = .Left
                Me.Top = .Top
                Me.Width = .Width
                Me.Height = .Height
            End If
            ' Setting Checked raises its CheckedChanged handler, which writes the same value back
            ' into the settings.
            SequentialMenuItem.Checked = .Sequential
            ' Its CheckedChanged handler keeps TopMost in step with it.
            AlwaysOnTopMenuItem.Checked = .AlwaysOnTop
        End With
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Settings.Save()
        GalleryStore.Save()
    End Sub

    ''' <summary>Adds a folder's pictures to the playlist and makes it the pictures folder.</summary>
    Friend Sub OpenFolder(ByVal folder As String)
        ' The flag stays True after a Stop until it is cleared, so without this reset a leftover
        ' Stop would end the new scan at once.
        StopRequested = False
        ' Whether subfolders are scanned follows the menu item's check state at the time of the
        ' call.
        Pictures.AddFolder(folder, IncludeSubfoldersMenuItem.Checked)
        Settings.CurrentSettings.PicturesFolder = folder
        ShowPlaylist()
    End Sub

    ''' <summary>
    ''' Shows the playlist's state: its list with the current item selected, that picture and the
    ''' title. With nothing current, the first picture becomes current.
    ''' </summary>
    Friend Sub ShowPlaylist()
        ' After a new folder, a Clear or a Rescan the index is -1, so the first picture becomes
        ' current; on an empty playlist it stays -1.
        If Pictures.CurrentIndex = -1 AndAlso Pictures.Count > 0 Then Pictures.First()
        ' Clearing the items and setting SelectedIndex both raise SelectedIndexChanged; the flag
        ' makes that handler return so it does not write the index back.
        updatingLists = True
        PictureList.Items.Clear()
        PictureList.Items.AddRange(Pictures.Files.ToArray())
        ' This keeps an index past the end out of the list box: with Count 3, an index of 3 is
        ' skipped. An index of -1 on an empty list just clears the selection.
        If Pictures.CurrentIndex < Pictures.Count Then PictureList.SelectedIndex = Pictures.CurrentIndex
        updatingLists = False
        ShowCurrent()
    End Sub

    Private Sub ShowCurrent()
        Dim current As String = Pictures.Current()
        ' The old image is taken off the control before it is disposed, so the control never holds
        ' a disposed image.
        Dim oldImage As Image = PictureView.Image
        PictureView.Image = Nothing
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Me.Text = AppUtils.GetTitle()
        ' VB compares Nothing as equal to "", so neither an empty nor a missing current path takes
        ' this branch.
        If current <> "" Then
            Me.Text = AppUtils.GetTitle() & " - " & AppUtils.GetFileNameOnly(current)
            ' If the file cannot be read or is not an image, the view stays blank while the title
            ' still names the file.
            Try
                ' Read through memory, so that the file stays unlocked and can be deleted.
                PictureView.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(current)))
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub PictureList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureList.SelectedIndexChanged
        If updatingLists Then Exit Sub
        ' Only a click by the user gets here, so the playlist follows the list box and only the
        ' picture is redrawn, not the list.
        Pictures.CurrentIndex = PictureList.SelectedIndex
        ShowCurrent()
    End Sub

    Private Sub OpenFolderMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenFolderMenuItem.Click
        Using dialog As New FolderBrowserDialog
            dialog.SelectedPath = Settings.CurrentSettings.PicturesFolder
            ' The folder's pictures are added to whatever the playlist already holds.
            If dialog.ShowDialog(Me) = DialogResult.OK Then OpenFolder(dialog.SelectedPath)
        End Using
    End Sub

    Private Sub Rescan()
        StopRequested = False
        ' Rescan leaves the index at -1, as PlaylistTests shows, so ShowPlaylist then makes the
        ' first picture current.
        Pictures.Rescan()
        ShowPlaylist()
    End Sub

    Private Sub RescanMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RescanMenuItem.Click
        Rescan()
    End Sub

    Private Sub StopMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StopMenuItem.Click
        ' This only raises the flag; the scan reads it between subfolders, so the scan that is
        ' running is what stops.
        StopRequested = True
    End Sub

    Private Sub DeletePictureMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeletePictureMenuItem.Click
        Dim current As String = Pictures.Current()
        ' The playlist loses the entry only when DeleteFile reports success. With True, Remove
        ' moves the current position as the last move did.
        If AppUtils.DeleteFile(current) Then Pictures.Remove(current, True)
        ShowPlaylist()
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' All four navigation items come through here. The path that Move returns is not used, because
    ''' ShowPlaylist reads the new current item itself.
    ''' </summary>
    Private Sub MoveTo(ByVal direction As Playlist.Advance)
        Pictures.Move(direction)
        ShowPlaylist()
    End Sub

    Private Sub FirstMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstMenuItem.Click
        MoveTo(Playlist.Advance.First)
    End Sub

    Private Sub PreviousMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviousMenuItem.Click
        MoveTo(Playlist.Advance.Previous)
    End Sub

    Private Sub NextMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextMenuItem.Click
        MoveTo(Playlist.Advance.Next)
    End Sub

    Private Sub LastMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LastMenuItem.Click
        MoveTo(Playlist.Advance.Last)
    End Sub

    Private Sub SortMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SortMenuItem.Click
        Pictures.Sort()
        ShowPlaylist()
    End Sub

    Private Sub ShuffleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShuffleMenuItem.Click
        Pictures.Shuffle()
        ShowPlaylist()
    End Sub

    Private Sub FilterMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterMenuItem.Click
        ' InputBox returns an empty string when cancelled, so Cancel clears the filter. The rescan
        ' then applies the new filter to the folders already chosen.
        Pictures.Filter = InputBox("Comma-separated filter:", AppUtils.GetTitle(), Pictures.Filter)
        Rescan()
    End Sub

    Private Sub SequentialMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SequentialMenuItem.CheckedChanged
        Settings.CurrentSettings.Sequential = SequentialMenuItem.Checked
    End Sub

    ''' <summary>Lists the galleries in the Gallery menu, with the current one selected.</summary>
    Private Sub ShowGalleries()
        updatingLists = True
        GalleryComboBox.Items.Clear()
        For Each gallery As GalleryStore.Gallery In GalleryStore.Galleries
            GalleryComboBox.Items.Add(gallery.GetDisplayName())
        Next
        ' IndexOf gives -1 for a Nothing or unknown gallery, which leaves no selection, as after a
        ' deletion.
        GalleryComboBox.SelectedIndex = GalleryStore.Galleries.IndexOf(currentGallery)
        updatingLists = False
    End Sub

    ''' <summary>Makes the chosen gallery current and shows its enabled pages as the playlist.</summary>
    Private Sub GalleryComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GalleryComboBox.SelectedIndexChanged
        ' -1 shows up when the items are cleared, which the guard already covers, or when nothing
        ' is chosen.
        If updatingLists OrElse GalleryComboBox.SelectedIndex < 0 Then Exit Sub
        currentGallery = GalleryStore.Galleries(GalleryComboBox.SelectedIndex)
        ' The gallery replaces the playlist instead of adding to it. Clear leaves the index at -1,
        ' so ShowPlaylist makes the first enabled page current.
        Pictures.Clear()
        For Each page As GalleryStore.Gallery.Page In currentGallery.Pages
            ' Pages are added straight to Files, so no folder is scanned and the filter is not
            ' applied; pages that are turned off are left out.
            If page.Enabled Then Pictures.Files.Add(page.Path)
        Next
        ShowPlaylist()
    End Sub

    Private Sub NewGalleryMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewGalleryMenuItem.Click
        Using dialog As New GalleryNameDialog
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                ' The dialog refuses blank names and names already used, ignoring case, and it
                ' trims the name, so the new name is distinct.
                currentGallery = New GalleryStore.Gallery With {.Name = dialog.GalleryName}
                GalleryStore.Galleries.Add(currentGallery)
                ' The new gallery is selected while updatingLists is set, so the playlist keeps
                ' the pictures it showed before.
                ShowGalleries()
            End If
        End Using
    End Sub

    Private Sub RenameGalleryMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameGalleryMenuItem.Click
        If currentGallery Is Nothing Then Exit Sub
        Using dialog As New GalleryNameDialog
            dialog.GalleryName = currentGallery.Name
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                ' Rename finds the gallery by name, ignoring case. Since that gallery is
                ' currentGallery, its new name shows in the refreshed list.
                GalleryStore.Rename(currentGallery.Name, dialog.GalleryName)
                ShowGalleries()
            End If
        End Using
    End Sub

    Private Sub DeleteGalleryMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteGalleryMenuItem.Click
        If currentGallery Is Nothing Then Exit Sub
        ' Remove deletes the last gallery with this name, ignoring case. Because the dialog keeps
        ' names distinct, that is normally the current gallery.
        GalleryStore.Remove(currentGallery.Name)
        ' Only the gallery goes; its pages stay in the playlist until something else refills it.
        currentGallery = Nothing
        ShowGalleries()
    End Sub

    Private Sub AddPictureMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddPictureMenuItem.Click
        If currentGallery Is Nothing OrElse Pictures.Current() = "" Then Exit Sub
        ' The page is added even if the gallery already holds that path. It is not shown in the
        ' playlist until the gallery is chosen again, and it is saved only at close.
        currentGallery.Pages.Add(New GalleryStore.Gallery.Page With {.Path = Pictures.Current(), .Enabled = True})
    End Sub

    Private Sub ImportSettingsMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportSettingsMenuItem.Click
        Using dialog As New OpenFileDialog
            If dialog.ShowDialog(Me) = DialogResult.OK Then ImportSettings(dialog.FileName)
        End Using
    End Sub

    ''' <summary>Imports settings from an INI file and applies them as at start.</summary>
    Friend Sub ImportSettings(ByVal file As String)
        ' LoadFromFile changes only the values that the file holds (see SettingsTests).
        Settings.LoadFromFile(file)
        ' ApplySettings runs again so the imported position and options reach the window and its
        ' menu items.
        ApplySettings()
    End Sub

    Private Sub AlwaysOnTopMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlwaysOnTopMenuItem.CheckedChanged
        Settings.CurrentSettings.AlwaysOnTop = AlwaysOnTopMenuItem.Checked
        ' This handler also runs when ApplySettings sets Checked, so imported and loaded settings
        ' reach TopMost this way too.
        Me.TopMost = AlwaysOnTopMenuItem.Checked
    End Sub

    Private Sub AboutMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        Using about As New AboutForm
            ' MainWindowTests shows the About box centred on AppUtils.OwnerForm, which
            ' MainForm_Load sets to this window.
            about.ShowDialog(Me)
        End Using
    End Sub

End Class
