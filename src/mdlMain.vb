Option Strict Off
Option Explicit On

Imports Microsoft.VisualStudio.CommandBars
Imports Extensibility
Imports EnvDTE

Imports System.Reflection

Imports System.Windows.Forms
Imports System.IO

#Region " Module Main "

Module mdlMain

  ''' <summary>
  ''' The reports under way. An error raised by a report is reported once more; an error raised by
  ''' that report is not, so a report that keeps failing does not call itself without end.
  ''' </summary>
  Private ReportsUnderWay As Integer

  Public Sub ErrorHandler(ByVal RaisedEx As System.Exception, Optional ByVal JumpRepeatedErrors As Boolean = True)
    Dim ErrHandlingEx As Exception

    If ReportsUnderWay > 1 Then Exit Sub
    ReportsUnderWay += 1
    ' Used in case of error handling errors...
    Try

      Dim ErrorHandlingForm As New frmErrorReport

      ErrorHandlingForm.ErrorHandler(RaisedEx, JumpRepeatedErrors)

      ErrorHandlingForm.ShowDialog()

    Catch ErrHandlingEx
      ErrorHandler(ErrHandlingEx)
    Finally
      ReportsUnderWay -= 1
    End Try
  End Sub

  ''' <summary>
  ''' Returns the folder of FilePath. For example, "C:\Docs\a.chm" gives "C:\Docs", or "C:\Docs\"
  ''' when ReturnWithFinalSlash is True. If the path cannot be parsed, the error is reported and
  ''' Nothing is returned.
  ''' </summary>
  Public Function ReturnPathFromFilePath(ByVal FilePath As String, Optional ByVal ReturnWithFinalSlash As Boolean = False) _
                  As String
    Dim inf As FileInfo
    Dim Path As String = Nothing

    Try
      inf = New FileInfo(FilePath)

      Path = inf.DirectoryName

      ' Only a root folder such as "C:\" comes back with its slash already.
      If Path.EndsWith("\") Then
        'The return already contains the final slash - if it's not expected...
        If Not ReturnWithFinalSlash Then
          Path = Path.Substring(0, Path.Length - 1)
        End If
      Else
        If ReturnWithFinalSlash Then
          Path = Path & "\"
        End If
      End If

    Catch ex As Exception
      ErrorHandler(ex)
    End Try

    Return Path
  End Function

End Module
#End Region
