Imports System.Text.RegularExpressions

Public Class ErrorReportTests
    <Fact>
    Sub AnErrorShowsTheMessageThenTheReport()
        Dim report As String = Nothing
        ' ErrorHandler first shows a message box with the exception's message, which is answered
        ' OK. It then opens the Error Report form, whose text the second answer reads.
        Dim seen As List(Of String) = Modal.Run(Sub() mdlMain.ErrorHandler(New InvalidOperationException("Settings went missing")),
                                                AddressOf Modal.OK,
                                                Function(box)
                                                    report = CType(box, frmErrorReport).rtbErrorReport.Text
                                                    Return DialogResult.OK
                                                End Function)
        Assert.Equal(2, seen.Count)
        Assert.Contains("Settings went missing", seen(0))
        Assert.Equal("Error Report", seen(1))
        Assert.Contains("Application: HTMLHelp", report)
        Assert.Contains("Message: Settings went missing", report)
        ' The time uses the same dd MMM yy format and culture as Now here, followed by a two-digit
        ' hh:mm:ss time.
        Assert.Matches("When Occurred: " & Now.ToString("dd MMM yy") & " \d\d:\d\d:\d\d", report)
    End Sub

    <Fact>
    Sub ReturnPathFromFilePathGivesTheFolderWithOrWithoutTheSlash()
        ' The folder comes back without its trailing separator unless the second argument is True.
        ' True adds a backslash, even to a path split on forward slashes.
        Assert.Equal("/help/project", mdlMain.ReturnPathFromFilePath("/help/project/Help.chm"))
        Assert.Equal("/help/project\", mdlMain.ReturnPathFromFilePath("/help/project/Help.chm", True))
    End Sub
End Class
