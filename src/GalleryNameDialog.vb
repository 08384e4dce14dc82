''' <summary>
''' Shows a prompt for a gallery name. The caller sets GalleryName before showing it, and the load
''' handler copies that value into the text box. OK checks the trimmed entry, writes it back to
''' GalleryName and closes with DialogResult.OK. An entry equal to the DecodedString10 table entry
''' is rejected, and so is a name that matches an existing gallery in GalleryStore.Galleries,
''' ignoring case. Either failure sets the ErrorProvider icon and the label and leaves the dialog
''' open. Editing the text clears both error displays.
''' </summary>
Public Class GalleryNameDialog

    Public Property GalleryName As String

    Private Sub GalleryNameDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GalleryNameBox.Text = GalleryName
        ErrorMessageLabel.Text = StringDecoding.StringTable.DecodedString10()
    End Sub
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' Trimming means surrounding spaces can neither form a distinct name nor get past the
        ' duplicate check.
        Dim new_name As String = GalleryNameBox.Text.Trim

        If new_name = StringDecoding.StringTable.DecodedString10() Then
            ErrorProvider.SetIconAlignment(GalleryNameBox, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(GalleryNameBox, StringDecoding.StringTable.DecodedString70())
            ErrorMessageLabel.Text = StringDecoding.StringTable.DecodedString71()
            GalleryNameBox.Focus()
            Exit Sub

            'now iterate through Galleries colection to see if it exists
        Else
            For z As Integer = 0 To GalleryStore.Galleries.Count - 1
                ' Both sides go through ToUpper, so names that differ only in letter case count as
                ' duplicates, the same rule GalleryStore.Contains uses.
                If new_name.ToUpper = GalleryStore.Galleries(z).Name.ToUpper Then
                    ErrorProvider.SetIconAlignment(GalleryNameBox, ErrorIconAlignment.MiddleLeft)
                    ErrorProvider.SetError(GalleryNameBox, StringDecoding.StringTable.DecodedString72())
                    ErrorMessageLabel.Text = StringDecoding.StringTable.DecodedString72()
                    Exit Sub
                End If
            Next
        End If

        ' GalleryName is assigned only after both checks pass, so on Cancel or a failed check the
        ' caller's value stays as it was set.
        GalleryName = new_name
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub GalleryNameBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GalleryNameBox.Enter
        ' Selecting the whole text on entry lets typing replace the prefilled name.
        GalleryNameBox.SelectAll()
    End Sub

    Private Sub GalleryNameBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GalleryNameBox.TextChanged
        ' Any edit resets the label and the error icon, so a stale error never outlives the text
        ' that caused it.
        ErrorMessageLabel.Text = StringDecoding.StringTable.DecodedString10()
        ErrorProvider.Clear()
    End Sub
End Class
