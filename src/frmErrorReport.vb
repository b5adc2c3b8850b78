''' <summary>
''' Builds and displays a report for an exception passed in by callers. ErrorHandler first shows a
''' modal message box with the exception text, then writes a longer report into rtbErrorReport. That
''' report covers the assembly name and version, the time, the OS label from OS_Version, the user
''' and domain, and the exception and its inner exception. The form does not show itself, so the
''' caller must display it after ErrorHandler returns. LastError carries state between calls so that
''' an identical repeat can be skipped, and errors raised inside this form are sent to
''' mdlMain.ErrorHandler.
''' </summary>
Public Class frmErrorReport
    ''' <summary>
    ''' Holds the last exception that was fully reported, and stays Nothing until the first report
    ''' completes.
    ''' </summary>
    Private LastError As Exception

    ''' <summary>
    ''' Has no work of its own beyond routing load errors to mdlMain.ErrorHandler.
    ''' </summary>
    Private Sub frmErrorReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler 'Enable error-handling routine.

Exit Sub
ErrorHandler:
        mdlMain.ErrorHandler(Err.GetException, True)
    End Sub



    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    Public Overloads Sub ErrorHandler( _
    ByVal RaisedEx As Exception, _
    Optional ByVal JumpRepeatedErrors As Boolean = True _
    )
        'This very long sub is used to handle all the errors
        'in this program. It makes a full report of the error
        'and explains it to the user.
        'This sub also deals with errors itself. The user should never
        'see an error that causes a fatal error because they might
        'stupidly click continue. Therefore, any errors herein will
        'be passed on to the main error handler.

        On Error GoTo ErrorHandler

        ' A Nothing exception returns silently, so it shows no box and leaves LastError unchanged.
        If RaisedEx Is Nothing Then Exit Sub
        ' A repeat is skipped only if Source, Message and StackTrace all match the previous
        ' report. The same throw reached twice from the same call path shows once, but one thrown
        ' from a different caller differs in StackTrace and shows again. Passing False reports
        ' every time.
        If JumpRepeatedErrors = True AndAlso
        Not LastError Is Nothing AndAlso
        (RaisedEx.Source = LastError.Source And _
        RaisedEx.Message = LastError.Message And _
        RaisedEx.StackTrace = LastError.StackTrace) Then Exit Sub

        ' Name and version come from the assembly that contains this form, not from the host
        ' application.
        Dim FullProgramName As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name
        Dim ProgramVersion As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
        '------------------------------------------------------
        'SHOW ERROR TITLE AND ERROR REPORT IS HAS BEEN WRITTEN.
        '------------------------------------------------------

        Dim strFullMessage, strTitle As String
        strTitle = FullProgramName & " Error"
        strFullMessage = "The following critical run-time error has occurred in the program "
        strFullMessage &= "'" & FullProgramName & "': " & ControlChars.NewLine & ControlChars.NewLine
        strFullMessage &= RaisedEx.ToString & ControlChars.NewLine & ControlChars.NewLine
        strFullMessage &= "Click 'OK' and a detailed log will appear. Follow the instructions at the start of the log to report the error to the programming team."

        ' MsgBox blocks until the user clicks OK, and only then is the detailed text built.
        MsgBox(strFullMessage, MsgBoxStyle.Critical, strTitle)


        '--------------------------------------------------------------
        'SHOW AND GET INPUT ON THE ERROR WINDOW WITH ALL ERROR DETAILS
        '--------------------------------------------------------------

        Dim CurrentError, TopText As String
        TopText = "A fatal error occurred in the program '" & FullProgramName & "'."


        CurrentError = "Please help the developer fix this issue by logging "
        CurrentError &= "on the project website on SourceForge.net "
        CurrentError &= "and submitting a new bug report. A link to 'Bugs' can be found at the "
        CurrentError &= "following website: "
        CurrentError &= "http://project.example/bugs/." & ControlChars.NewLine
        CurrentError &= "In order to provide the maximum data to the developer, please answer the bolded question(s) below and paste all the text in this window into the detailed description section of the bug report." & ControlChars.NewLine & ControlChars.NewLine
        CurrentError &= "DESCRIBE WHAT LED UP TO THE ERROR: " & ControlChars.NewLine & ControlChars.NewLine

        CurrentError &= "Application: " & FullProgramName & ControlChars.NewLine
        CurrentError &= "App Version: " & ProgramVersion & ControlChars.NewLine
        ' Gives day, abbreviated month name, two-digit year and 24-hour time, with the month name
        ' taken from the current culture.
        CurrentError &= "When Occurred: " & _
                  Format(Now, "dd MMM yy HH:mm:ss") & ControlChars.NewLine
        CurrentError &= "Operating System: " & OS_Version() & ControlChars.NewLine
        CurrentError &= "Logged in as: " & System.Environment.UserName & ControlChars.NewLine
        CurrentError &= "Logged on to: " & System.Environment.UserDomainName & ControlChars.NewLine
        CurrentError &= "Source: " & RaisedEx.Source & ControlChars.NewLine
        CurrentError &= "Message: " & RaisedEx.Message & ControlChars.NewLine
        CurrentError &= "Full Error: " & RaisedEx.ToString & ControlChars.NewLine

        ' Only one level of inner exception gets its own lines, and deeper ones appear only inside
        ' InnerException.ToString.
        If Not RaisedEx.InnerException Is Nothing Then
            CurrentError &= "InnerExceptionception Source: " & _
              RaisedEx.InnerException.Source & ControlChars.NewLine & _
            "InnerExceptionception Message: " & _
              RaisedEx.InnerException.Message & ControlChars.NewLine & _
            "InnerExceptionception Full Error: " & _
                RaisedEx.InnerException.ToString
        End If
        ' Replaces any earlier report in the box rather than appending to it.
        Me.rtbErrorReport.Text = TopText & ControlChars.NewLine & ControlChars.NewLine & CurrentError
        ' Set last, so if anything above fails, the same error is not treated as a repeat next
        ' time.
        Me.LastError = RaisedEx

        Exit Sub
ErrorHandler:
        mdlMain.ErrorHandler(Err.GetException, True)
    End Sub
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    Private ReadOnly Property OS_Version() As String
        Get

            Dim vOsVersion As OperatingSystem
            Dim vSpVer As Integer

            Try
                vOsVersion = [Environment].OSVersion

                With vOsVersion
                    Select Case .Platform
                        Case PlatformID.Win32Windows

                            ' A minor version other than 0, 10 or 90 assigns nothing, so the
                            ' property returns Nothing and the report line ends after its label.
                            Select Case .Version.Minor
                                Case 0
                                    OS_Version = "Win95"
                                Case 10
                                    ' The second edition is build 2222, in the low word of the build number.
                                    vSpVer = .Version.Build And &HFFFF
                                    If vSpVer = 2222 Then
                                        OS_Version = "Win98 Second Edition"
                                    Else
                                        OS_Version = "Win98"
                                    End If
                                Case 90
                                    OS_Version = "WinMe"
                            End Select

                        Case PlatformID.Win32NT

                            ' A major version above 5 matches no case and yields Nothing.
                            Select Case .Version.Major
                                Case 3
                                    OS_Version = "WinNT351"
                                Case 4
                                    OS_Version = "WinNT4"
                                Case 5
                                    'Minor numbers:
                                    'Windows 2000 is 5.0
                                    'Windows XP is 5.1
                                    'Windows Server 2003 is 5.2
                                    If .Version.Minor = 0 Then
                                        OS_Version = "Win2K"
                                    Else
                                        OS_Version = "WinXP"
                                    End If
                            End Select

                        Case Else

                            ' Only platforms other than Win32Windows and Win32NT reach this
                            ' branch.
                            OS_Version = "Failed"

                    End Select

                End With

            Catch ex As Exception
                ' After a failure the property returns whatever was assigned before it, usually
                ' Nothing, so ErrorHandler still completes its report.
                mdlMain.ErrorHandler(ex, True)

            End Try
        End Get
    End Property

End Class
