Friend Class AboutForm

    Private Const THIS_FORM As String = "About"

    Private Sub AboutForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Always on top
        If My.Forms.MainForm.Settings.CurrentSettings.AlwaysOnTop Then
            Me.TopMost = True
        End If

        'Center the form
        Me.Left = (AppUtils.OwnerForm.Left + (AppUtils.OwnerForm.Width \ 2)) - (Me.Width \ 2)
        Me.Top = (AppUtils.OwnerForm.Top + (AppUtils.OwnerForm.Height \ 2)) - (Me.Height \ 2)

        'Set labels
        lblAppVersion.Text = StringDecoding.StringTable.DecodedString17() + CStr(My.Application.Info.Version.Major) + StringDecoding.StringTable.DecodedString18() + CStr(My.Application.Info.Version.Minor)
        lblAppCopyright.Text = My.Application.Info.Copyright

    End Sub

    '
    ' Closes this form.
    ' 
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    '
    ' Display the web site
    '
    Private Sub lblEvriZoUrl_Click(sender As System.Object, e As System.EventArgs) Handles lblEvriZoUrl.Click

        ' The colour changes before the address opens, and the dialog closes straight after.
        lblEvriZoUrl.ForeColor = Color.Navy
        AppUtils.OpenFile("pixieapp.example/pixie")
        Me.Close()

    End Sub

End Class
