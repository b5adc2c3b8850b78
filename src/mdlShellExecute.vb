' Opens, prints, explores or otherwise acts on a file through its registered Windows handler by
' wrapping the shell32 ShellExecute call. OpenFile turns a shxOperation into a verb string and
' passes the other arguments through unchanged. A return code of 32 or less is shown to the user
' in a message box, and exceptions go to the shared ErrorHandler.
Option Strict Off
Option Explicit On

Module mdlShellExecute
  ''' <summary>
  ''' Each value maps to a verb string in OpenFile's Select; shxDefault sends an empty verb.
  ''' </summary>
  Public Enum shxOperation
    shxOpen = 0
    shxPrint
    shxExplore
    shxFind
    shxEdit
    shxPlay
    shxDefault
    shxProperties
  End Enum

  ''' <summary>
  ''' Passed straight to ShellExecute as nShowCmd, so these values must match the Windows SW_
  ''' show-command numbers.
  ''' </summary>
  Public Enum shxShowFlags
    shxSW_HIDE = 0
    shxSW_SHOWNORMAL = 1
    shxSW_SHOWMINIMIZED = 2
    shxSW_SHOWMAXIMIZED = 3
    shxSW_SHOWNOACTIVE = 4
    shxSW_SHOW = 5
    shxSW_MINIMIZE = 6
    shxSW_SHOWMINNOACTIVE = 7
    shxSW_SHOWNA = 8
    shxSW_RESTORE = 9
    shxSW_SHOWDEFAULT = 10
  End Enum

  ''' <summary>
  ''' The ANSI entry point, so the string arguments are marshalled as ANSI text.
  ''' </summary>
  Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

  Public Function OpenFile(ByRef hWnd As Integer, _
                           ByVal Operation As shxOperation, _
                           ByVal File As String, _
                           Optional ByVal EXEFileParameters As String = "", _
                           Optional ByVal WorkingDirectory As String = "", _
                           Optional ByVal ShowFlags As shxShowFlags = shxShowFlags.shxSW_SHOWDEFAULT)
    Dim Ret As Integer
    Dim Message As String

    Dim strOp As String

    Try

      Select Case Operation
        Case shxOperation.shxOpen
          strOp = "Open"
        Case shxOperation.shxPrint
          strOp = "Print"
        Case shxOperation.shxExplore
          strOp = "Explore"
        Case shxOperation.shxFind
          strOp = "Find"
        Case shxOperation.shxEdit
          strOp = "Edit"
        Case shxOperation.shxPlay
          strOp = "Play"
        Case shxOperation.shxDefault
          strOp = ""
        Case shxOperation.shxProperties
          strOp = "Properties"
        ' An unlisted operation falls back to the empty verb, the same as shxDefault.
        Case Else
          strOp = ""
      End Select

      Ret = ShellExecute(hWnd, _
                         strOp, File, _
                         EXEFileParameters, _
                         WorkingDirectory, ShowFlags)

      ' ShellExecute returns a value above 32 on success; 32 or less is an error code, for example
      ' 2 gives "File not found".
      If Ret <= 32 Then
        Select Case Ret
          ' The document could not be found.
          Case 2
            Message = "File not found"
          Case 3
            Message = "Path not found"
          Case 5
            Message = "Access denied"
          Case 8
            Message = "Out of memory"
          Case 32
            Message = "DLL not found"
          Case 26
            Message = "A sharing violation occurred"
          Case 27
            Message = "Incomplete or invalid file association"
          Case 28
            Message = "DDE Time out"
          Case 29
            Message = "DDE transaction failed"
          Case 30
            Message = "DDE busy"
          Case 31
            Message = "No association for file extension"
          Case 11
            Message = "Invalid EXE file or error in EXE image"
          Case Else
            Message = "Unknown error"
        End Select

        ' The failure is only shown to the user and is not raised to the caller.
        MsgBox(Message)
      End If

    Catch ex As Exception
      ErrorHandler(ex)
    End Try

  End Function

End Module
