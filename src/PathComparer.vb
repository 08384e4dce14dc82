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

        Dim s1U As String = x.ToUpper
        Dim s2U As String = y.ToUpper

        'get path location
        Dim pntr As Integer = s1U.LastIndexOf(Path.DirectorySeparatorChar)
        Dim pntr1 As Integer = s2U.LastIndexOf(Path.DirectorySeparatorChar)

        Dim z1 As String = s1U.Substring(0, pntr + 1)
        Dim z2 As String = s2U.Substring(0, pntr1 + 1)

        'now we got location, now we can compare whether they are inthe same location or not
        If z1 <> z2 Then
            If z1.Contains(z2) Then Return 1
            If z2.Contains(z1) Then Return -1
        End If

        'now they are either in same location or no relation 
        Return s1U.CompareTo(s2U)

    End Function
End Class
