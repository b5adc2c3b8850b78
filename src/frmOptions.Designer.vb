Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblHTMLHelpWorkshopCompiler As System.Windows.Forms.Label
    Friend WithEvents txtHTMLHelpWorkshopCompiler As System.Windows.Forms.TextBox
    Friend WithEvents lblHTMLHelpFilesLocation As System.Windows.Forms.Label
    Friend WithEvents txtHTMLHelpFilesLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtHTMLHelpWorkshop As System.Windows.Forms.TextBox
    Friend WithEvents lblHTMLHelpWorkshop As System.Windows.Forms.Label
    Friend WithEvents tbcOptions As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtHTMLHelpProjectPath As System.Windows.Forms.TextBox
    Friend WithEvents lblHTMLHelpProjectPath As System.Windows.Forms.Label
    Friend WithEvents cmdHTMLHelpWorkshopCompiler As System.Windows.Forms.Button
    Friend WithEvents cmdHTMLHelpWorkshop As System.Windows.Forms.Button
    Friend WithEvents cmdHTMLHelpFilesLocation As System.Windows.Forms.Button
    Friend WithEvents cmdHTMLHelpProjectPath As System.Windows.Forms.Button
    Friend WithEvents ofdHTMLHelpWorkshopCompiler As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdHTMLHelpWorkshop As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fbdHTMLHelpFilesLocation As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ofdHTMLHelpProjectPath As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents chkShowLogFileAfterCompilation As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCompiledHelpFileAfterCompilation As System.Windows.Forms.CheckBox
    Friend WithEvents lblSeperator0 As System.Windows.Forms.Label
    Friend WithEvents lblProjectToMonitor As System.Windows.Forms.Label
    Friend WithEvents chkCompileonDebugBuild As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompileonReleaseBuild As System.Windows.Forms.CheckBox
    Friend WithEvents txtProjectToMonitor As System.Windows.Forms.TextBox
    Friend WithEvents chkCompileHelponProjectBuild As System.Windows.Forms.CheckBox
    Friend WithEvents lblSeperator1 As System.Windows.Forms.Label
    Friend WithEvents chkEditHTMLFilesWithVisualStudio As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptions))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblHTMLHelpWorkshopCompiler = New System.Windows.Forms.Label
        Me.txtHTMLHelpWorkshopCompiler = New System.Windows.Forms.TextBox
        Me.lblHTMLHelpFilesLocation = New System.Windows.Forms.Label
        Me.txtHTMLHelpFilesLocation = New System.Windows.Forms.TextBox
        Me.txtHTMLHelpWorkshop = New System.Windows.Forms.TextBox
        Me.lblHTMLHelpWorkshop = New System.Windows.Forms.Label
        Me.tbcOptions = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdHTMLHelpWorkshopCompiler = New System.Windows.Forms.Button
        Me.cmdHTMLHelpWorkshop = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.cmdHTMLHelpFilesLocation = New System.Windows.Forms.Button
        Me.txtHTMLHelpProjectPath = New System.Windows.Forms.TextBox
        Me.lblHTMLHelpProjectPath = New System.Windows.Forms.Label
        Me.cmdHTMLHelpProjectPath = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.chkCompileonDebugBuild = New System.Windows.Forms.CheckBox
        Me.lblProjectToMonitor = New System.Windows.Forms.Label
        Me.txtProjectToMonitor = New System.Windows.Forms.TextBox
        Me.lblSeperator0 = New System.Windows.Forms.Label
        Me.chkCompileHelponProjectBuild = New System.Windows.Forms.CheckBox
        Me.chkShowLogFileAfterCompilation = New System.Windows.Forms.CheckBox
        Me.chkShowCompiledHelpFileAfterCompilation = New System.Windows.Forms.CheckBox
        Me.chkCompileonReleaseBuild = New System.Windows.Forms.CheckBox
        Me.ofdHTMLHelpWorkshopCompiler = New System.Windows.Forms.OpenFileDialog
        Me.ofdHTMLHelpWorkshop = New System.Windows.Forms.OpenFileDialog
        Me.fbdHTMLHelpFilesLocation = New System.Windows.Forms.FolderBrowserDialog
        Me.ofdHTMLHelpProjectPath = New System.Windows.Forms.OpenFileDialog
        Me.lblSeperator1 = New System.Windows.Forms.Label
        Me.chkEditHTMLFilesWithVisualStudio = New System.Windows.Forms.CheckBox
        Me.tbcOptions.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(244, 268)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(324, 268)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        '
        'lblHTMLHelpWorkshopCompiler
        '
        Me.lblHTMLHelpWorkshopCompiler.Location = New System.Drawing.Point(8, 8)
        Me.lblHTMLHelpWorkshopCompiler.Name = "lblHTMLHelpWorkshopCompiler"
        Me.lblHTMLHelpWorkshopCompiler.Size = New System.Drawing.Size(176, 23)
        Me.lblHTMLHelpWorkshopCompiler.TabIndex = 2
        Me.lblHTMLHelpWorkshopCompiler.Text = "HTML Help Workshop Compiler:"
        '
        'txtHTMLHelpWorkshopCompiler
        '
        Me.txtHTMLHelpWorkshopCompiler.Location = New System.Drawing.Point(8, 24)
        Me.txtHTMLHelpWorkshopCompiler.Name = "txtHTMLHelpWorkshopCompiler"
        Me.txtHTMLHelpWorkshopCompiler.Size = New System.Drawing.Size(344, 20)
        Me.txtHTMLHelpWorkshopCompiler.TabIndex = 3
        Me.txtHTMLHelpWorkshopCompiler.Text = "txtHTMLHelpWorkshopCompiler"
        '
        'lblHTMLHelpFilesLocation
        '
        Me.lblHTMLHelpFilesLocation.Location = New System.Drawing.Point(8, 56)
        Me.lblHTMLHelpFilesLocation.Name = "lblHTMLHelpFilesLocation"
        Me.lblHTMLHelpFilesLocation.Size = New System.Drawing.Size(176, 23)
        Me.lblHTMLHelpFilesLocation.TabIndex = 2
        Me.lblHTMLHelpFilesLocation.Text = "HTML Help File(s) Location:"
        '
        'txtHTMLHelpFilesLocation
        '
        Me.txtHTMLHelpFilesLocation.Location = New System.Drawing.Point(8, 72)
        Me.txtHTMLHelpFilesLocation.Name = "txtHTMLHelpFilesLocation"
        Me.txtHTMLHelpFilesLocation.Size = New System.Drawing.Size(344, 20)
        Me.txtHTMLHelpFilesLocation.TabIndex = 3
        Me.txtHTMLHelpFilesLocation.Text = "txtHTMLHelpFilesLocation"
        '
        'txtHTMLHelpWorkshop
        '
        Me.txtHTMLHelpWorkshop.Location = New System.Drawing.Point(8, 72)
        Me.txtHTMLHelpWorkshop.Name = "txtHTMLHelpWorkshop"
        Me.txtHTMLHelpWorkshop.Size = New System.Drawing.Size(344, 20)
        Me.txtHTMLHelpWorkshop.TabIndex = 3
        Me.txtHTMLHelpWorkshop.Text = "txtHTMLHelpWorkshop"
        '
        'lblHTMLHelpWorkshop
        '
        Me.lblHTMLHelpWorkshop.Location = New System.Drawing.Point(8, 56)
        Me.lblHTMLHelpWorkshop.Name = "lblHTMLHelpWorkshop"
        Me.lblHTMLHelpWorkshop.Size = New System.Drawing.Size(176, 23)
        Me.lblHTMLHelpWorkshop.TabIndex = 2
        Me.lblHTMLHelpWorkshop.Text = "HTML Help Workshop:"
        '
        'tbcOptions
        '
        Me.tbcOptions.Controls.Add(Me.TabPage1)
        Me.tbcOptions.Controls.Add(Me.TabPage2)
        Me.tbcOptions.Controls.Add(Me.TabPage3)
        Me.tbcOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbcOptions.Location = New System.Drawing.Point(0, 0)
        Me.tbcOptions.Name = "tbcOptions"
        Me.tbcOptions.SelectedIndex = 0
        Me.tbcOptions.Size = New System.Drawing.Size(400, 264)
        Me.tbcOptions.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmdHTMLHelpWorkshopCompiler)
        Me.TabPage1.Controls.Add(Me.txtHTMLHelpWorkshopCompiler)
        Me.TabPage1.Controls.Add(Me.txtHTMLHelpWorkshop)
        Me.TabPage1.Controls.Add(Me.lblHTMLHelpWorkshop)
        Me.TabPage1.Controls.Add(Me.lblHTMLHelpWorkshopCompiler)
        Me.TabPage1.Controls.Add(Me.cmdHTMLHelpWorkshop)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(392, 238)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Help Workshop"
        '
        'cmdHTMLHelpWorkshopCompiler
        '
        Me.cmdHTMLHelpWorkshopCompiler.Location = New System.Drawing.Point(360, 24)
        Me.cmdHTMLHelpWorkshopCompiler.Name = "cmdHTMLHelpWorkshopCompiler"
        Me.cmdHTMLHelpWorkshopCompiler.Size = New System.Drawing.Size(24, 23)
        Me.cmdHTMLHelpWorkshopCompiler.TabIndex = 4
        Me.cmdHTMLHelpWorkshopCompiler.Text = "..."
        '
        'cmdHTMLHelpWorkshop
        '
        Me.cmdHTMLHelpWorkshop.Location = New System.Drawing.Point(360, 72)
        Me.cmdHTMLHelpWorkshop.Name = "cmdHTMLHelpWorkshop"
        Me.cmdHTMLHelpWorkshop.Size = New System.Drawing.Size(24, 23)
        Me.cmdHTMLHelpWorkshop.TabIndex = 4
        Me.cmdHTMLHelpWorkshop.Text = "..."
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.cmdHTMLHelpFilesLocation)
        Me.TabPage2.Controls.Add(Me.txtHTMLHelpProjectPath)
        Me.TabPage2.Controls.Add(Me.lblHTMLHelpProjectPath)
        Me.TabPage2.Controls.Add(Me.txtHTMLHelpFilesLocation)
        Me.TabPage2.Controls.Add(Me.lblHTMLHelpFilesLocation)
        Me.TabPage2.Controls.Add(Me.cmdHTMLHelpProjectPath)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(392, 238)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "HTML Project Files"
        '
        'cmdHTMLHelpFilesLocation
        '
        Me.cmdHTMLHelpFilesLocation.Location = New System.Drawing.Point(360, 72)
        Me.cmdHTMLHelpFilesLocation.Name = "cmdHTMLHelpFilesLocation"
        Me.cmdHTMLHelpFilesLocation.Size = New System.Drawing.Size(24, 23)
        Me.cmdHTMLHelpFilesLocation.TabIndex = 8
        Me.cmdHTMLHelpFilesLocation.Text = "..."
        '
        'txtHTMLHelpProjectPath
        '
        Me.txtHTMLHelpProjectPath.Location = New System.Drawing.Point(8, 24)
        Me.txtHTMLHelpProjectPath.Name = "txtHTMLHelpProjectPath"
        Me.txtHTMLHelpProjectPath.Size = New System.Drawing.Size(344, 20)
        Me.txtHTMLHelpProjectPath.TabIndex = 6
        Me.txtHTMLHelpProjectPath.Text = "txtHTMLHelpProjectPath"
        '
        'lblHTMLHelpProjectPath
        '
        Me.lblHTMLHelpProjectPath.Location = New System.Drawing.Point(8, 8)
        Me.lblHTMLHelpProjectPath.Name = "lblHTMLHelpProjectPath"
        Me.lblHTMLHelpProjectPath.Size = New System.Drawing.Size(176, 23)
        Me.lblHTMLHelpProjectPath.TabIndex = 5
        Me.lblHTMLHelpProjectPath.Text = "HTML Help Project Path:"
        '
        'cmdHTMLHelpProjectPath
        '
        Me.cmdHTMLHelpProjectPath.Location = New System.Drawing.Point(360, 24)
        Me.cmdHTMLHelpProjectPath.Name = "cmdHTMLHelpProjectPath"
        Me.cmdHTMLHelpProjectPath.Size = New System.Drawing.Size(24, 23)
        Me.cmdHTMLHelpProjectPath.TabIndex = 8
        Me.cmdHTMLHelpProjectPath.Text = "..."
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chkCompileonDebugBuild)
        Me.TabPage3.Controls.Add(Me.lblProjectToMonitor)
        Me.TabPage3.Controls.Add(Me.txtProjectToMonitor)
        Me.TabPage3.Controls.Add(Me.lblSeperator0)
        Me.TabPage3.Controls.Add(Me.chkCompileHelponProjectBuild)
        Me.TabPage3.Controls.Add(Me.chkShowLogFileAfterCompilation)
        Me.TabPage3.Controls.Add(Me.chkShowCompiledHelpFileAfterCompilation)
        Me.TabPage3.Controls.Add(Me.chkCompileonReleaseBuild)
        Me.TabPage3.Controls.Add(Me.lblSeperator1)
        Me.TabPage3.Controls.Add(Me.chkEditHTMLFilesWithVisualStudio)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(392, 238)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Add-in Options"
        '
        'chkCompileonDebugBuild
        '
        Me.chkCompileonDebugBuild.Location = New System.Drawing.Point(32, 120)
        Me.chkCompileonDebugBuild.Name = "chkCompileonDebugBuild"
        Me.chkCompileonDebugBuild.Size = New System.Drawing.Size(296, 24)
        Me.chkCompileonDebugBuild.TabIndex = 5
        Me.chkCompileonDebugBuild.Text = "Compile on Debug Build"
        '
        'lblProjectToMonitor
        '
        Me.lblProjectToMonitor.Location = New System.Drawing.Point(32, 96)
        Me.lblProjectToMonitor.Name = "lblProjectToMonitor"
        Me.lblProjectToMonitor.TabIndex = 4
        Me.lblProjectToMonitor.Text = "Project to Monitor:"
        '
        'txtProjectToMonitor
        '
        Me.txtProjectToMonitor.Location = New System.Drawing.Point(136, 96)
        Me.txtProjectToMonitor.Name = "txtProjectToMonitor"
        Me.txtProjectToMonitor.Size = New System.Drawing.Size(168, 20)
        Me.txtProjectToMonitor.TabIndex = 3
        Me.txtProjectToMonitor.Text = "txtProjectToMonitor"
        '
        'lblSeperator0
        '
        Me.lblSeperator0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeperator0.Location = New System.Drawing.Point(8, 56)
        Me.lblSeperator0.Name = "lblSeperator0"
        Me.lblSeperator0.Size = New System.Drawing.Size(376, 2)
        Me.lblSeperator0.TabIndex = 2
        '
        'chkCompileHelponProjectBuild
        '
        Me.chkCompileHelponProjectBuild.Location = New System.Drawing.Point(8, 64)
        Me.chkCompileHelponProjectBuild.Name = "chkCompileHelponProjectBuild"
        Me.chkCompileHelponProjectBuild.Size = New System.Drawing.Size(320, 24)
        Me.chkCompileHelponProjectBuild.TabIndex = 1
        Me.chkCompileHelponProjectBuild.Text = "Compile Help on Project Build"
        '
        'chkShowLogFileAfterCompilation
        '
        Me.chkShowLogFileAfterCompilation.Location = New System.Drawing.Point(8, 8)
        Me.chkShowLogFileAfterCompilation.Name = "chkShowLogFileAfterCompilation"
        Me.chkShowLogFileAfterCompilation.Size = New System.Drawing.Size(320, 24)
        Me.chkShowLogFileAfterCompilation.TabIndex = 0
        Me.chkShowLogFileAfterCompilation.Text = "Show Log File After Compilation"
        '
        'chkShowCompiledHelpFileAfterCompilation
        '
        Me.chkShowCompiledHelpFileAfterCompilation.Location = New System.Drawing.Point(8, 32)
        Me.chkShowCompiledHelpFileAfterCompilation.Name = "chkShowCompiledHelpFileAfterCompilation"
        Me.chkShowCompiledHelpFileAfterCompilation.Size = New System.Drawing.Size(320, 24)
        Me.chkShowCompiledHelpFileAfterCompilation.TabIndex = 0
        Me.chkShowCompiledHelpFileAfterCompilation.Text = "Show Compiled Help File After Compilation"
        '
        'chkCompileonReleaseBuild
        '
        Me.chkCompileonReleaseBuild.Location = New System.Drawing.Point(32, 144)
        Me.chkCompileonReleaseBuild.Name = "chkCompileonReleaseBuild"
        Me.chkCompileonReleaseBuild.Size = New System.Drawing.Size(288, 24)
        Me.chkCompileonReleaseBuild.TabIndex = 5
        Me.chkCompileonReleaseBuild.Text = "Compile on Release Build"
        '
        'ofdHTMLHelpWorkshopCompiler
        '
        Me.ofdHTMLHelpWorkshopCompiler.FileName = "hhc.exe"
        Me.ofdHTMLHelpWorkshopCompiler.Filter = "HTML Help Compiler (hhc.exe)|hhc.exe"
        Me.ofdHTMLHelpWorkshopCompiler.Title = "Select HTML Help Workshop Compiler"
        '
        'ofdHTMLHelpWorkshop
        '
        Me.ofdHTMLHelpWorkshop.FileName = "hhw.exe"
        Me.ofdHTMLHelpWorkshop.Filter = "HTML Help Workshop (hhw.exe)|hhw.exe"
        Me.ofdHTMLHelpWorkshop.Title = "Select HTML Help Workshop"
        '
        'fbdHTMLHelpFilesLocation
        '
        Me.fbdHTMLHelpFilesLocation.Description = "Select Folder for HTML Files"
        '
        'ofdHTMLHelpProjectPath
        '
        Me.ofdHTMLHelpProjectPath.Filter = "HTML Help Project (*.hhp)|*.hhp"
        Me.ofdHTMLHelpProjectPath.Title = "Select HTML Help Project"
        '
        'lblSeperator1
        '
        Me.lblSeperator1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeperator1.Location = New System.Drawing.Point(8, 176)
        Me.lblSeperator1.Name = "lblSeperator1"
        Me.lblSeperator1.Size = New System.Drawing.Size(376, 2)
        Me.lblSeperator1.TabIndex = 2
        '
        'chkEditHTMLFilesWithVisualStudio
        '
        Me.chkEditHTMLFilesWithVisualStudio.Location = New System.Drawing.Point(8, 184)
        Me.chkEditHTMLFilesWithVisualStudio.Name = "chkEditHTMLFilesWithVisualStudio"
        Me.chkEditHTMLFilesWithVisualStudio.Size = New System.Drawing.Size(320, 24)
        Me.chkEditHTMLFilesWithVisualStudio.TabIndex = 0
        Me.chkEditHTMLFilesWithVisualStudio.Text = "Edit HTML Files with Visual Studio"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(400, 293)
        Me.Controls.Add(Me.tbcOptions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.Text = "Options"
        Me.tbcOptions.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
