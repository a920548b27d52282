<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The start: the main window and its menus, built as My.Application builds its main form.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensWithItsMenus()
        Dim f As mdi2020 = mdi2020.Instance
        Assert.True(f.IsMdiContainer)
        Assert.Same(f, mdi2020.Instance)
        Assert.Contains(f.menuFile, f.MainMenu1.Items.Cast(Of ToolStripItem)())
        Assert.Contains(f.menuOpen, f.menuFile.DropDownItems.Cast(Of ToolStripItem)())
        Assert.True(f.MainMenu1.Items.Count >= 5)
    End Sub
End Class
