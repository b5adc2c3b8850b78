Partial Class Control
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbbCompileHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents lvwHelpFiles As System.Windows.Forms.ListView
    Friend WithEvents pnlPanel As System.Windows.Forms.Panel
    Friend WithEvents tbbSeperator0 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbOptions As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeperator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents HTMLHelpToolbar As System.Windows.Forms.ToolBar
    Friend WithEvents HTMLHelpImageList As System.Windows.Forms.ImageList
    Friend WithEvents tbbHelpWorkshop As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbViewCompiledHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuHelpFiles As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuHelpFilesEditVisualStudio As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpFilesEditDefault As System.Windows.Forms.MenuItem
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents tbbNewHelpProject As System.Windows.Forms.ToolBarButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Control))
        Me.HTMLHelpToolbar = New System.Windows.Forms.ToolBar
        Me.tbbNewHelpProject = New System.Windows.Forms.ToolBarButton
        Me.tbbSeperator0 = New System.Windows.Forms.ToolBarButton
        Me.tbbCompileHelp = New System.Windows.Forms.ToolBarButton
        Me.tbbHelpWorkshop = New System.Windows.Forms.ToolBarButton
        Me.tbbViewCompiledHelp = New System.Windows.Forms.ToolBarButton
        Me.tbbSeperator1 = New System.Windows.Forms.ToolBarButton
        Me.tbbOptions = New System.Windows.Forms.ToolBarButton
        Me.HTMLHelpImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.lvwHelpFiles = New System.Windows.Forms.ListView
        Me.mnuHelpFiles = New System.Windows.Forms.ContextMenu
        Me.mnuHelpFilesEditVisualStudio = New System.Windows.Forms.MenuItem
        Me.mnuHelpFilesEditDefault = New System.Windows.Forms.MenuItem
        Me.pnlPanel = New System.Windows.Forms.Panel
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.pnlPanel.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'HTMLHelpToolbar
        '
        Me.HTMLHelpToolbar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.HTMLHelpToolbar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbNewHelpProject, Me.tbbSeperator0, Me.tbbCompileHelp, Me.tbbHelpWorkshop, Me.tbbViewCompiledHelp, Me.tbbSeperator1, Me.tbbOptions})
        Me.HTMLHelpToolbar.Divider = False
        Me.HTMLHelpToolbar.DropDownArrows = True
        Me.HTMLHelpToolbar.ImageList = Me.HTMLHelpImageList
        Me.HTMLHelpToolbar.Location = New System.Drawing.Point(0, 0)
        Me.HTMLHelpToolbar.Name = "HTMLHelpToolbar"
        Me.HTMLHelpToolbar.ShowToolTips = True
        Me.HTMLHelpToolbar.Size = New System.Drawing.Size(240, 26)
        Me.HTMLHelpToolbar.TabIndex = 2
        '
        'tbbNewHelpProject
        '
        Me.tbbNewHelpProject.ImageIndex = 0
        Me.tbbNewHelpProject.ToolTipText = "New Help Project"
        '
        'tbbSeperator0
        '
        Me.tbbSeperator0.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbCompileHelp
        '
        Me.tbbCompileHelp.ImageIndex = 1
        Me.tbbCompileHelp.ToolTipText = "Compile Help"
        '
        'tbbHelpWorkshop
        '
        Me.tbbHelpWorkshop.ImageIndex = 4
        Me.tbbHelpWorkshop.ToolTipText = "Open Help Workshop"
        '
        'tbbViewCompiledHelp
        '
        Me.tbbViewCompiledHelp.ImageIndex = 3
        Me.tbbViewCompiledHelp.ToolTipText = "View Compiled Help"
        '
        'tbbSeperator1
        '
        Me.tbbSeperator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbOptions
        '
        Me.tbbOptions.ImageIndex = 2
        Me.tbbOptions.ToolTipText = "Options"
        '
        'HTMLHelpImageList
        '
        Me.HTMLHelpImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.HTMLHelpImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.HTMLHelpImageList.ImageStream = CType(resources.GetObject("HTMLHelpImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.HTMLHelpImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'lvwHelpFiles
        '
        Me.lvwHelpFiles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwHelpFiles.ContextMenu = Me.mnuHelpFiles
        Me.lvwHelpFiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwHelpFiles.GridLines = True
        Me.lvwHelpFiles.Location = New System.Drawing.Point(16, 16)
        Me.lvwHelpFiles.Name = "lvwHelpFiles"
        Me.lvwHelpFiles.Size = New System.Drawing.Size(152, 88)
        Me.lvwHelpFiles.TabIndex = 3
        Me.lvwHelpFiles.View = System.Windows.Forms.View.Details
        Me.lvwHelpFiles.Columns.Add("HTML Files", 200, System.Windows.Forms.HorizontalAlignment.Left)
        '
        'mnuHelpFiles
        '
        Me.mnuHelpFiles.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpFilesEditVisualStudio, Me.mnuHelpFilesEditDefault})
        '
        'mnuHelpFilesEditVisualStudio
        '
        Me.mnuHelpFilesEditVisualStudio.Index = 0
        Me.mnuHelpFilesEditVisualStudio.Text = "Edit in &Visual Studio"
        '
        'mnuHelpFilesEditDefault
        '
        Me.mnuHelpFilesEditDefault.Index = 1
        Me.mnuHelpFilesEditDefault.Text = "Edit with Default Application"
        '
        'pnlPanel
        '
        Me.pnlPanel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlPanel.Controls.Add(Me.lvwHelpFiles)
        Me.pnlPanel.DockPadding.All = 1
        Me.pnlPanel.Location = New System.Drawing.Point(0, 32)
        Me.pnlPanel.Name = "pnlPanel"
        Me.pnlPanel.Size = New System.Drawing.Size(208, 136)
        Me.pnlPanel.TabIndex = 4
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlPanel)
        Me.pnlTop.Location = New System.Drawing.Point(8, 48)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(216, 184)
        Me.pnlTop.TabIndex = 6
        '
        'Control
        '
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.HTMLHelpToolbar)
        Me.Name = "Control"
        Me.Size = New System.Drawing.Size(240, 336)
        Me.pnlPanel.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
