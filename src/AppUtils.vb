' Shared helpers used by the forms, with no instance state beyond a few shared fields. OwnerForm
' must be set before AboutForm loads, because that dialog reads its position and size. The file
' helpers wrap System.IO calls: failures become False, or a message box in DeleteFile.
Imports System.IO

Public Class AppUtils

    ''' <summary>
    ''' Reference form that dialogs centre themselves over.
    ''' </summary>
    Public Shared OwnerForm As Form

    Public Shared DefaultPath As String = ""

    Private Shared randomGenerator As New Random

    Public Shared Function GetTitle() As String
        Return "Pixie"
    End Function

    Public Shared Function GetStartupPath() As String
        Return Application.StartupPath + StringDecoding.StringTable.DecodedString19()
    End Function

    Public Shared Sub ResetPath(data As String)
    End Sub

    Public Shared Sub OpenFile(path As String)
        Process.Start(path)
    End Sub

    Public Shared Function FileExists(path As String) As Boolean
        Return File.Exists(path)
    End Function

    Public Shared Function DirectoryExists(path As String) As Boolean
        ' An empty path returns False without touching the file system.
        If path = "" Then Return False
        Try
            Return Directory.Exists(path)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function DeleteFile(path As String) As Boolean
        Try
            If File.Exists(path) Then
                ' Clearing attributes first lets read-only files be deleted.
                File.SetAttributes(path, FileAttributes.Normal)
                File.Delete(path)
            End If
            ' Also returns True when the file did not exist.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, AppUtils.GetTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    Public Shared Function GetFileNameOnly(path As String) As String
        Return System.IO.Path.GetFileName(path)
    End Function

    Public Shared Function NextRandom(min As Integer, max As Integer) As Integer
        ' Random.Next excludes its upper bound, so adding 1 makes max inclusive: NextRandom(1, 6)
        ' yields 1 to 6. Passing Integer.MaxValue as max overflows.
        Return randomGenerator.Next(min, max + 1)
    End Function

End Class
