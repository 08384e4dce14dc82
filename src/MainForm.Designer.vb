<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncludeSubfoldersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RescanMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeletePictureMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SortMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShuffleMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SequentialMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GalleryMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GalleryComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.NewGalleryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameGalleryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteGalleryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddPictureMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportSettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlwaysOnTopMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureList = New System.Windows.Forms.ListBox()
        Me.PictureView = New System.Windows.Forms.PictureBox()
        Me.MainMenu.SuspendLayout()
        CType(Me.PictureView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ViewMenu, Me.GalleryMenu, Me.GalleryComboBox, Me.HelpMenu})
        Me.MainMenu.Name = "MainMenu"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenFolderMenuItem, Me.IncludeSubfoldersMenuItem, Me.RescanMenuItem, Me.StopMenuItem, Me.DeletePictureMenuItem, Me.ImportSettingsMenuItem, Me.ExitMenuItem})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Text = "&File"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstMenuItem, Me.PreviousMenuItem, Me.NextMenuItem, Me.LastMenuItem, Me.SortMenuItem, Me.ShuffleMenuItem, Me.FilterMenuItem, Me.SequentialMenuItem, Me.AlwaysOnTopMenuItem})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Text = "&View"
        '
        'OpenFolderMenuItem
        '
        Me.OpenFolderMenuItem.Name = "OpenFolderMenuItem"
        Me.OpenFolderMenuItem.Text = "&Open Folder..."
        '
        'IncludeSubfoldersMenuItem
        '
        Me.IncludeSubfoldersMenuItem.CheckOnClick = True
        Me.IncludeSubfoldersMenuItem.Name = "IncludeSubfoldersMenuItem"
        Me.IncludeSubfoldersMenuItem.Text = "Include &Subfolders"
        '
        'RescanMenuItem
        '
        Me.RescanMenuItem.Name = "RescanMenuItem"
        Me.RescanMenuItem.Text = "&Rescan"
        '
        'StopMenuItem
        '
        Me.StopMenuItem.Name = "StopMenuItem"
        Me.StopMenuItem.Text = "S&top"
        '
        'DeletePictureMenuItem
        '
        Me.DeletePictureMenuItem.Name = "DeletePictureMenuItem"
        Me.DeletePictureMenuItem.Text = "&Delete Picture"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.Text = "E&xit"
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.Name = "FirstMenuItem"
        Me.FirstMenuItem.Text = "&First"
        '
        'PreviousMenuItem
        '
        Me.PreviousMenuItem.Name = "PreviousMenuItem"
        Me.PreviousMenuItem.Text = "&Previous"
        '
        'NextMenuItem
        '
        Me.NextMenuItem.Name = "NextMenuItem"
        Me.NextMenuItem.Text = "&Next"
        '
        'LastMenuItem
        '
        Me.LastMenuItem.Name = "LastMenuItem"
        Me.LastMenuItem.Text = "&Last"
        '
        'SortMenuItem
        '
        Me.SortMenuItem.Name = "SortMenuItem"
        Me.SortMenuItem.Text = "&Sort"
        '
        'ShuffleMenuItem
        '
        Me.ShuffleMenuItem.Name = "ShuffleMenuItem"
        Me.ShuffleMenuItem.Text = "S&huffle"
        '
        'FilterMenuItem
        '
        Me.FilterMenuItem.Name = "FilterMenuItem"
        Me.FilterMenuItem.Text = "F&ilter..."
        '
        'SequentialMenuItem
        '
        Me.SequentialMenuItem.CheckOnClick = True
        Me.SequentialMenuItem.Name = "SequentialMenuItem"
        Me.SequentialMenuItem.Text = "Se&quential"
        '
        'GalleryMenu
        '
        Me.GalleryMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewGalleryMenuItem, Me.RenameGalleryMenuItem, Me.DeleteGalleryMenuItem, Me.AddPictureMenuItem})
        Me.GalleryMenu.Name = "GalleryMenu"
        Me.GalleryMenu.Text = "&Gallery"
        '
        'GalleryComboBox
        '
        Me.GalleryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GalleryComboBox.Name = "GalleryComboBox"
        Me.GalleryComboBox.Size = New System.Drawing.Size(160, 21)
        '
        'NewGalleryMenuItem
        '
        Me.NewGalleryMenuItem.Name = "NewGalleryMenuItem"
        Me.NewGalleryMenuItem.Text = "&New Gallery..."
        '
        'RenameGalleryMenuItem
        '
        Me.RenameGalleryMenuItem.Name = "RenameGalleryMenuItem"
        Me.RenameGalleryMenuItem.Text = "&Rename Gallery..."
        '
        'DeleteGalleryMenuItem
        '
        Me.DeleteGalleryMenuItem.Name = "DeleteGalleryMenuItem"
        Me.DeleteGalleryMenuItem.Text = "&Delete Gallery"
        '
        'AddPictureMenuItem
        '
        Me.AddPictureMenuItem.Name = "AddPictureMenuItem"
        Me.AddPictureMenuItem.Text = "&Add Picture"
        '
        'ImportSettingsMenuItem
        '
        Me.ImportSettingsMenuItem.Name = "ImportSettingsMenuItem"
        Me.ImportSettingsMenuItem.Text = "I&mport Settings..."
        '
        'AlwaysOnTopMenuItem
        '
        Me.AlwaysOnTopMenuItem.CheckOnClick = True
        Me.AlwaysOnTopMenuItem.Name = "AlwaysOnTopMenuItem"
        Me.AlwaysOnTopMenuItem.Text = "Always on &Top"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Text = "&Help"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "AboutMenuItem"
        Me.AboutMenuItem.Text = "&About..."
        '
        'PictureList
        '
        Me.PictureList.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureList.HorizontalScrollbar = True
        Me.PictureList.Name = "PictureList"
        Me.PictureList.Size = New System.Drawing.Size(240, 536)
        Me.PictureList.TabIndex = 0
        '
        'PictureView
        '
        Me.PictureView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureView.Name = "PictureView"
        Me.PictureView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureView.TabStop = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.PictureView)
        Me.Controls.Add(Me.PictureList)
        Me.Controls.Add(Me.MainMenu)
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MainMenuStrip = Me.MainMenu
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        CType(Me.PictureView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncludeSubfoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RescanMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeletePictureMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SortMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShuffleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SequentialMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GalleryMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GalleryComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents NewGalleryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameGalleryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteGalleryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddPictureMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportSettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlwaysOnTopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureList As System.Windows.Forms.ListBox
    Friend WithEvents PictureView As System.Windows.Forms.PictureBox

End Class
