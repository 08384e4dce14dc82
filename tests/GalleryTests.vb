''' <summary>
''' These tests check the gallery store and the name dialog. They save galleries and load them back,
''' load a file written by hand that holds an unnamed gallery, and save an empty list. They also
''' look up, remove and rename galleries by name, with case ignored, and check that the dialog
''' refuses blank names and names already in use. Each test begins with DataFile, which clears the
''' galleries and makes sure the data folder exists.
''' </summary>
Public Class GalleryTests

    Private Shared Function NewGallery(ByVal name As String, ParamArray paths As String()) As GalleryStore.Gallery
        Dim gallery As New GalleryStore.Gallery With {.Name = name}
        For Each p As String In paths
            ' Only the .jpg paths are turned on, so the round trip checks both values of Enabled.
            gallery.Pages.Add(New GalleryStore.Gallery.Page With {.Path = p, .Enabled = p.EndsWith(".jpg")})
        Next
        Return gallery
    End Function

    ''' <summary>Empty galleries in a new application data folder, which the settings create at close.</summary>
    Private Shared Function DataFile() As String
        FreshMainForm()
        Directory.CreateDirectory(GalleryStore.GetDataFolder())
        GalleryStore.Galleries.Clear()
        ' This is the file that Save writes and Load reads, as the second test shows by writing it
        ' by hand.
        Return GalleryStore.GetDataFolder() & StringDecoding.StringTable.DecodedString56()
    End Function

    <Fact>
    Public Sub GalleriesComeBackAfterSaveAndLoad()
        DataFile()
        GalleryStore.Galleries.Add(NewGallery("Holiday", "/p/a.jpg", "/p/b.png"))
        GalleryStore.Galleries.Add(NewGallery("Work", "/p/c.jpg"))
        GalleryStore.Save()
        GalleryStore.Galleries.Clear()

        GalleryStore.Load()

        Assert.Equal({"Holiday", "Work"}, GalleryStore.Galleries.Select(Function(g) g.GetDisplayName()).ToArray())
        Assert.Equal({"/p/a.jpg", "/p/b.png"}, GalleryStore.Galleries(0).Pages.Select(Function(p) p.Path).ToArray())
        Assert.Equal({True, False}, GalleryStore.Galleries(0).Pages.Select(Function(p) p.Enabled).ToArray())
    End Sub

    <Fact>
    Public Sub UnnamedGalleryTakesItsPositionAndNoGalleriesDeleteTheFile()
        Dim file As String = DataFile()
        Dim element As String = StringDecoding.StringTable.DecodedString47()
        Dim name As String = StringDecoding.StringTable.DecodedString58()
        ' The first element names its gallery "A"; the second has no name attribute at all.
        System.IO.File.WriteAllText(file, "<r><" & element & " " & name & "=""A"" /><" & element & " /></r>")

        GalleryStore.Load()
        ' The unnamed gallery takes its 1-based position as its name: second in the file gives
        ' "2".
        Assert.Equal("2", GalleryStore.Galleries(1).Name)

        GalleryStore.Galleries.Clear()
        GalleryStore.Save()
        ' Saving no galleries deletes the file instead of writing an empty one.
        Assert.False(System.IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub NamesMatchIgnoringCaseAndRemoveTakesTheLastMatch()
        DataFile()
        Dim first As GalleryStore.Gallery = NewGallery("Trip")
        GalleryStore.Galleries.AddRange({first, NewGallery("Other"), NewGallery("TRIP")})

        Assert.True(GalleryStore.Contains("trip"))
        Assert.Same(first, GalleryStore.Find("tRiP"))
        GalleryStore.Remove("trip")
        ' "Trip" and "TRIP" both match "trip"; Remove drops the later one, while Find gave the
        ' first.
        Assert.Equal({"Trip", "Other"}, GalleryStore.Galleries.Select(Function(g) g.Name).ToArray())

        GalleryStore.Rename("OTHER", "Renamed")
        Assert.Equal("Renamed", GalleryStore.Galleries(1).Name)
        Assert.Null(GalleryStore.Find("Other"))
    End Sub

    <Fact>
    Public Sub NameDialogRefusesEmptyAndTakenNames()
        DataFile()
        GalleryStore.Galleries.Add(NewGallery("Trip"))
        Using dialog As New GalleryNameDialog With {.GalleryName = "Start"}
            dialog.Show()
            ' A blank name and a name already used in another case are both refused: the dialog
            ' stays open and GalleryName keeps "Start".
            For Each refused As String In {"  ", "tRIP"}
                dialog.GalleryNameBox.Text = refused
                dialog.OkButton.PerformClick()
                Assert.True(dialog.Visible)
                Assert.Equal("Start", dialog.GalleryName)
            Next

            ' The spaces are trimmed, and "Trip 2" differs from "Trip", so this name is accepted.
            dialog.GalleryNameBox.Text = " Trip 2 "
            dialog.OkButton.PerformClick()
            Assert.Equal(System.Windows.Forms.DialogResult.OK, dialog.DialogResult)
            Assert.False(dialog.Visible)
            Assert.Equal("Trip 2", dialog.GalleryName)
        End Using
    End Sub

End Class
