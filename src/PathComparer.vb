Imports System.IO

Public Class PathComparer
    Implements IComparer(Of String)


    ''' <summary>
    ''' Uppercased folder parts are compared. If one contains the other's text, the deeper path
    ''' sorts after. For example, "C:\A\B\x.jpg" follows "C:\A\y.jpg". A name without a
    ''' separator has an empty folder and sorts first. Otherwise a culture-sensitive comparison
    ''' applies.
    ''' </summary>
    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements System.Collections.Generic.IComparer(Of String).Compare

        Dim upperX As String = x.ToUpper
        Dim upperY As String = y.ToUpper

        'get path location
        Dim separatorX As Integer = upperX.LastIndexOf(Path.DirectorySeparatorChar)
        Dim separatorY As Integer = upperY.LastIndexOf(Path.DirectorySeparatorChar)

        Dim folderX As String = upperX.Substring(0, separatorX + 1)
        Dim folderY As String = upperY.Substring(0, separatorY + 1)

        'now we got location, now we can compare whether they are inthe same location or not
        If folderX <> folderY Then
            If folderX.Contains(folderY) Then Return 1
            If folderY.Contains(folderX) Then Return -1
        End If

        'now they are either in same location or no relation 
        Return upperX.CompareTo(upperY)

    End Function
End Class
