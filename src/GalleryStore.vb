' Keeps the galleries in the shared Galleries list and stores them as XML. Load rebuilds the list
' from the file. Save writes the list back, or deletes the file when the list is empty. Contains,
' Find, Remove and Rename match names ignoring case. Load and Save both resolve the file through
' GetDataFolder, so they always read and write the same location. Because the list is shared,
' calling Load discards any in-memory changes that have not been saved.
Imports System.IO

Public Class GalleryStore
    'Class to manage Pixie Gallery(ies) settings

    Private Const FileName As String = "PixieGallery.xml"

    ' different Galleries to hold a collection of image paths
    Public Shared Galleries As New List(Of Gallery)


    'get app file location
    Public Shared Function GetDataFolder() As String

        ' When the data file exists beside the executable, the startup folder wins, so a copy
        ' placed there takes priority over the per-user application-data location.
        If File.Exists(Application.StartupPath & StringDecoding.StringTable.DecodedString56()) Then
            Return Application.StartupPath

        Else
            Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & StringDecoding.StringTable.DecodedString57()
        End If

    End Function

    'load settings
    Public Shared Sub Load()

        ' Clearing first makes Load a full replacement rather than an append, and when no file
        ' exists the list ends up empty.
        Galleries.Clear()

        Dim p As String = GetDataFolder() & StringDecoding.StringTable.DecodedString56()

        If File.Exists(p) Then
            Dim xml As XElement = XElement.Load(p)

            'get galleries collection
            Dim cnt As Integer = 1
            For Each gal As XElement In xml.Elements(StringDecoding.StringTable.DecodedString47())
                Dim G As New Gallery

                'attribute --> name
                If gal.Attribute(StringDecoding.StringTable.DecodedString58()) IsNot Nothing Then
                    G.Name = gal.Attribute(StringDecoding.StringTable.DecodedString58()).Value
                Else
                    ' A gallery without a name attribute is named by its 1-based position among
                    ' gallery elements, so an unnamed third element becomes "3"; cnt advances for
                    ' named elements too.
                    G.Name = CStr(cnt)
                End If

                'attribute --> elements
                For Each item As XElement In gal.Elements(StringDecoding.StringTable.DecodedString59())
                    Dim img As New Gallery.Page
                    ' The element's text content becomes the page path.
                    img.Path = CStr(item)
                    ' When the attribute is missing, Enabled keeps the Structure default of False;
                    ' otherwise the attribute text is read as an XML boolean.
                    If item.Attribute(StringDecoding.StringTable.DecodedString60()) IsNot Nothing Then img.Enabled = CBool(item.Attribute(StringDecoding.StringTable.DecodedString60()))
                    G.Pages.Add(img)
                Next

                'add file to collection
                Galleries.Add(G)
                cnt += 1
            Next
        End If
    End Sub

    'save settings
    Public Shared Sub Save()

        ' An empty list deletes the file instead of writing an empty root, and the next Load
        ' yields an empty list either way.
        If Galleries.Count = 0 Then
            If File.Exists(GetDataFolder() & StringDecoding.StringTable.DecodedString56()) Then File.Delete(GetDataFolder() & StringDecoding.StringTable.DecodedString56())
            Exit Sub
        End If

        Dim xml As New XElement(StringDecoding.StringTable.DecodedString61())

        For a As Integer = 0 To Galleries.Count - 1
            Dim g As New XElement(StringDecoding.StringTable.DecodedString47())
            ' Save writes the same element and attribute names that Load reads, so a save followed
            ' by a load round-trips each name, path and enabled flag.
            g.SetAttributeValue(StringDecoding.StringTable.DecodedString58(), Galleries(a).Name)

            For z As Integer = 0 To Galleries(a).Pages.Count - 1
                Dim p As New XElement(StringDecoding.StringTable.DecodedString59(), Galleries(a).Pages(z).Path)
                p.SetAttributeValue(StringDecoding.StringTable.DecodedString60(), Galleries(a).Pages(z).Enabled)
                g.Add(p)
            Next
            xml.Add(g)

        Next

        xml.Save(GetDataFolder() & StringDecoding.StringTable.DecodedString56())

    End Sub

    Public Shared Function Contains(ByVal name As String) As Boolean
        For x As Integer = 0 To Galleries.Count - 1
            ' Both names go through ToUpper, so this agrees with the duplicate check in
            ' GalleryNameDialog.
            If Galleries(x).Name.ToUpper = name.ToUpper Then Return True
        Next
        Return False
    End Function

    Public Shared Function Find(ByVal name As String) As Gallery
        ' Returns Nothing both for a Nothing name and when no gallery matches.
        If name Is Nothing Then Return Nothing

        For x As Integer = 0 To Galleries.Count - 1
            If Galleries(x).Name.ToUpper = name.ToUpper Then Return Galleries(x)
        Next
        Return Nothing
    End Function

    Public Shared Sub Remove(ByVal name As String)
        If name Is Nothing Then Exit Sub

        ' The loop runs backward and stops after the first hit, so only one gallery is removed,
        ' the last matching one in list order.
        For x As Integer = Galleries.Count - 1 To 0 Step -1
            If Galleries(x).Name.ToUpper = name.ToUpper Then

                Galleries.RemoveAt(x)
                Exit For
            End If
        Next

    End Sub

    Public Shared Sub Rename(ByVal currentName As String, ByVal newName As String)

        For x As Integer = 0 To Galleries.Count - 1
            ' Only the first match is renamed, and newName is stored as given, with no duplicate
            ' check in this method.
            If Galleries(x).Name.ToUpper = currentName.ToUpper Then
                Galleries(x).Name = newName
                Exit For
            End If
        Next

    End Sub

    Public Class Gallery

        Public Sub New()
            ' Pages starts as an empty list, so callers can add pages without checking for
            ' Nothing.
            Me.Pages = New List(Of Page)
        End Sub

        Public Property Name As String

        Public Property Pages As List(Of Page)

        Public Function GetDisplayName() As String
            Return Me.Name
        End Function

        ''' <summary>
        ''' Page is a Structure, so reading Pages(i) returns a copy; changing Path or Enabled needs
        ''' the modified value assigned back into the list.
        ''' </summary>
        Public Structure Page
            Public Path As String
            Public Enabled As Boolean
        End Structure
    End Class
End Class
