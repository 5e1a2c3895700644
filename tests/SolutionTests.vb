''' <summary>
''' Tests that drive the main window through opening code for duplicate search: from a solution, a
''' single project, a directory or the recent-file menu, then closing, the tree's context menu and
''' the solution version check. Each test reads a solution that DuplicateCodeTests.MakeSolution
''' writes: Two.sln, whose first project holds A.vb and whose second holds B.vb and C.vb, as the
''' assertions on file names show. The tests share global state such as m_solution, StreamFiles and
''' MDIJalribex, so most begin with DuplicateCodeTests.Defaults(). The "App" collection keeps xUnit
''' from running these tests in parallel with the other classes that share that state.
''' </summary>
<Collection("App")>
Public Class SolutionTests

    <Fact>
    Public Sub FileListLimitsTheRun()
        DuplicateCodeTests.Defaults()
        MDIJalribex.ReadSolution(DuplicateCodeTests.MakeSolution())
        Using frm As New frmGroupList
            frm.Show()
            ' Unchecking a row in the file list leaves that file out. After OK, the tree shows
            ' project two's first file with image index 3. The output window reports "NA" for row
            ' 1, and the only duplicates found are within C.vb.
            frm.ListView1.Items(1).Checked = False
            frm.CmdOK.PerformClick()
        End Using
        ' The tree is refreshed explicitly before its image index is read.
        MDIJalribex.m_solutionExplorer.UpdateExplorerTreeView()
        Assert.Equal(3, MDIJalribex.m_solutionExplorer.treeView1.Nodes(0).Nodes(1).Nodes(0).ImageIndex)
        FindDuplicatCode()
        Assert.Equal("NA", MDIJalribex.m_outputWindow.ListView1.Items(1).SubItems(1).Text)
        Assert.Equal({"C.vb", "C.vb"}, MDIJalribex.m_taskList.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
    End Sub

    <Fact>
    Public Sub RecentFileReopensTheSolution()
        DuplicateCodeTests.Defaults()
        Dim sln As String = DuplicateCodeTests.MakeSolution()
        MDIJalribex.ReadSolution(sln)
        ' The recent-file caption shortens the path to "..." plus the file name. Entry 1 holds the
        ' solution just read, and entry 0 is shown too.
        Assert.Equal("1 ..." & Path.DirectorySeparatorChar & "Two.sln", MDIJalribex._MnuRecentFile_1.Text)
        Assert.True(MDIJalribex._MnuRecentFile_0.Available)
        MDIJalribex.CloseSolution()
        Assert.Null(m_solution)
        ' Closing clears both the solution and the list of loaded files.
        Assert.Equal(0, StreamFiles.Count)

        MDIJalribex._MnuRecentFile_1.PerformClick()
        Assert.Equal(sln, m_solution.FileName)
        ' Three files: A.vb from project one, B.vb and C.vb from project two.
        Assert.Equal(3, StreamFiles.Count)
    End Sub

    <Fact>
    Public Sub DirectoryOpensWithOrWithoutItsSubfolders()
        DuplicateCodeTests.Defaults()
        Dim folder As String = AppFixture.NewFolder()
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        File.WriteAllText(Path.Combine(folder, "Top.vb"), "x = 1")
        File.WriteAllText(Path.Combine(folder, "Form1.Designer.vb"), "x = 1")
        File.WriteAllText(Path.Combine(folder, "notes.txt"), "x = 1")
        File.WriteAllText(Path.Combine(folder, "Makefile"), "x = 1")
        File.WriteAllText(Path.Combine(folder, "sub", "Deep.java"), "x = 1;")
        File.WriteAllText(Path.Combine(folder, "sub", "Page.js"), "x = 1;")

        MDIJalribex.OpenDirectory(folder)
        ' The designer file, the .txt file and the extension-less Makefile are skipped. The .java
        ' and .js files are picked up, including the one in the subfolder.
        Assert.Equal({"Deep.java", "Page.js", "Top.vb"}, StreamFiles.Select(Function(f) f.FileName).OrderBy(Function(n) n).ToArray())

        BlnIncludeSubFolder = False
        ' Opening again replaces the earlier file list rather than adding to it.
        MDIJalribex.OpenDirectory(folder)
        Assert.Equal({"Top.vb"}, StreamFiles.Select(Function(f) f.FileName).ToArray())
        Assert.True(MDIJalribex.mnuCloseSolution.Enabled)

        AddFile(Path.Combine(folder, "notes.txt"))
        AddFile(Path.Combine(folder, "sub", "Page.js"))
        ' notes.txt is refused and Page.js is added, giving two files.
        Assert.Equal(2, StreamFiles.Count)
    End Sub

    <Fact>
    Public Sub ProjectFileOpensAndMoreProjectsAreAdded()
        DuplicateCodeTests.Defaults()
        Dim folder As String = Path.GetDirectoryName(DuplicateCodeTests.MakeSolution())
        ' A project file can be opened on its own as the whole solution.
        MDIJalribex.ReadSolution(Path.Combine(folder, "One", "One.vbproj"))
        Assert.Equal({"A.vb"}, StreamFiles.Select(Function(f) f.FileName).ToArray())
        MDIJalribex.AddProject(Path.Combine(folder, "Two", "Two.vbproj"))
        Assert.Equal(2, m_solution.Count)
        Assert.Equal({"B.vb", "C.vb"}, m_solution(1).Select(Function(f) f.FileName).ToArray())
        Assert.Equal(2, MDIJalribex.m_solutionExplorer.treeView1.Nodes(0).Nodes.Count)
    End Sub

    <Fact>
    Public Sub TreeContextMenuRunsTheMainMenuCommands()
        DuplicateCodeTests.Defaults()
        MDIJalribex.ReadSolution(DuplicateCodeTests.MakeSolution())
        Dim explorer As SolutionExplorer = MDIJalribex.m_solutionExplorer
        ' The menu is built when it is shown. Item 5 is Close Solution, and the menu is closed
        ' after the click so it does not stay open.
        explorer.ShowTabPageContextMenu(New Point(5, 5))
        Assert.Equal({"Add &Project...", "Add F&older...", "Add F&ile...", "File &List...", "Find &Duplicate Code", "&Close Solution"}, explorer.SolutionMenu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray())
        explorer.SolutionMenu.Items(5).PerformClick()
        explorer.SolutionMenu.Close()
        Assert.Null(m_solution)
        Assert.Equal(0, explorer.treeView1.Nodes.Count)
    End Sub

    <Fact>
    Public Sub SolutionWithoutAVersionHeaderIsRefused()
        Dim folder As String = AppFixture.NewFolder()
        tbSolutionFilePath = Path.Combine(folder, "plain.sln")
        File.WriteAllText(tbSolutionFilePath, "Project(""{F184B08F}"") = ""One"", ""One\One.vbproj"", ""{1}""")
        ' With no "Format Version" line, the version reads as 0.0, and VerifyVersion throws with
        ' that phrase in its message.
        Assert.Equal(0.0, GetVersion(tbSolutionFilePath))
        Dim refused As Exception = Record.Exception(Sub() VerifyVersion(0.0))
        Assert.Contains("Format Version", refused.Message)
        ' The header is still found after a leading blank line.
        File.WriteAllText(tbSolutionFilePath, vbCrLf & "Microsoft Visual Studio Solution File, Format Version 11.00" & vbCrLf)
        Assert.Equal(11.0, GetVersion(tbSolutionFilePath))
        VerifyVersion(11.0)
    End Sub
End Class
