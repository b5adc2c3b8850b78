Imports EnvDTE
Imports System.IO
Imports System.Xml

Public Class Control

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    <System.ContextStaticAttribute()> Public WithEvents VSSolutionEvents As EnvDTE.SolutionEvents
    <System.ContextStaticAttribute()> Public WithEvents VSBuildEvents As EnvDTE.BuildEvents

    'Form variables
    Dim ParentApplicationObject As DTE
    Dim ParentAddInInstance As AddIn

    'Declare public variables
    Public HTMLHelpSettingsFilePath As String
    Public HTMLHelpWorkshopCompilerPath As String
    Public HTMLHelpWorkshopPath As String
    Public HTMLHELPFilesLocation As String
    Public CompiledHTMLHelpFileLocation As String
    Public HTMLHelpProjectPath As String
    Public HTMLHelpProjectLogFile As String
    Public ShowLogFileAfterCompilation As Boolean
    Public ShowCompiledHelpFileAfterCompilation As Boolean
    Public SolutionLoaded As Boolean
    Public HTMLHelpSettingsFileExists As Boolean
    Public CompileHelpOnProjectBuild As Boolean
    Public ProjectToMonitor As String
    Public CompileonDebugBuild As Boolean
    Public CompileonReleaseBuild As Boolean
    Public EditHTMLFilesWithVisualStudio As Boolean

    Private Sub VSSolutionEvents_AfterClosing() Handles VSSolutionEvents.AfterClosing
        'This event is raised after the current solution is closed. This enables the user to perform any additional 
        'close duties for an individual extensibility package, such as close operations that must occur after the
        'solution is closed. At this point, all projects have been closed and there is no IDE activity occurring in 
        'the open solution.
        Try
            'Set the SolutionLoaded global
            SolutionLoaded = False

            'Set the HTMLHelpSettingsFileExists global
            HTMLHelpSettingsFileExists = False

            'Refresh the form
            RefreshForm()

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try
    End Sub

    Private Sub Control_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'This method is invoked each time the control is loaded by the user.
        Try

            'Set the Dock property to DockStyle.Fill so that the control fills the whole Visual Studio window
            pnlTop.Dock = DockStyle.Fill
            pnlPanel.Dock = DockStyle.Fill
            lvwHelpFiles.Dock = DockStyle.Fill

            'As this function is called when the control is loaded from the Add-in file and at this point the Parent 
            'Application object has not yet been established we need to check if we've been called from the 
            'Add-in's Connect class in which case ParentApplicationObject will be nothing. In such a case we don't 
            'attempt to perform any of the following steps. In the case where the function is invoked by the user 
            'ParentApplicationObject will not be nothing at which point we do perform these steps:
            If Not ParentApplicationObject Is Nothing Then

                'Object available so we load the settings. Note that LoadSettings() will refresh the form for us.
                LoadSettings()

            End If

            'Refresh the form
            RefreshForm()

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try
    End Sub

    Private Sub VSSolutionEvents_BeforeClosing() Handles VSSolutionEvents.BeforeClosing
        'This event is raised prior to closing the current project.
        Try

            'Save the settings
            SaveSettings()

            'Refresh the form
            RefreshForm()

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try
    End Sub

    Private Sub VSSolutionEvents_Opened() Handles VSSolutionEvents.Opened
        'This event is raised after the current solution is completely opened. This enables you to perform any extra 
        'workspace initialization duties required by an individual extensibility package because the environment is 
        'completely loaded and all projects are open and cannot be closed.
        Try

            'Set the SolutionLoaded global
            SolutionLoaded = True

            'Set the HTMLHelpSettingsFileExists global to indicate whether the solution has an HTML Help Settings file.
            HTMLHelpSettingsFileExists = SolutionHasAnHTMLHelpSettingsFile()

            'Load the settings
            LoadSettings()

            'Refresh the form
            RefreshForm()

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try
    End Sub

    Private Sub VSBuildEvents_OnBuildProjConfigDone(ByVal Project As String, ByVal ProjectConfig As String, ByVal Platform As String, ByVal SolutionConfig As String, ByVal Success As Boolean) Handles VSBuildEvents.OnBuildProjConfigDone
        'This is invoked each time the project is built
        Try

            'Exit if the build was unsuccessful
            If Success = False Or Me.CompileHelpOnProjectBuild = False Then Exit Sub

            'Exit if it's a debug build and Me.CompileonDebugBuild = false (don't compile)
            If Me.CompileonDebugBuild = False And SolutionConfig = "Debug" Then Exit Sub

            'Exit if it's a release build and Me.CompileonReleaseBuild = false (don't compile)
            If Me.CompileonReleaseBuild = False And SolutionConfig = "Release" Then Exit Sub

            'Now we need to exit if the project built is not the project to monitor which is set in Me.ProjectToMonitor
            'Loop through each of the projects in the solution, checking whether the project built was the project to 
            'monitor.
            Dim p As EnvDTE.Project
            For Each p In ParentApplicationObject.Solution.Projects

                'See if this project is what we need to monitor
                If p.UniqueName = Project Then

                    'Yes it is. Now check if it has the same name as the name of the project monitor project stored in
                    'Me.ProjectToMonitor.
                    If p.Name = ProjectToMonitor Then

                        'It does so compile the help file.
                        CompileHelpFile()

                    End If

                End If

            Next

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try

    End Sub

    Private Sub HTMLHelpToolbar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles HTMLHelpToolbar.ButtonClick
        'Handles toolbar button presses.
        Try
            If e.Button Is tbbNewHelpProject Then

                'Load the settings
                LoadSettings()

                'Inform the user that he needs to review the add-in configuration
                MessageBox.Show("As this is a new HTML Help Project, please review the Add-in configuration.", "HTML Help VS Add-in", MessageBoxButtons.OK, MessageBoxIcon.Information)

                'Display the Options dialog box
                Dim OptionsForm As New frmOptions()
                OptionsForm.ParentUserControl = Me
                If OptionsForm.ShowDialog() = DialogResult.OK Then

                    'Save the settings
                    SaveSettings()

                    'Refresh form
                    RefreshForm()

                End If

            End If

            If e.Button Is tbbCompileHelp Then

                'The Compile Help toolbar button was clicked. Call the CompileHelpFile() function to compile the
                'current solution's help file.
                CompileHelpFile()

            End If

            If e.Button Is tbbHelpWorkshop Then

                'The Help Workshop button was clicked. Open the relevant project (Me.HTMLHelpProjectPath) with its
                'default application.
                Dim Handle As Integer = Me.Handle.ToInt32()
                OpenFile(Handle, shxOperation.shxDefault, Me.HTMLHelpProjectPath, "", "", shxShowFlags.shxSW_SHOWDEFAULT)

            End If

            If e.Button Is tbbViewCompiledHelp Then

                'Open the compiled help file. Me.CompiledHTMLHelpFileLocation contains the path
                'to the latest help file.
                Dim Handle As Integer = Me.Handle.ToInt32()
                OpenFile(Handle, shxOperation.shxDefault, Me.CompiledHTMLHelpFileLocation, "", "", shxShowFlags.shxSW_SHOWDEFAULT)

            End If

            If e.Button Is tbbOptions Then

                'The options button was clicked so we display the options form.
                Dim OptionsForm As New frmOptions()
                OptionsForm.ParentUserControl = Me
                If OptionsForm.ShowDialog() = DialogResult.OK Then

                    'The user clicked OK. Save the settings
                    SaveSettings()

                    'Refresh form
                    RefreshForm()

                End If

            End If

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try
    End Sub

    Private Sub lvwHelpFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwHelpFiles.DoubleClick
        'This event gets triggered when the user double-clicks a listview item
        Try

            'If the user has not selected a file location then we don't go on to try and open any files.
            If Me.HTMLHELPFilesLocation = "" Then Exit Sub

            If Me.lvwHelpFiles.SelectedItems.Count = 1 Then

                'Get the file name
                Dim FileName As String = Me.lvwHelpFiles.SelectedItems(0).Text

                'Determine whether to edit the file with Visual Studio or use the default editor
                If Me.EditHTMLFilesWithVisualStudio = True Then

                    'Open the file with Visual Studio. The Constant vsViewKindPrimary opens the file in its primary view
                    Me.ParentApplicationObject.ItemOperations.OpenFile(Me.HTMLHELPFilesLocation & "\" & FileName, EnvDTE.Constants.vsViewKindPrimary)

                Else

                    'Open the file using the system default editor
                    Dim Handle As Integer = Me.Handle.ToInt32()
                    OpenFile(Handle, shxOperation.shxEdit, Me.HTMLHELPFilesLocation & "\" & FileName, "", "", shxShowFlags.shxSW_SHOWDEFAULT)

                End If

            End If

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try
    End Sub

    Public Property ApplicationObject() As DTE
        Get
            Try
                Return ParentApplicationObject
            Catch ex As Exception

                'Error message
                ErrorHandler(ex, True)
            End Try
        End Get
        Set(ByVal Value As DTE)
            Try
                'Set the attribute
                ParentApplicationObject = Value

                'Link the Visual Studio Solution events to the Visual Studio Solution events handler
                Me.VSSolutionEvents = ParentApplicationObject.Events.SolutionEvents

                'Link the Visual Studio Build events to the Visual Studio Build events handler
                Me.VSBuildEvents = ParentApplicationObject.Events.BuildEvents

                'Set the SolutionLoaded global
                Me.SolutionLoaded = ParentApplicationObject.Solution.IsOpen()

                'Set the HTMLHelpSettingsFileExists global to indicate whether the solution has an HTML Help 
                'Settings file.
                Me.HTMLHelpSettingsFileExists = SolutionHasAnHTMLHelpSettingsFile()

                'Load the settings
                LoadSettings()

                'Refresh the form
                RefreshForm()

            Catch ex As Exception

                'Error message
                ErrorHandler(ex, True)

            End Try

        End Set
    End Property

    Public Property AddInInstance() As AddIn
        Get
            Try
                Return ParentAddInInstance
            Catch ex As Exception

                'Error message
                ErrorHandler(ex, True)
            End Try

        End Get
        Set(ByVal Value As AddIn)
            Try
                ParentAddInInstance = Value
            Catch ex As Exception

                'Error message
                ErrorHandler(ex, True)
            End Try

        End Set
    End Property

    Private Sub mnuHelpFilesEditVisualStudio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpFilesEditVisualStudio.Click
        'Open the help file with Visual Studio
        Try

            'If the user has not selected a file location then we don't go on to try and open any files.
            If Me.HTMLHELPFilesLocation = "" Then Exit Sub

            If Me.lvwHelpFiles.SelectedItems.Count = 1 Then

                'Get the file name
                Dim FileName As String = Me.lvwHelpFiles.SelectedItems(0).Text

                'Open the file with Visual Studio. The Constant vsViewKindPrimary opens the file in its primary view
                Me.ParentApplicationObject.ItemOperations.OpenFile(Me.HTMLHELPFilesLocation & "\" & FileName, EnvDTE.Constants.vsViewKindPrimary)

            End If

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub mnuHelpFilesEditDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpFilesEditDefault.Click
        'Open the help file with the default editor
        Try

            'If the user has not selected a file location then we don't go on to try and open any files.
            If Me.HTMLHELPFilesLocation = "" Then Exit Sub

            If Me.lvwHelpFiles.SelectedItems.Count = 1 Then

                'Get the file name
                Dim FileName As String = Me.lvwHelpFiles.SelectedItems(0).Text

                'Open the file using the system default editor
                Dim Handle As Integer = Me.Handle.ToInt32()
                OpenFile(Handle, shxOperation.shxEdit, Me.HTMLHELPFilesLocation & "\" & FileName, "", "", shxShowFlags.shxSW_SHOWDEFAULT)

            End If

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)
        End Try
    End Sub

#Region "Private settings-handling routines"

    Private Sub LoadSettings()
        'Loads the settings
        Dim XMLVersion As Integer
        Dim TextReader As XmlTextReader = Nothing
        Try

            'Make sure the solution is loaded, otherwise we exit since there will be no solution settings file
            If Me.SolutionLoaded = False Then Exit Sub

            'Set default settings
            Me.HTMLHelpProjectLogFile = "Log.txt"
            Me.HTMLHelpWorkshopCompilerPath = "C:\Program Files\HTML Help Workshop\hhc.exe"
            Me.HTMLHelpWorkshopPath = "C:\Program Files\HTML Help Workshop\hhw.exe"
            Me.HTMLHELPFilesLocation = ""
            Me.CompiledHTMLHelpFileLocation = ""
            Me.HTMLHelpProjectPath = ""
            Me.HTMLHelpProjectLogFile = ""
            Me.ShowLogFileAfterCompilation = False
            Me.ShowCompiledHelpFileAfterCompilation = True
            Me.CompileHelpOnProjectBuild = True
            Me.ProjectToMonitor = "Setup"
            Me.CompileonDebugBuild = False
            Me.CompileonReleaseBuild = True
            Me.EditHTMLFilesWithVisualStudio = True

            'Make sure the HTML Help Settings file exists, otherwise we exit since there will be no 
            'values to load
            If Me.HTMLHelpSettingsFileExists = False Then Exit Sub

            'Get the settings XML data.
            TextReader = New XmlTextReader(Me.HTMLHelpSettingsFilePath)

            'Do not resolve external resources referenced by the settings file
            TextReader.XmlResolver = Nothing

            'This line specifies not to include whitespace nodes (for example, spaces or carriage returns) in the 
            'document. If the document contains embedded whitespace within the root element (for example, in 
            'xml:space="preserve" tags), it is still retained regardless of this setting.
            TextReader.WhitespaceHandling = WhitespaceHandling.None

            'Look for the Version element of the XML document.
            Dim NodeName As String
            While TextReader.Read()
                Dim NodeType As XmlNodeType = TextReader.NodeType
                Select Case NodeType
                    Case XmlNodeType.Element
                        'The node type is Element. See if this is the Version element, in which case we load the 
                        'version of the XML file and save it to the XMLVersion variable.
                        NodeName = TextReader.Name
                        If NodeName = "Version" Then
                            XMLVersion = CInt(TextReader.ReadString())
                        End If
                End Select
            End While
            TextReader.Close()

            'Get the settings XML data. This one is the one that actually loads all the data.
            TextReader = New XmlTextReader(Me.HTMLHelpSettingsFilePath)

            'Do not resolve external resources referenced by the settings file
            TextReader.XmlResolver = Nothing

            'This line specifies not to include whitespace nodes (for example, spaces or carriage returns) in the 
            'document. If the document contains embedded whitespace within the root element (for example, in 
            'xml:space="preserve" tags), it is still retained regardless of this setting.
            TextReader.WhitespaceHandling = WhitespaceHandling.None

            'Read the settings according to the version of the XML document.
            Dim SettingNodeType As XmlNodeType

            Select Case XMLVersion
                Case 1
                    While TextReader.Read()
                        SettingNodeType = TextReader.NodeType
                        Select Case SettingNodeType
                            Case XmlNodeType.Element
                                'The node type is Element. See which setting this element holds and load it.
                                NodeName = TextReader.Name
                                If NodeName = "HTMLHelpWorkshopCompilerPath" Then
                                    Me.HTMLHelpWorkshopCompilerPath = TextReader.ReadString()
                                ElseIf NodeName = "HTMLHelpWorkshopPath" Then
                                    Me.HTMLHelpWorkshopPath = TextReader.ReadString()
                                ElseIf NodeName = "HTMLHELPFilesLocation" Then
                                    Me.HTMLHELPFilesLocation = TextReader.ReadString()
                                ElseIf NodeName = "HTMLHelpProjectPath" Then
                                    Me.HTMLHelpProjectPath = TextReader.ReadString()
                                ElseIf NodeName = "ShowLogFileAfterCompilation" Then
                                    Me.ShowLogFileAfterCompilation = CBool(TextReader.ReadString())
                                ElseIf NodeName = "ShowCompiledHelpFileAfterCompilation" Then
                                    Me.ShowCompiledHelpFileAfterCompilation = CBool(TextReader.ReadString())
                                ElseIf NodeName = "CompileHelpOnProjectBuild" Then
                                    Me.CompileHelpOnProjectBuild = CBool(TextReader.ReadString())
                                ElseIf NodeName = "ProjectToMonitor" Then
                                    Me.ProjectToMonitor = TextReader.ReadString()
                                ElseIf NodeName = "CompileonDebugBuild" Then
                                    Me.CompileonDebugBuild = CBool(TextReader.ReadString())
                                ElseIf NodeName = "CompileonReleaseBuild" Then
                                    Me.CompileonReleaseBuild = CBool(TextReader.ReadString())
                                ElseIf NodeName = "EditHTMLFilesWithVisualStudio" Then
                                    Me.EditHTMLFilesWithVisualStudio = CBool(TextReader.ReadString())
                                End If
                        End Select
                    End While

            End Select
            'Close the XmlTextReader to free up memory. This is good practice
            TextReader.Close()

            'Read the log file and compiled file locations from the HTML Help project file
            ReadDataFromHTMLHelpProjectFile()

            'Refresh the form
            RefreshForm()

        Catch ex As Exception

            'Close the settings file, which a failed read leaves open
            If Not TextReader Is Nothing Then TextReader.Close()

            'Error message
            ErrorHandler(ex, True)

        End Try

    End Sub

    Private Sub ReadDataFromHTMLHelpProjectFile()
        'Populates HTMLHelpProjectLogFile and CompiledHTMLHelpFileLocation by reading the data in
        'the HTML Help Project File
        Try

            'Exit if the HTML Help Project File does not exist. If this file is not present then some of the 
            'relevant data will be uninitialized.
            If File.Exists(Me.HTMLHelpProjectPath) = False Then Exit Sub

            'Declare some variables
            Dim TextLine As String

            'Create a new StreamReader instance associated with the HTML help project file
            Dim HTMLHelpProjectFile As StreamReader = New StreamReader(Me.HTMLHelpProjectPath)

            'Read the lines from the file until the end of the file is reached.
            Do
                TextLine = HTMLHelpProjectFile.ReadLine

                'If the line does not contain any data then ignore it. 
                If TextLine <> "" Then

                    'The line contains data so check whether it begins with "Compiled file="
                    If TextLine.StartsWith("Compiled file=") = True Then

                        'It does so read in the compiled file here. If the compiled file is set to a relative 
                        'path then build the absolute path.
                        Me.CompiledHTMLHelpFileLocation = TextLine.Replace("Compiled file=", "")
                        If Not Path.IsPathRooted(Me.CompiledHTMLHelpFileLocation) Then Me.CompiledHTMLHelpFileLocation = _
                           ReturnPathFromFilePath(Me.HTMLHelpProjectPath, True) & Me.CompiledHTMLHelpFileLocation

                    End If

                    'Now check whether the line begins "Error log file="
                    If TextLine.StartsWith("Error log file=") = True Then

                        'It does so read in the log file here. If the log file is set to a relative 
                        'path then build the absolute path.
                        Me.HTMLHelpProjectLogFile = TextLine.Replace("Error log file=", "")
                        If Not Path.IsPathRooted(Me.HTMLHelpProjectLogFile) Then Me.HTMLHelpProjectLogFile = _
                           ReturnPathFromFilePath(Me.HTMLHelpProjectPath, True) & Me.HTMLHelpProjectLogFile

                    End If

                End If


            Loop Until TextLine Is Nothing

            'Close the file
            HTMLHelpProjectFile.Close()

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try

    End Sub

    Private Sub RefreshForm()
        'Refresh the form
        Try

            'Clear the listview
            lvwHelpFiles.Items.Clear()

            If Me.SolutionLoaded = False Then

                'There is no solution loaded. Disable everything
                tbbNewHelpProject.Enabled = False
                tbbCompileHelp.Enabled = False
                tbbHelpWorkshop.Enabled = False
                tbbViewCompiledHelp.Enabled = False
                tbbOptions.Enabled = False

            End If

            If Me.SolutionLoaded = True And Me.HTMLHelpSettingsFileExists = False Then

                'The solution is loaded but the HTML Help Settings XML file does not exist meaning that this is a  
                'new project. Hence we enable only the new project button.
                tbbNewHelpProject.Enabled = True
                tbbCompileHelp.Enabled = False
                tbbHelpWorkshop.Enabled = False
                tbbViewCompiledHelp.Enabled = False
                tbbOptions.Enabled = False

            End If

            If Me.SolutionLoaded = True And Me.HTMLHelpSettingsFileExists = True Then

                'The solution is loaded and the HTML Help Settings XML file does exist meaning that this isn't a  
                'new project. Hence we enable everything except the new project button.
                tbbNewHelpProject.Enabled = False
                tbbCompileHelp.Enabled = True
                tbbHelpWorkshop.Enabled = True
                tbbViewCompiledHelp.Enabled = True
                tbbOptions.Enabled = True

            End If

            'If the HTML Help settings file does not exist then we need to exit since 
            'we don't have a project yet.
            If Me.HTMLHelpSettingsFileExists = False Then Exit Sub

            'If the user has not selected a file location then we don't go on to try and open any files.
            If Me.HTMLHELPFilesLocation = "" Then Exit Sub

            'We now must browse the project folder and load any HTML files into the lvwHelpFiles listview.
            'Create directory info object
            Dim DirectoryInfoObj As DirectoryInfo = New DirectoryInfo(Me.HTMLHELPFilesLocation)
            Dim FileInfoObj As FileInfo

            'Loop through each file in the directory adding those that finish with .htm or .html to the list
            For Each FileInfoObj In DirectoryInfoObj.GetFiles

                If FileInfoObj.Name.ToUpper.EndsWith(".HTM") = True Or FileInfoObj.Name.ToUpper.EndsWith(".HTML") Then

                    'The file is an HTML file so we add it to the lvwHelpFiles listview.
                    lvwHelpFiles.Items.Add(FileInfoObj.Name)

                End If

            Next

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try
    End Sub

    Private Sub SaveSettings()
        'Saves the settings to the HTML Help Settings file
        Try

            'Make sure the solution is loaded, otherwise we exit since there will be no solution settings file
            If Me.SolutionLoaded = False Then Exit Sub

            'If the HTML Help settings file has not yet been set up then set it
            If Me.HTMLHelpSettingsFileExists = False Then
                'The HTML Help Settings file does not exist so specify the location.
                Me.HTMLHelpSettingsFilePath = SolutionHTMLHelpSettingsFilePath()
            End If

            'At this point the settings file should be specified and we declare the xmltextwriter
            Dim w As XmlTextWriter
            w = New XmlTextWriter(Me.HTMLHelpSettingsFilePath, System.Text.Encoding.UTF8)

            'Write the xml data to the file.
            w.Formatting = Formatting.Indented

            'Write the XML declaration.
            w.WriteStartDocument()

            'Write the root element.
            w.WriteStartElement("HTMLHelp")

            'Write the settings
            w.WriteStartElement("Settings")

            'Write the version of the HTML Help settings file
            w.WriteStartElement("Version")
            w.WriteString("1")
            w.WriteEndElement()

            w.WriteStartElement("HTMLHelpWorkshopCompilerPath")
            w.WriteString(Me.HTMLHelpWorkshopCompilerPath)
            w.WriteEndElement()

            w.WriteStartElement("HTMLHelpWorkshopPath")
            w.WriteString(Me.HTMLHelpWorkshopPath)
            w.WriteEndElement()

            w.WriteStartElement("HTMLHELPFilesLocation")
            w.WriteString(Me.HTMLHELPFilesLocation)
            w.WriteEndElement()

            w.WriteStartElement("HTMLHelpProjectPath")
            w.WriteString(Me.HTMLHelpProjectPath)
            w.WriteEndElement()

            w.WriteStartElement("ShowLogFileAfterCompilation")
            w.WriteString(Me.ShowLogFileAfterCompilation)
            w.WriteEndElement()

            w.WriteStartElement("ShowCompiledHelpFileAfterCompilation")
            w.WriteString(Me.ShowCompiledHelpFileAfterCompilation)
            w.WriteEndElement()

            w.WriteStartElement("CompileHelpOnProjectBuild")
            w.WriteString(Me.CompileHelpOnProjectBuild)
            w.WriteEndElement()

            w.WriteStartElement("ProjectToMonitor")
            w.WriteString(Me.ProjectToMonitor)
            w.WriteEndElement()

            w.WriteStartElement("CompileonDebugBuild")
            w.WriteString(Me.CompileonDebugBuild)
            w.WriteEndElement()

            w.WriteStartElement("CompileonReleaseBuild")
            w.WriteString(Me.CompileonReleaseBuild)
            w.WriteEndElement()

            w.WriteStartElement("EditHTMLFilesWithVisualStudio")
            w.WriteString(Me.EditHTMLFilesWithVisualStudio)
            w.WriteEndElement()

            'Close the settings element
            w.WriteEndElement()
            'Close the root element
            w.WriteEndElement()

            'End the document.
            w.WriteEndDocument()
            'Close the xmltextwriter
            w.Close()

            'Set the HTMLHelpSettingsFileExists global to indicate whether the solution has an HTML Help Settings file
            'this will always be true as we write the file in the code above.
            Me.HTMLHelpSettingsFileExists = SolutionHasAnHTMLHelpSettingsFile()

            'The settings have been saved to the XML file. Now we need to load the settings and refresh the form
            LoadSettings()

            'Refresh the form
            RefreshForm()

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try
    End Sub

    Private Function SolutionHasAnHTMLHelpSettingsFile() As Boolean
        'Returns a boolean indicating whether the HTML Help Settings file exists for the current solution.
        Try

            If Me.SolutionLoaded = False Then

                'There is no solution loaded
                SolutionHasAnHTMLHelpSettingsFile = False

            Else

                'A solution is loaded. The HTML Help Settings file for the solution is expected in the
                'solution's folder
                If File.Exists(SolutionHTMLHelpSettingsFilePath) = True Then

                    'The solution has a HTML Help Settings file
                    SolutionHasAnHTMLHelpSettingsFile = True

                    'Set the path to the HTML Help Settings file
                    Me.HTMLHelpSettingsFilePath = SolutionHTMLHelpSettingsFilePath()

                Else

                    'The solution has no HTML Help Settings file
                    SolutionHasAnHTMLHelpSettingsFile = False
                    Me.HTMLHelpSettingsFilePath = ""

                End If

            End If

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try
    End Function

    Private Function SolutionHTMLHelpSettingsFilePath() As String
        'Returns the filename of the HTML Help Settings file for the current solution. Assumes there is a loaded
        'solution.
        Try

            If Me.SolutionLoaded = False Then

                'There is no solution loaded
                SolutionHTMLHelpSettingsFilePath = ""

            Else

                'A solution is loaded. The HTML Help Settings file for the solution is
                'the file "HTML Help Settings.xml" in the folder of the solution
                SolutionHTMLHelpSettingsFilePath = _
                    ReturnPathFromFilePath(ParentApplicationObject.Solution.FullName(), True) & _
                    "HTML Help Settings.xml"

            End If

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try
    End Function

#End Region

    Private Sub CompileHelpFile()
        'Compile the help file
        Try

            'Compile the help file, waiting for the compiler to end, so the log and the compiled help file are complete:
            Shell("""" & Me.HTMLHelpWorkshopCompilerPath & """" & " " & """" & Me.HTMLHelpProjectPath & """", AppWinStyle.NormalFocus, True)

            'Task done. Now if we've been asked to display the log file then we do so.
            If ShowLogFileAfterCompilation = True Then
                Dim Handle As Integer = Me.Handle.ToInt32()
                OpenFile(Handle, shxOperation.shxDefault, Me.HTMLHelpProjectLogFile, "", "", shxShowFlags.shxSW_SHOWDEFAULT)
            End If

            'Now if we've been asked to display the help file then we do so.
            If ShowCompiledHelpFileAfterCompilation = True Then
                Dim Handle As Integer = Me.Handle.ToInt32()
                OpenFile(Handle, shxOperation.shxDefault, Me.CompiledHTMLHelpFileLocation, "", "", shxShowFlags.shxSW_SHOWDEFAULT)
            End If

        Catch ex As Exception

            'Error message
            ErrorHandler(ex, True)

        End Try

    End Sub

End Class
