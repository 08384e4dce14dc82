''' <summary>
''' These tests check the playlist: scanning folders with subfolders and a filter, stopping a scan,
''' sorting, stepping and skipping with wraparound, removing, rescanning, and the main window's
''' Delete command. PictureFolder builds a small tree on disk, and LoadedPlaylist loads the settings
''' first before seeding a list with given paths.
''' </summary>
Public Class PlaylistTests

    ''' <summary>A folder with a.png, b.jpg, d.JPG, notes.txt and sub/c.gif.</summary>
    Private Shared Function PictureFolder() As String
        Dim folder As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        ' notes.txt is the only file that is not a picture, and d.JPG checks that extensions match
        ' regardless of case.
        For Each name As String In {"a.png", "b.jpg", "d.JPG", "notes.txt", Path.Combine("sub", "c.gif")}
            File.WriteAllText(Path.Combine(folder, name), name)
        Next
        Return folder
    End Function

    ''' <summary>A playlist as the main window holds it, after the settings have loaded.</summary>
    Private Shared Function LoadedPlaylist(ParamArray files As String()) As Playlist
        FreshMainForm().Settings.Load()
        Dim list As New Playlist()
        list.Files.AddRange(files)
        Return list
    End Function

    Private Shared Function Names(ByVal list As Playlist) As String()
        Return list.Files.Select(Function(f) Path.GetFileName(f)).ToArray()
    End Function

    <Fact>
    Public Sub RecursiveFolderListsOnlyPicturesAndStepsAround()
        Dim list As Playlist = LoadedPlaylist()
        list.AddFolder(PictureFolder(), True)
        ' The names are sorted before comparing, because the order of the scan is not what is
        ' tested.
        Assert.Equal({"a.png", "b.jpg", "c.gif", "d.JPG"}, Names(list).OrderBy(Function(n) n).ToArray())

        list.Move(Playlist.Advance.First)
        ' Previous from the first item wraps to the last (index 3 of 4), and Next wraps back to
        ' index 0.
        Assert.Equal(list.Files(3), list.Move(Playlist.Advance.Previous))
        Assert.Equal(list.Files(0), list.Move(Playlist.Advance.Next))
    End Sub

    <Fact>
    Public Sub FilterKeepsFilesMatchingAnyPart()
        Dim list As Playlist = LoadedPlaylist()
        list.Filter = "SUB,b.j"
        list.AddFolder(PictureFolder(), True)
        ' "SUB" keeps sub/c.gif because case is ignored, and "b.j" keeps b.jpg; the other pictures
        ' match neither part.
        Assert.Equal({"b.jpg", "c.gif"}, Names(list).OrderBy(Function(n) n).ToArray())
    End Sub

    <Fact>
    Public Sub ScanningEndsWhenStoppedOrTheFolderIsMissing()
        Dim form As MainForm = FreshMainForm()
        ' A folder that does not exist adds nothing and leaves no scan running.
        form.Pictures.AddFolder(Path.Combine(NewFolder(), "missing"), True)
        Assert.False(form.Pictures.IsScanning)

        ' Runs at the scan's first pause between subfolders, as a click on Stop would; BeginInvoke
        ' needs the window's handle.
        Assert.NotEqual(IntPtr.Zero, form.Handle)
        form.BeginInvoke(New Action(Sub() form.StopRequested = True))
        form.Pictures.AddFolder(PictureFolder(), True)
        Assert.False(form.Pictures.IsScanning)
    End Sub

    <Fact>
    Public Sub SortPutsDeeperFoldersAfter()
        Dim s As Char = Path.DirectorySeparatorChar
        Dim list As Playlist = LoadedPlaylist(s & "p" & s & "a" & s & "x.jpg", s & "p" & s & "y.jpg", "z.jpg", s & "p" & s & "b.jpg")
        list.Sort()
        ' Sorting puts paths with fewer folders first: z.jpg, then the two files in p, then x.jpg
        ' one level deeper.
        Assert.Equal({"z.jpg", s & "p" & s & "b.jpg", s & "p" & s & "y.jpg", s & "p" & s & "a" & s & "x.jpg"}, list.Files.ToArray())
    End Sub

    <Fact>
    Public Sub RemoveMovesAsTheLastDirectionDid()
        Dim list As Playlist = LoadedPlaylist("a", "b", "c", "d", "e", "f")
        list.CurrentIndex = 1
        ' Index 1 is b; Next moves to c, which is removed, and d becomes current, still going
        ' forward.
        list.Remove(list.Move(Playlist.Advance.Next), True)
        Assert.Equal("d", list.Current())

        ' Previous from d reaches b, which is removed; the step goes back, leaving a current in a,
        ' d, e, f.
        list.Remove(list.Move(Playlist.Advance.Previous), True)
        Assert.Equal("a", list.Current())

        ' Last reaches f, which is removed; e, the item before it, becomes current in a, d, e.
        list.Remove(list.Move(Playlist.Advance.Last), True)
        Assert.Equal("e", list.Current())

        ' First reaches a, which is removed; d, the item after it, becomes current in d, e.
        list.Remove(list.Move(Playlist.Advance.First), True)
        Assert.Equal("d", list.Current())
    End Sub

    <Fact>
    Public Sub RescanScansOnlyTheChosenFoldersAgain()
        Dim folder As String = PictureFolder()
        Dim list As Playlist = LoadedPlaylist()
        list.AddFolder(folder, True)
        list.Move(Playlist.Advance.Next)
        File.WriteAllText(Path.Combine(folder, "sub", "d.bmp"), "d")

        list.Rescan()

        Assert.Equal(folder, list.Folders.Single().Path)
        Assert.Equal(5, list.Count())
        ' Rescan keeps the one chosen folder, finds the new d.bmp (4 + 1 = 5) and clears the
        ' position that Move had set.
        Assert.Equal(-1, list.CurrentIndex)
    End Sub

    <Fact>
    Public Sub SkipsWrapAroundBothEnds()
        Dim list As Playlist = LoadedPlaylist("a", "b", "c", "d", "e")
        list.CurrentIndex = 3
        list.SkipForward(4)
        ' Starting at 3 and skipping 4 in a list of 5: 3 + 4 = 7, and 7 mod 5 = 2.
        Assert.Equal(2, list.CurrentIndex)
        list.CurrentIndex = 1
        list.SkipBack(3)
        ' Starting at 1 and skipping back 3: 1 - 3 = -2, and -2 + 5 = 3. On the empty list below,
        ' the index stays -1.
        Assert.Equal(3, list.CurrentIndex)
        list.Clear()
        list.SkipBack(1)
        Assert.Equal(-1, list.CurrentIndex)
    End Sub

    <Fact>
    Public Sub DeletePictureRemovesTheFileAndShowsTheNext()
        Dim folder As String = PictureFolder()
        Dim form As MainForm = FreshMainForm()
        form.OpenFolder(folder)
        form.Pictures.Sort()
        ' After sorting, a.png is current, so it is the file that gets deleted.
        form.Pictures.First()

        form.DeletePictureMenuItem.PerformClick()

        Assert.False(File.Exists(Path.Combine(folder, "a.png")))
        Assert.Equal(Path.Combine(folder, "b.jpg"), form.Pictures.Current())
        ' The list box is refilled to match the playlist after the removal.
        Assert.Equal(form.Pictures.Files.ToArray(), form.PictureList.Items.Cast(Of String)().ToArray())
    End Sub

End Class
