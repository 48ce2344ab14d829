''' <summary>
''' Opens the main window with no arguments and with a folder argument. It checks the title, the
''' three tab captions, that the first tab is selected and no error text shows. It also checks that
''' a folder argument selects the copy tab with that folder as its source.
''' </summary>
Public Class StartTests
    <Fact>
    Sub MainWindowOpensWithThreeTabsAndNoWarning()
        RunSta(Sub()
                   Using form = OpenMainWindow()
                       Assert.Equal("媒體封裝及驗證工具", form.Text)
                       Dim tabs = Find(Of TabControl)(form, "TabControl1")
                       Assert.Equal({"封裝", "封裝(建立複本)", "驗證"}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
                       Assert.Equal(0, tabs.SelectedIndex)
                       Assert.Equal("", Find(Of Label)(form, "labErrorMsg").Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Sub FolderArgumentOpensTheCopyTabWithThatSource()
        RunSta(Sub()
                   Using form = OpenMainWindow("/data/in")
                       Assert.Equal(1, Find(Of TabControl)(form, "TabControl1").SelectedIndex)
                       Assert.Equal("/data/in", Find(Of TextBox)(form, "txtEnvelopeCopyFilePath").Text)
                   End Using
               End Sub)
    End Sub
End Class
