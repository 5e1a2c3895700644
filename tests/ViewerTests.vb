Imports System.Reflection

<Collection("App")>
Public Class ViewerTests

    ''' <summary>
    ''' Selects the row and runs the window's own double-click handler.
    ''' </summary>
    Friend Shared Sub DoubleClickRow(ByVal window As Form, ByVal list As ListView, ByVal row As Integer)
        ' An auto-hidden window's list has no handle yet, and Mono selects only in a created list.
        Dim handle As IntPtr = list.Handle
        ' Clearing first leaves only the target row selected when the handler reads the selection.
        list.SelectedIndices.Clear()
        list.Items(row).Selected = True
        ' The handler is not public, so it is invoked by reflection with the list as sender.
        window.GetType().GetMethod("ListView1_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(window, {list, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TaskListRowOpensTheFileAndItsAnchorShowsTheNextPlaceOfTheBlock()
        DuplicateCodeTests.Defaults()
        MDIJalribex.ReadSolution(DuplicateCodeTests.MakeSolution())
        FindDuplicatCode()
        ' Row 3 of the task list after the duplicate search is a block in B.vb.
        DoubleClickRow(MDIJalribex.m_taskList, MDIJalribex.m_taskList.ListView1, 3)

        Dim viewer As code_viewer = CType(MDIJalribex.dockPanel.ActiveDocument, code_viewer)
        Assert.Equal("B.vb", viewer.FileName)
        Assert.Equal("3", viewer.WebBrowser1.Tag)
        ' The page carries the script call for the block's next place, and the split pane starts
        ' collapsed.
        Assert.Contains("window.external.ViewResults(1,2,1,0)", viewer.Pages(viewer.WebBrowser1))
        Assert.True(viewer.SplitContainer1.Panel2Collapsed)

        ' Calling ViewResults directly, as the page script would, opens the second pane at the
        ' other place with tag "6".
        CType(viewer.WebBrowser1.ObjectForScripting, ScriptInterface).ViewResults(1, 2, 1, 2)
        Assert.False(viewer.SplitContainer1.Panel2Collapsed)
        Assert.Contains("window.external.ViewResults(0,3,1,2)", viewer.Pages(viewer.WebBrowser2))
        Assert.Equal("6", viewer.WebBrowser2.Tag)
        Assert.Equal("Remove Split", MDIJalribex.MnuSplit.Text)

        ' The same menu command removes the split again and unchecks the toolbar button.
        MDIJalribex.MnuSplit.PerformClick()
        Assert.True(viewer.SplitContainer1.Panel2Collapsed)
        Assert.False(MDIJalribex.tbrBtnSplit.Checked)
    End Sub

    <Fact>
    Public Sub DialogsOpenAfterAViewerIsClosed()
        DuplicateCodeTests.Defaults()
        MDIJalribex.ReadSolution(DuplicateCodeTests.MakeSolution())
        MDIJalribex.ShowContentForStream(StreamFiles(0).Name, "", True)
        MDIJalribex.ShowContentForStream(StreamFiles(1).Name, "", True)
        ' Of the two viewers opened, the one showing StreamFiles(1), B.vb, stays open.
        MDIJalribex.mnuFileClose.PerformClick()
        Dim viewer As code_viewer = CType(AppFixture.Documents().Single(), code_viewer)
        ' As ShowDialog does while a dialog is open.
        MDIJalribex.Enabled = False
        MDIJalribex.Enabled = True
        Assert.Equal("B.vb", viewer.FileName)
        ' After the window is disabled and enabled again, the remaining viewer still shows its
        ' file's full HTML.
        Assert.Equal(String.Concat(StreamFiles(1).HtmlStream.Cast(Of String)), viewer.Pages(viewer.WebBrowser1))
    End Sub

    <Fact>
    Public Sub SolutionExplorerDoubleClickOpensAFileOnce()
        DuplicateCodeTests.Defaults()
        MDIJalribex.ReadSolution(DuplicateCodeTests.MakeSolution())
        Dim explorer As SolutionExplorer = MDIJalribex.m_solutionExplorer
        ' Selecting a file makes it its project's current file and the project current.
        explorer.treeView1.SelectedNode = explorer.treeView1.Nodes(0).Nodes(1).Nodes(0)
        ' Each project tracks its own current file: B.vb is index 0 of project two.
        Assert.Equal(0, m_solution(1).CurrentIndex)
        explorer.treeView1.SelectedNode = explorer.treeView1.Nodes(0).Nodes(0).Nodes(0)
        ' Selecting A.vb makes project one, index 0, current.
        Assert.Equal(0, m_solution.CurrentIndex)
        explorer.treeView1.SelectedNode = explorer.treeView1.Nodes(0).Nodes(1).Nodes(1)
        ' Double-clicking C.vb twice must not open a second viewer.
        For i As Integer = 1 To 2
            explorer.GetType().GetMethod("treeView1_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(explorer, {explorer.treeView1, EventArgs.Empty})
        Next
        Dim viewer As code_viewer = CType(AppFixture.Documents().Single(), code_viewer)
        Assert.Equal("C.vb", viewer.FileName)
        Assert.Equal(String.Concat(StreamFiles(2).HtmlStream.Cast(Of String)), viewer.Pages(viewer.WebBrowser1))
    End Sub
End Class
