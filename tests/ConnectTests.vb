Public Class ConnectTests
    <Fact>
    Sub LoadingShowsTheToolWindowAndRegistersTheCommand()
        Using ide As New Ide()
            Assert.Empty(ide.Opened)
            Assert.True(ide.ToolWindow.Visible)
            Assert.True(ide.AddIn.HTMLHelpToolbar.Buttons.Cast(Of ToolBarButton).All(Function(b) Not b.Enabled Or b.Style = ToolBarButtonStyle.Separator))
            Assert.Equal("HTML Help", ide.MenuItem("&View", "Oth&er Windows").MenuItems(0).Text)
            Assert.Equal("HTML Help", ide.MenuItem("&Tools").MenuItems(0).Text)
        End Using
    End Sub

    <Fact>
    Sub OtherWindowsEntryTogglesTheToolWindow()
        Using ide As New Ide()
            ide.Click("&View", "Oth&er Windows", "HTML Help")
            Assert.False(ide.ToolWindow.Visible)
            ide.Click("&View", "Oth&er Windows", "HTML Help")
            Assert.True(ide.ToolWindow.Visible)
        End Using
    End Sub

    <Fact>
    Sub ToolsCommandShowsAHiddenToolWindow()
        Using ide As New Ide()
            ide.ToolWindow.Hide()
            Assert.Empty(ide.Click("&Tools", "HTML Help"))
            Assert.True(ide.ToolWindow.Visible)
        End Using
    End Sub

    <Fact>
    Sub ExitHidesTheToolWindow()
        Dim ide As New Ide()
        ' Kept from before the click, so the check reads the very form the add-in showed rather
        ' than looking it up again after the host has closed.
        Dim window As Form = ide.ToolWindow
        Assert.Empty(ide.Click("&File", "E&xit"))
        Assert.False(window.Visible)
    End Sub
End Class
