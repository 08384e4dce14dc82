<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GalleryNameDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.GalleryNameBox = New System.Windows.Forms.TextBox
        Me.ErrorMessageLabel = New System.Windows.Forms.Label
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(343, 12)
        Me.OkButton.Name = StringDecoding.StringTable.DecodedString62()
        Me.OkButton.Size = New System.Drawing.Size(75, 30)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = StringDecoding.StringTable.DecodedString63()
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(343, 45)
        Me.CancelButton.Name = StringDecoding.StringTable.DecodedString64()
        Me.CancelButton.Size = New System.Drawing.Size(75, 30)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = StringDecoding.StringTable.DecodedString65()
        '
        'GalleryNameBox
        '
        Me.GalleryNameBox.Location = New System.Drawing.Point(28, 12)
        Me.GalleryNameBox.Name = StringDecoding.StringTable.DecodedString66()
        Me.GalleryNameBox.Size = New System.Drawing.Size(286, 20)
        Me.GalleryNameBox.TabIndex = 0
        '
        'ErrorMessageLabel
        '
        Me.ErrorMessageLabel.AutoSize = True
        Me.ErrorMessageLabel.ForeColor = System.Drawing.Color.Chocolate
        Me.ErrorMessageLabel.Location = New System.Drawing.Point(25, 35)
        Me.ErrorMessageLabel.Name = StringDecoding.StringTable.DecodedString67()
        Me.ErrorMessageLabel.Size = New System.Drawing.Size(75, 13)
        Me.ErrorMessageLabel.TabIndex = 2
        Me.ErrorMessageLabel.Text = StringDecoding.StringTable.DecodedString68()
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'GalleryNameDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(430, 87)
        Me.Controls.Add(Me.ErrorMessageLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.GalleryNameBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoding.StringTable.DecodedString69()
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringDecoding.StringTable.DecodedString39()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents GalleryNameBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorMessageLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider

End Class
