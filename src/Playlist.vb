Imports StringDecoding

''' <summary>
''' Manages the item in the Listbox and keeps track of position. The Browser is a
''' one-dimensional collection of currently reachable items.
''' </summary>
Public Class Playlist

    ''' <summary>Represents a selected path from the Library Panel.</summary>
    Public Class FolderSource
        ''' <summary>The selected path from the Library Panel.</summary>
        Public Path As String
        ''' <summary>True, if the selected path is looking for subfolders.</summary>
        Public Recursive As Boolean

        Public Sub New()
        End Sub
    End Class

    ''' <summary>Direction used to select the next item.</summary>
    Public Enum Advance As Integer
        First = 0
        Previous = -1
        [Next] = 1
        Last = 2
    End Enum

    ''' <summary>The list of selected directories from the Library Panel.</summary>
    Public Folders As List(Of FolderSource)
    ''' <summary>Filter string (comma separated).</summary>
    Public Filter As String
    ''' <summary>Holds all links to the currently fetched files, including files from subdirectories.</summary>
    Public Files As List(Of String)
    ''' <summary>Represents the current position inside the browser list.</summary>
    Public CurrentIndex As Integer
    ''' <summary>Lokt, waehrend der Browser Daten sammelt.</summary>
    Public IsScanning As Boolean

    Private extensionList As String
    ''' <summary>The direction last used to select an item.</summary>
    Private lastAdvance As Advance

    Public Sub New()
        MyBase.New()

        Folders = New List(Of FolderSource)
        Filter = StringTable.DecodedString10()

        Files = New List(Of String)
        CurrentIndex = -1
        IsScanning = False
        extensionList = StringTable.DecodedString10()
        lastAdvance = Advance.Next
        ' Mod Integer.MaxValue keeps the tick count within Integer range so CInt cannot overflow;
        ' e.g. 2147483650 ticks gives seed 3.
        rng = New Random(CInt(DateTime.Now.Ticks Mod Integer.MaxValue))
        isShuffled = False

        extensionList = Configuration.ConfigurationManager.AppSettings(StringTable.DecodedString79())
        If (extensionList = StringTable.DecodedString10()) Then
            extensionList = StringTable.DecodedString80()
        End If
        ' Wrapping the list in DecodedString81 at both ends gives the first and last entries the
        ' same boundaries as the inner ones.
        If (extensionList.StartsWith(StringTable.DecodedString81()) = False) Then
            extensionList = StringTable.DecodedString81() & extensionList
        End If
        If (extensionList.EndsWith(StringTable.DecodedString81()) = False) Then
            extensionList += StringTable.DecodedString81()
        End If
        ' Other separators are folded into DecodedString81 and unwanted marks removed, so only one
        ' separator remains for the final replace.
        extensionList = extensionList.Replace(StringTable.DecodedString82(), StringTable.DecodedString81())
        extensionList = extensionList.Replace(StringTable.DecodedString83(), StringTable.DecodedString81())
        extensionList = extensionList.Replace(StringTable.DecodedString84(), StringTable.DecodedString10())
        extensionList = extensionList.Replace(StringTable.DecodedString85(), StringTable.DecodedString10())
        extensionList = extensionList.Replace(StringTable.DecodedString18(), StringTable.DecodedString10())
        ' Must run last: every earlier step relies on DecodedString81 as the separator before it
        ' is turned into DecodedString86.
        extensionList = extensionList.Replace(StringTable.DecodedString81(), StringTable.DecodedString86())
    End Sub

    ''' <summary>Fetches entries in the library directories again. The items
    ''' match the filter string.</summary>
    Public Sub Rescan()
        ' Snapshot the folders first, because AddFolder appends to Folders again; clearing and
        ' re-adding while looping over Folders itself would modify the list being enumerated.
        Dim previousFolders As List(Of FolderSource) = New List(Of FolderSource)
        Dim folder As FolderSource
        Dim copy As FolderSource
        For Each folder In Folders
            copy = New FolderSource()
            copy.Path = folder.Path
            copy.Recursive = folder.Recursive
            previousFolders.Add(copy)
        Next

        Folders.Clear()
        Files.Clear()
        isShuffled = False

        'Fetch all path again
        For Each folder In previousFolders
            Me.AddFolder(folder.Path, folder.Recursive)
        Next

        ' The list was rebuilt, so the old position no longer refers to the same file.
        CurrentIndex = -1
    End Sub

    ''' <summary>Fetches entries in a directory. The items include
    ''' files in subdirectories if requested. They match the filter string.</summary>
    ''' <param name="path">The directory to fetch.</param>
    ''' <param name="recursive">True, to include subdirectories.</param>
    Public Sub AddFolder(ByVal path As String, ByVal recursive As Boolean)
        IsScanning = True
        Dim isNested As Boolean = path.StartsWith(StringTable.DecodedString85())

        'Only top-level folders are added to the list
        If (isNested = False) Then
            Dim source As New FolderSource
            source.Path = path
            source.Recursive = recursive
            Folders.Add(source)
        End If
        ' Strip the recursion marker before touching the file system.
        If (isNested = True) Then
            path = path.Substring(1)
        End If

        If (IO.Directory.Exists(path) = True AndAlso My.Forms.MainForm.StopRequested = False) Then

            Try
                Dim foundFiles As String() = IO.Directory.GetFiles(path, StringTable.DecodedString87(), IO.SearchOption.TopDirectoryOnly)
                For Each selectedFile As String In foundFiles
                    ' The extension with the separator after it must stand whole in the list built
                    ' in the constructor, ignoring case; a file without an extension never matches.
                    Dim extension As String = IO.Path.GetExtension(selectedFile)
                    If extension <> StringTable.DecodedString10() AndAlso extensionList.IndexOf(extension & StringTable.DecodedString86(), StringComparison.OrdinalIgnoreCase) >= 0 Then
                        If (MatchesFilter(selectedFile) = True) Then
                            Me.AddFile(selectedFile)
                        End If
                    End If
                    If (My.Forms.MainForm.StopRequested = True) Then
                        IsScanning = False
                        Exit Sub
                    End If
                Next
            Catch ex As Exception
            End Try

            'Get subfolders
            Try
                If recursive = True Then
                    Dim dirs As String() = IO.Directory.GetDirectories(path, StringTable.DecodedString87(), IO.SearchOption.TopDirectoryOnly)
                    For Each DirName As String In dirs
                        ' Pumps pending window messages between subfolders so the UI stays
                        ' responsive and a stop set from the UI is seen at the check below.
                        Application.DoEvents()
                        ' The DecodedString85 prefix marks a recursive call, so the subfolder is
                        ' scanned but not stored in Folders; only the folders the user picked are
                        ' kept for Rescan.
                        Me.AddFolder(StringTable.DecodedString85() & DirName, recursive)
                        If (My.Forms.MainForm.StopRequested = True) Then
                            IsScanning = False
                            Exit Sub
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
        End If
        If (isNested = False) Then
            IsScanning = False
        End If


    End Sub


    ''' <summary>Prueft, ob ein Datei dem Filter-Parameter entspricht, welcher eingestellt wurde.</summary>
    ''' <param name="file">Die Datei, welche geprueft werden soll.</param>
    ''' <returns>Returns <b>True</b>, if the passed parameter
    ''' has the characteristics that the filter string of the Browser demands.</returns>
    Private Function MatchesFilter(ByVal file As String) As Boolean
        Try
            If (Filter = StringTable.DecodedString10()) Then
                Return True
            Else

                ' The split parts are cached, without the spaces around them, and rebuilt only when
                ' Filter changes, not for every file.
                If (lastFilter <> Filter) Then
                    lastFilter = Filter
                    filterParts = Array.ConvertAll(lastFilter.Split(New Char() {","c}), Function(part) part.Trim)
                End If

                For Each part As String In filterParts
                    ' Case-insensitive match against the full path, folder names included; any
                    ' single part is enough, e.g. "beach, sun" accepts "C:\Pics\SUNSET.jpg". An
                    ' empty part matches nothing.
                    If (part <> StringTable.DecodedString10() AndAlso file.ToUpper.Contains(part.ToUpper) = True) Then
                        Return True
                    End If
                Next
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function
    Private lastFilter As String
    Private filterParts As String()

    ''' <summary>Add an item to the browser.</summary>
    ''' <param name="file">The file to add. This file is browsed.</param>
    Private Sub AddFile(ByVal file As String)
        ' Exact string comparison; the same file reached through two selected folders is listed
        ' once.
        If (Files.Contains(file) = False) Then
            Files.Add(file)
        End If
    End Sub

    ''' <summary>Clean the browser.</summary>
    Public Sub Clear()
        Files.Clear()
        isShuffled = False
        CurrentIndex = -1
    End Sub

    ''' <summary>Returns the current selected item.
    ''' </summary>
    Public Function Current() As String
        ' Returns DecodedString10 when nothing is selected (-1) or the index is past the end, as
        ' after a removal.
        If (CurrentIndex >= 0) Then
            If (CurrentIndex <= Files.Count - 1) Then
                Return Files.Item(CurrentIndex)
            End If
        End If
        Return StringTable.DecodedString10()
    End Function

    ''' <summary>Count of all path items in the browser.</summary>
    Public Function Count() As Integer
        Return Files.Count
    End Function

    ''' <summary>Removes an item from the browser.</summary>
    ''' <param name="file">The item to remove.</param>
    ''' <param name="updatePosition">If <B>True</B> changes the <see cref="CurrentIndex">position</see>
    ''' in the Browser.</param>
    Public Sub Remove(ByVal file As String, ByVal updatePosition As Boolean)
        ' Only the first matching entry is removed.
        For i As Integer = 0 To Files.Count - 1
            If (Files(i) = file) Then
                Files.RemoveAt(i)
                Exit For
            End If
        Next
        If (updatePosition = True) Then
            If (lastAdvance = Advance.First) Then
                Me.First()
            ElseIf (lastAdvance = Advance.Previous) Then
                Me.SkipBack(1)
            ElseIf (lastAdvance = Advance.Next) Then
                ' Zero steps keeps the index, so the item after the removed one moves into the
                ' current slot; an empty list gives -1.
                Me.SkipForward(0)
            ElseIf (lastAdvance = Advance.Last) Then
                Me.Last()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the next item in the library.
    ''' </summary>
    ''' <param name="direction">The direction to move in.</param>
    ''' <returns>Returns the next item.</returns>
    Public Function Move(ByVal direction As Advance) As String
        lastAdvance = direction

        Select Case (direction)
            Case Advance.First
                CurrentIndex = 0
                '1 zurueck
            Case Advance.Previous
                CurrentIndex -= 1
                If (CurrentIndex < 0) Then
                    CurrentIndex = Files.Count - 1
                End If
                '1 weiter
            Case Advance.Next
                ' Random picks apply only until Shuffle has run; after that, Next walks the
                ' shuffled order.
                If (My.Forms.MainForm.Settings.CurrentSettings.Sequential = False AndAlso isShuffled = False) Then
                    CurrentIndex = AppUtils.NextRandom(0, Files.Count - 1)
                Else
                    CurrentIndex += 1
                    If (CurrentIndex > Files.Count - 1) Then
                        CurrentIndex = 0
                    End If
                    ' With no files the wrap above still leaves 0, so reset to the "nothing
                    ' selected" value.
                    If (Files.Count = 0) Then
                        CurrentIndex = -1
                    End If
                End If
            Case Advance.Last
                CurrentIndex = Files.Count - 1
        End Select

        Dim result As String = StringTable.DecodedString10()
        ' An index out of range, e.g. First or Previous on an empty list, throws here; the message
        ' is shown and DecodedString10 returned.
        Try
            result = Files.Item(CurrentIndex)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return result
    End Function

    ''' <summary>Selects the first entry in the Browser.</summary>
    Public Sub First()
        CurrentIndex = 0
    End Sub

    ''' <summary>Selects the last entry in the Browser.</summary>
    Public Sub Last()
        CurrentIndex = Files.Count - 1
    End Sub

    ''' <summary>Select the next item in the browser.</summary>
    ''' <param name="steps">Number of items to move forward.</param>
    Public Sub SkipForward(ByVal steps As Integer)
        ' Checked first so the wrap below never divides the loop over an empty list; steps of zero
        ' or less leave the index as is.
        If (Files.Count = 0) Then
            CurrentIndex = -1
        Else
            For i As Integer = 1 To steps
                ' Wraps past the end, e.g. Count 5, index 3, four steps: 4, 0, 1, 2.
                CurrentIndex += 1
                If (CurrentIndex > Files.Count - 1) Then
                    CurrentIndex = 0
                End If
            Next
        End If
    End Sub

    ''' <summary>Select an item before the currently selected one.</summary>
    ''' <param name="steps">Number of items to move back.</param>
    Public Sub SkipBack(ByVal steps As Integer)
        If (Files.Count = 0) Then
            CurrentIndex = -1
        Else
            For i As Integer = 1 To steps
                ' Wraps below zero, e.g. Count 5, index 1, three steps: 0, 4, 3.
                CurrentIndex -= 1
                If (CurrentIndex < 0) Then
                    CurrentIndex = Files.Count - 1
                End If
            Next
        End If

    End Sub

    ''' <summary>Sorts the Browser alphabetically.</summary>
    Public Sub Sort()
        If (Files.Count = 0) = False Then
            Dim comparer As New PathComparer
            Files.Sort(comparer)
        End If
    End Sub

    ''' <summary>Mixes the order of items.</summary>
    Public Sub Shuffle()
        If (Files.Count = 0) = False Then
            ' Reseeded on every call from the clock, so each shuffle differs.
            rng = New Random(CInt(DateTime.Now.Ticks Mod Integer.MaxValue))
            Dim swapIndex As Integer
            For i As Integer = 0 To Files.Count - 1
                swapIndex = rng.Next(i, Files.Count)
                Dim item As String = Files.Item(swapIndex)
                Files.Item(swapIndex) = Files.Item(i)
                Files.Item(i) = item
            Next

            ' Starts at a random position in the new order and switches Next to sequential
            ' stepping.
            CurrentIndex = rng.Next(0, Files.Count)
            isShuffled = True
        End If
    End Sub
    Private rng As Random
    Private isShuffled As Boolean
End Class
