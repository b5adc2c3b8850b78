''' <summary>
''' Presents an options dialog that mirrors the settings held by a parent control, copying them into
''' text boxes and check boxes on load and writing them all back when OK is clicked. The parent must
''' be assigned through ParentUserControl before the form loads, since both the load and OK handlers
''' read and write its properties directly. Browse buttons seed a file or folder dialog with the
''' current text and keep the user's choice only when the dialog returns OK. Every handler routes
''' exceptions to ErrorHandler rather than letting them escape.
''' </summary>
Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared as Control, so the named settings properties used below are resolved by late
    ''' binding at run time; a parent lacking any of them fails at run time, not at compile time.
    ''' </summary>
    Private m_ParentUserControl As Control

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Pulls each setting from the parent into its matching control; if the parent was never
    ''' assigned, the first member access throws and the remaining fields stay at their designer
    ''' defaults.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Assigning this text box does not fire the project path handler below, so the
            ' automatic folder fill cannot run during load.
            txtHTMLHelpWorkshopCompiler.Text = m_ParentUserControl.HTMLHelpWorkshopCompilerPath
            txtHTMLHelpWorkshop.Text = m_ParentUserControl.HTMLHelpWorkshopPath
            txtHTMLHelpFilesLocation.Text = m_ParentUserControl.HTMLHELPFilesLocation
            ' Setting this text fires the TextChanged handler, which can fill the files location
            ' if it loaded empty and this path names an existing file.
            txtHTMLHelpProjectPath.Text = m_ParentUserControl.HTMLHelpProjectPath
            chkShowLogFileAfterCompilation.Checked = m_ParentUserControl.ShowLogFileAfterCompilation
            chkShowCompiledHelpFileAfterCompilation.Checked = m_ParentUserControl.ShowCompiledHelpFileAfterCompilation
            chkCompileHelponProjectBuild.Checked = m_ParentUserControl.CompileHelpOnProjectBuild
            txtProjectToMonitor.Text = m_ParentUserControl.ProjectToMonitor
            chkCompileonDebugBuild.Checked = m_ParentUserControl.CompileonDebugBuild
            chkCompileonReleaseBuild.Checked = m_ParentUserControl.CompileonReleaseBuild
            chkEditHTMLFilesWithVisualStudio.Checked = m_ParentUserControl.EditHTMLFilesWithVisualStudio
        Catch ex As Exception
            ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every field back in the same order it was loaded, so an exception partway leaves
    ''' earlier settings updated and later ones unchanged.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            m_ParentUserControl.HTMLHelpWorkshopCompilerPath = txtHTMLHelpWorkshopCompiler.Text
            m_ParentUserControl.HTMLHelpWorkshopPath = txtHTMLHelpWorkshop.Text
            m_ParentUserControl.HTMLHELPFilesLocation = txtHTMLHelpFilesLocation.Text
            m_ParentUserControl.HTMLHelpProjectPath = txtHTMLHelpProjectPath.Text
            m_ParentUserControl.ShowLogFileAfterCompilation = chkShowLogFileAfterCompilation.Checked
            m_ParentUserControl.ShowCompiledHelpFileAfterCompilation = chkShowCompiledHelpFileAfterCompilation.Checked
            m_ParentUserControl.CompileHelpOnProjectBuild = chkCompileHelponProjectBuild.Checked
            m_ParentUserControl.ProjectToMonitor = txtProjectToMonitor.Text
            m_ParentUserControl.CompileonDebugBuild = chkCompileonDebugBuild.Checked
            m_ParentUserControl.CompileonReleaseBuild = chkCompileonReleaseBuild.Checked
            m_ParentUserControl.EditHTMLFilesWithVisualStudio = chkEditHTMLFilesWithVisualStudio.Checked
        Catch ex As Exception
            ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the dialog keeps whatever text was already typed.
    ''' </summary>
    Private Sub cmdHTMLHelpWorkshopCompiler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHTMLHelpWorkshopCompiler.Click
        Try
            ' Seeding FileName opens the dialog on the current path so the user can adjust it
            ' rather than start over.
            ofdHTMLHelpWorkshopCompiler.FileName = txtHTMLHelpWorkshopCompiler.Text
            If ofdHTMLHelpWorkshopCompiler.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtHTMLHelpWorkshopCompiler.Text = ofdHTMLHelpWorkshopCompiler.FileName
            End If
        Catch ex As Exception
            ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub cmdHTMLHelpWorkshop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHTMLHelpWorkshop.Click
        Try
            ofdHTMLHelpWorkshop.FileName = txtHTMLHelpWorkshop.Text
            If ofdHTMLHelpWorkshop.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtHTMLHelpWorkshop.Text = ofdHTMLHelpWorkshop.FileName
            End If
        Catch ex As Exception
            ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub cmdHTMLHelpFilesLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHTMLHelpFilesLocation.Click
        Try
            ' SelectedPath plays the same seeding role for the folder dialog as FileName does for
            ' the file dialogs.
            fbdHTMLHelpFilesLocation.SelectedPath = txtHTMLHelpFilesLocation.Text
            If fbdHTMLHelpFilesLocation.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtHTMLHelpFilesLocation.Text = fbdHTMLHelpFilesLocation.SelectedPath
            End If
        Catch ex As Exception
            ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub cmdHTMLHelpProjectPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHTMLHelpProjectPath.Click
        Try
            ofdHTMLHelpProjectPath.FileName = txtHTMLHelpProjectPath.Text
            ' A chosen file replaces the text and raises TextChanged, so browsing to an existing
            ' project can also fill an empty files location.
            If ofdHTMLHelpProjectPath.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtHTMLHelpProjectPath.Text = ofdHTMLHelpProjectPath.FileName
            End If
        Catch ex As Exception
            ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the files location from the project path only while the location is empty, once the
    ''' project path names a file that exists, so a path typed by hand is taken only when complete.
    ''' Once it is set, later project path changes never overwrite it.
    ''' </summary>
    Private Sub txtHTMLHelpProjectPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHTMLHelpProjectPath.TextChanged
        Try
            ' And evaluates both operands, so File.Exists runs on every keystroke even when the
            ' location is already filled.
            If (txtHTMLHelpFilesLocation.Text = "" And IO.File.Exists(txtHTMLHelpProjectPath.Text)) Then txtHTMLHelpFilesLocation.Text = ReturnPathFromFilePath(txtHTMLHelpProjectPath.Text, False)
        Catch ex As Exception
            ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Must be assigned before the form is shown, because the Load handler reads from this
    ''' reference immediately.
    ''' </summary>
    Public Property ParentUserControl() As Control
        Get
            Try
                Return m_ParentUserControl
            Catch ex As Exception
                ErrorHandler(ex, True)
            End Try
        End Get
        Set(ByVal Value As Control)
            Try
                m_ParentUserControl = Value
            Catch ex As Exception
                ErrorHandler(ex, True)
            End Try
        End Set
    End Property

End Class
