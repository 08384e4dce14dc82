<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public InfoToolTip As System.Windows.Forms.ToolTip
    Public WithEvents lblEvriZoUrl As System.Windows.Forms.Label
    Public WithEvents lblAppTitle As System.Windows.Forms.Label
    Public WithEvents lblAppCopyright As System.Windows.Forms.Label
    Public WithEvents lblAppVersion As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm))
        Me.InfoToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblEvriZoUrl = New System.Windows.Forms.Label()
        Me.lblAppTitle = New System.Windows.Forms.Label()
        Me.lblAppCopyright = New System.Windows.Forms.Label()
        Me.lblAppVersion = New System.Windows.Forms.Label()
        Me.picPixie = New System.Windows.Forms.PictureBox()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.picPixie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblEvriZoUrl
        '
        Me.lblEvriZoUrl.BackColor = System.Drawing.Color.Transparent
        Me.lblEvriZoUrl.Font = New System.Drawing.Font("Verdana", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEvriZoUrl.ForeColor = System.Drawing.Color.Blue
        Me.lblEvriZoUrl.Location = New System.Drawing.Point(85, 74)
        Me.lblEvriZoUrl.Name = "lblEvriZoUrl"
        Me.lblEvriZoUrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEvriZoUrl.Size = New System.Drawing.Size(183, 17)
        Me.lblEvriZoUrl.TabIndex = 3
        Me.lblEvriZoUrl.Text = "pixieapp.example/pixie"
        '
        'lblAppTitle
        '
        Me.lblAppTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblAppTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAppTitle.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAppTitle.Location = New System.Drawing.Point(85, 9)
        Me.lblAppTitle.Name = "lblAppTitle"
        Me.lblAppTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAppTitle.Size = New System.Drawing.Size(76, 19)
        Me.lblAppTitle.TabIndex = 0
        Me.lblAppTitle.Text = "Pixie"
        '
        'lblAppCopyright
        '
        Me.lblAppCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblAppCopyright.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAppCopyright.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppCopyright.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAppCopyright.Location = New System.Drawing.Point(85, 45)
        Me.lblAppCopyright.Name = "lblAppCopyright"
        Me.lblAppCopyright.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAppCopyright.Size = New System.Drawing.Size(230, 19)
        Me.lblAppCopyright.TabIndex = 2
        Me.lblAppCopyright.Text = "Copyright © 2012-2013"
        '
        'lblAppVersion
        '
        Me.lblAppVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblAppVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAppVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAppVersion.Location = New System.Drawing.Point(85, 29)
        Me.lblAppVersion.Name = "lblAppVersion"
        Me.lblAppVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAppVersion.Size = New System.Drawing.Size(230, 19)
        Me.lblAppVersion.TabIndex = 1
        Me.lblAppVersion.Text = "Version 2.0"
        '
        'picPixie
        '
        Me.picPixie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPixie.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.picPixie.ImageLocation = ""
        Me.picPixie.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.picPixie.Location = New System.Drawing.Point(12, 9)
        Me.picPixie.Name = "PictureBox1"
        Me.picPixie.Size = New System.Drawing.Size(64, 64)
        Me.picPixie.TabIndex = 6
        Me.picPixie.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(132, 108)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(86, 27)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        Me.AcceptButton = Me.btnClose
        '
        'AboutForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(348, 147)
        Me.Controls.Add(Me.picPixie)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblEvriZoUrl)
        Me.Controls.Add(Me.lblAppTitle)
        Me.Controls.Add(Me.lblAppCopyright)
        Me.Controls.Add(Me.lblAppVersion)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(156, 129)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "About Pixie"
        CType(Me.picPixie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picPixie As System.Windows.Forms.PictureBox
    Public WithEvents btnClose As System.Windows.Forms.Button

End Class
