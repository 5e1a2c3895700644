Imports System.Collections.Specialized

<Collection("App")>
Public Class DuplicateCodeTests

    ''' <summary>
    ''' Lines of VB code, each different: prefix1 = 1, prefix2 = 2, ...
    ''' </summary>
    Friend Shared Function Block(ByVal prefix As String, ByVal count As Integer) As String
        ' Block("a", 3) gives "a1 = 1", "a2 = 2" and "a3 = 3", each ending in vbCrLf. The trailing
        ' line break lets blocks be joined into whole lines.
        Return String.Join(vbCrLf, Enumerable.Range(1, count).Select(Function(i) prefix & i & " = " & i)) & vbCrLf
    End Function

    Private Shared Sub WriteProject(ByVal folder As String, ByVal name As String, ByVal ParamArray files() As String)
        Directory.CreateDirectory(Path.Combine(folder, name))
        ' A minimal project file with one Compile item per file name given.
        File.WriteAllText(Path.Combine(folder, name, name & ".vbproj"), "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf &
            "<Project ToolsVersion=""4.0"" xmlns=""http://schemas.microsoft.com/developer/msbuild/2003"">" & vbCrLf & "  <ItemGroup>" & vbCrLf &
            String.Concat(files.Select(Function(f) "    <Compile Include=""" & f & """ />" & vbCrLf)) & "  </ItemGroup>" & vbCrLf & "</Project>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' A solution of two projects: One\A.vb and Two\B.vb share a 20-line block, and Two\C.vb
    ''' holds a 22-line block twice, the second time up to its last line.
    ''' </summary>
    Friend Shared Function MakeSolution() As String
        Dim folder As String = AppFixture.NewFolder()
        WriteProject(folder, "One", "A.vb")
        WriteProject(folder, "Two", "B.vb", "C.vb")
        Dim shared20 As String = Block("shared", 20)
        File.WriteAllText(Path.Combine(folder, "One", "A.vb"), Block("a", 3) & shared20 & Block("aa", 2))
        File.WriteAllText(Path.Combine(folder, "Two", "B.vb"), Block("b", 2) & shared20 & Block("bb", 4))
        File.WriteAllText(Path.Combine(folder, "Two", "C.vb"), Block("self", 22) & "middle = 0" & vbCrLf & Block("self", 22))
        Dim sln As String = Path.Combine(folder, "Two.sln")
        ' Two Project entries whose relative paths lead to the .vbproj files written above.
        File.WriteAllText(sln, vbCrLf & "Microsoft Visual Studio Solution File, Format Version 12.00" & vbCrLf & "# Visual Studio 15" & vbCrLf &
            "Project(""{F184B08F-C81C-45F6-A57F-5ABD9991F28F}"") = ""One"", ""One\One.vbproj"", ""{11111111-1111-1111-1111-111111111111}""" & vbCrLf & "EndProject" & vbCrLf &
            "Project(""{F184B08F-C81C-45F6-A57F-5ABD9991F28F}"") = ""Two"", ""Two\Two.vbproj"", ""{22222222-2222-2222-2222-222222222222}""" & vbCrLf & "EndProject" & vbCrLf)
        Return sln
    End Function

    ''' <summary>
    ''' These settings are shared by every test in the collection, and one test turns comments on.
    ''' Each test therefore sets them again. The block length is set to 20, the size of the shared
    ''' block.
    ''' </summary>
    Friend Shared Sub Defaults()
        NLinesInBlockText = 20
        BlnIncludeComments = False
        BlnMatchCase = False
        BlnIncludeSubFolder = True
        BlnIncludeDesignerFile = False
        StrFileExtensions = BasStart.DefaultFileExtensions
    End Sub

    Private Shared Function Rows(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(item) String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(4).Select(Function(s) s.Text))).ToArray()
    End Function

    <Fact>
    Public Sub SolutionFromTheCommandLineIsReadIntoTheTree()
        Defaults()
        Dim sln As String = MakeSolution()
        ' The path is quoted as a command line would pass it.
        RunFile("""" & sln & """")
        Dim root As TreeNode = MDIJalribex.m_solutionExplorer.treeView1.Nodes(0)
        Assert.Equal("Two.sln", root.Text)
        Assert.Equal({"One.vbproj", "Two.vbproj"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        Assert.Equal({"B.vb", "C.vb"}, root.Nodes(1).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        Assert.Equal(2, root.Nodes(1).Nodes(0).ImageIndex)
        ' Three files are read across the two projects.
        Assert.Equal(3, StreamFiles.Count)
        Assert.True(MDIJalribex.MnuFindDuplicateCode.Enabled)
        Assert.True(MDIJalribex.mnuCloseSolution.Enabled)
    End Sub

    <Fact>
    Public Sub FindDuplicateCodeFillsOutputAndTaskList()
        Defaults()
        MDIJalribex.ReadSolution(MakeSolution())
        MDIJalribex.MnuFindDuplicateCode.PerformClick()

        ' The last column matches the lines inside blocks: 20 for A.vb and B.vb, and 44 = 2 × 22
        ' for C.vb.
        Assert.Equal({"A.vb|25|25|20", "B.vb|26|26|20", "C.vb|45|45|44"}, Rows(MDIJalribex.m_outputWindow.ListView1))
        ' Block#0 is C.vb's repeated block at 1–22 and 24–45. Block#1 is the shared block at A.vb
        ' 4–23 and B.vb 3–22.
        Assert.Equal({"C.vb|1|22|Block#0", "C.vb|24|45|Block#0", "A.vb|4|23|Block#1", "B.vb|3|22|Block#1"}, Rows(MDIJalribex.m_taskList.ListView1))
        ' The marked line carries a grey span and a call through window.external, which
        ' code_viewer answers with the ScriptInterface set on its browsers. The line before it is
        ' not marked.
        Assert.Contains("<span style='background-color: #C0C0C0' title = 'Find Duplicate Code'>", StreamFiles(1).HtmlStream(2))
        Assert.Contains("window.external.ViewResults(1,2,1,0)", StreamFiles(1).HtmlStream(2))
        Assert.DoesNotContain("#C0C0C0", StreamFiles(1).HtmlStream(1))
    End Sub

    <Fact>
    Public Sub FilesAlikeButForTrailingCommentsAreReportedWhole()
        Defaults()
        Dim folder As String = AppFixture.NewFolder()
        Dim lines() As String = Block("same", 20).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        ' The fifth line is indented in both files.
        lines(4) = "    " & lines(4)
        File.WriteAllLines(Path.Combine(folder, "One.vb"), lines)
        lines(4) &= " ' note"
        lines(11) &= " ' Set Value < ""10"""
        File.WriteAllLines(Path.Combine(folder, "Two.vb"), lines)
        MDIJalribex.OpenDirectory(folder)
        FindDuplicatCode()
        Assert.Equal({"One.vb|1|20|Block#0", "Two.vb|1|20|Block#0"}, Rows(MDIJalribex.m_taskList.ListView1).OrderBy(Function(r) r).ToArray())
    End Sub

    <Fact>
    Public Sub CommentsAreLeftOutOfTheComparedCodeUnlessIncluded()
        Defaults()
        Dim folder As String = AppFixture.NewFolder()
        Dim file1 As String = Path.Combine(folder, "Notes.vb")
        ' Expected: the trailing comment is cut from "x = 1", the comment-only line and the blank
        ' line are dropped, and the original numbers 1 and 4 are kept.
        File.WriteAllText(file1, "x = 1 ' set x" & vbCrLf & "' only a comment" & vbCrLf & vbCrLf & "y = 2" & vbCrLf)
        MDIJalribex.OpenDirectory(folder)
        StreamFiles(0).loadfile()
        Assert.Equal({"x = 1", "y = 2"}, StreamFiles(0).CodeOnlyStream.Cast(Of String).ToArray())
        Assert.Equal({1, 4}, StreamFiles(0).CodeOnlyLineNo.ToArray())

        BlnIncludeComments = True
        StreamFiles(0).loadfile()
        Assert.Equal({"x = 1 ' set x", "' only a comment", "y = 2"}, StreamFiles(0).CodeOnlyStream.Cast(Of String).ToArray())
        Assert.Equal({1, 2, 4}, StreamFiles(0).CodeOnlyLineNo.ToArray())
    End Sub
End Class
