Public Class MainForm

    ''' <summary>The program's settings, created with the form so that ValidateSettings finds them.</summary>
    Public Settings As New SettingsManager

    ''' <summary>Set to stop a folder scan that is under way.</summary>
    Public StopRequested As Boolean

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppUtils.OwnerForm = Me
        Me.Text = AppUtils.GetTitle()
        Settings.Load()
        GalleryStore.Load()
        ApplySettings()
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
            Me.TopMost = .AlwaysOnTop
        End With
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Settings.Save()
        GalleryStore.Save()
    End Sub

End Class
