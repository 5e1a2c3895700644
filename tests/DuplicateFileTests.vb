Imports System.Reflection
Imports Jalribex.TVExplorer

<Collection("App")>
Public Class DuplicateFileTests

    ''' <summary>
    ''' Creates any missing parent folders first, so a name such as Path.Combine("one",
    ''' "report.pdf") can put the file in a subfolder of the given folder.
    ''' </summary>
    Private Shared Sub Write(ByVal folder As String, ByVal name As String, ByVal text As String)
        Dim file1 As String = Path.Combine(folder, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file1))
        File.WriteAllText(file1, text)
    End Sub

    ''' <summary>
    ''' Expands the tree down to the folder and checks it.
    ''' </summary>
    Private Shared Sub CheckFolder(ByVal explorer As TreeViewExplorer, ByVal folder As String)
        Dim nodes As TreeNodeCollection = explorer.TreeView1.Nodes
        Dim node As TreeNode = Nothing
        Do
            ' The tag plus a trailing "/" must prefix the target, so a node "/a/ab" cannot match
            ' folder "/a/abc/x". Trimming first turns a root tag "/" into "/" rather than "//".
            ' First throws if no node on the path matches.
            node = nodes.Cast(Of TreeNode).First(Function(n) folder = CStr(n.Tag) OrElse folder.StartsWith(CStr(n.Tag).TrimEnd("/"c) & "/"))
            ' Expanding fills in the child nodes, which the next pass searches.
            node.Expand()
            nodes = node.Nodes
        Loop Until CStr(node.Tag) = folder
        node.Checked = True
    End Sub

    <Fact>
    Public Sub CheckedFoldersGiveTheDuplicateFilesGroupedByHash()
        Dim root As String = AppFixture.NewFolder()
        Dim other As String = AppFixture.NewFolder()
        Write(root, Path.Combine("one", "report.pdf"), "report text")
        Write(root, Path.Combine("two", "copy of report.pdf"), "report text")
        Write(root, Path.Combine("one", "photo.jpg"), "picture bytes here")
        Write(other, "holiday.jpg", "picture bytes here")
        ' These two share the 11-byte size of "report text" but differ in content, so they must
        ' not be grouped; a size match alone is not enough.
        Write(root, Path.Combine("two", "a.pdf"), "aaaaaaaaaaa")
        Write(root, Path.Combine("two", "b.pdf"), "bbbbbbbbbbb")
        ' Same content as the reports, but the .txt extension is not in the filter below, so it
        ' stays out of the results.
        Write(root, "report.txt", "report text")
        Write(root, "tiny1.pdf", "t")
        Write(root, "tiny2.pdf", "t")
        Write(root, "big1.pdf", New String("x"c, 300))
        Write(root, "big2.pdf", New String("x"c, 300))
        StrFileExtensions_DuplicateFile = "*.pdf;*.jpg;"
        ' With a unit of 1 the limits are 2 and 200 bytes. The 1-byte tiny files and the 300-byte
        ' big files fall outside, though each pair matches.
        minFileSize = 2 : minFileSizeUnit = 1
        maxFileSize = 200 : maxFileSizeUnit = 1

        Dim finder As FindDuplicateFile = MDIJalribex.frmFindDuplicatFile
        MDIJalribex.mnuViewDuplicateFilesFinder.PerformClick()
        CheckFolder(finder.TreeViewExplorer1, root)
        CheckFolder(finder.TreeViewExplorer1, other)
        finder.TbrBnFindDuplicateFiles.PerformClick()

        ' Results are read from the task list, not the finder window.
        Dim rows = MDIJalribex.m_taskList.ListView1.Items.Cast(Of ListViewItem).ToList()
        Assert.Equal({"copy of report.pdf", "holiday.jpg", "photo.jpg", "report.pdf"}, rows.Select(Function(r) r.Text).OrderBy(Function(n) n).ToArray())
        Assert.Equal(2, rows.Select(Function(r) r.Group).Distinct().Count())
        Dim report As ListViewItem = rows.First(Function(r) r.Text = "report.pdf")
        ' Subitems 0, 1, 2 and 4 are name, size, extension and folder. 11 is the length of "report
        ' text"; subitem 3 is not checked.
        Assert.Equal({"report.pdf", "11", ".pdf", Path.Combine(root, "one")}, {0, 1, 2, 4}.Select(Function(i) report.SubItems(i).Text))
        Assert.Same(report.Group, rows.First(Function(r) r.Text = "copy of report.pdf").Group)
        ' Two of the four rows start checked. The status bar text below counts only checked rows.
        Assert.Equal(2, MDIJalribex.m_taskList.ListView1.CheckedItems.Count)

        ' A load cancelled before its rows are listed leaves nothing to delete, not the last run's checks.
        Dim deleteAll As MethodInfo = GetType(TaskList).GetMethod("DeleteAllToRecycleBin", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' A global flag read during the load. It is cleared straight after so the later search
        ' runs in full.
        blnCanceled = True
        MDIJalribex.m_taskList.LoadListTable_DuplicatedFiles()
        blnCanceled = False
        deleteAll.Invoke(MDIJalribex.m_taskList, Nothing)
        ' rows still holds the items from the first search, and every file they name is still on
        ' disk.
        Assert.True(rows.All(Function(r) File.Exists(Path.Combine(r.SubItems(4).Text, r.Text))))
        ' The search is rerun so the list is fully loaded again before checks are changed.
        finder.TbrBnFindDuplicateFiles.PerformClick()
        rows = MDIJalribex.m_taskList.ListView1.Items.Cast(Of ListViewItem).ToList()

        ' Unchecking one copy leaves one to delete; the menu command's confirmation is passed over.
        Dim unchecked As ListViewItem = rows.Where(Function(r) r.Checked).First()
        unchecked.Checked = False
        Dim deleted As ListViewItem = rows.Where(Function(r) r.Checked).Single()
        Assert.StartsWith("1 duplicate files of total size", MDIJalribex.ToolStripStatusLabel1.Text)
        deleteAll.Invoke(MDIJalribex.m_taskList, Nothing)
        Assert.False(File.Exists(Path.Combine(deleted.SubItems(4).Text, deleted.Text)))
        ' The deleted row stays in the list, drawn struck out.
        Assert.True(deleted.Font.Strikeout)
        Assert.True(File.Exists(Path.Combine(unchecked.SubItems(4).Text, unchecked.Text)))
    End Sub

    <Fact>
    Public Sub FileHashIsTheMd5OfTheWholeFile()
        Dim folder As String = AppFixture.NewFolder()
        Write(folder, "abc.pdf", "abc")
        ' The expected value is the hash of the file's full three-byte content, in uppercase hex.
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", New FileInfoProvider().FileHash(New FileInfo(Path.Combine(folder, "abc.pdf"))))
        minFileSize = 5 : minFileSizeUnit = 1024
        maxFileSize = 2 : maxFileSizeUnit = 1024 * 1024
        ' Each limit is its size times its unit: 5 × 1024 = 5120 and 2 × 1048576 = 2097152.
        Assert.Equal({5120L, 2097152L}, ParseMinMaxSizes())
        maxFileSize = Long.MaxValue
        ' A maximum of Long.MaxValue comes back unchanged instead of being multiplied by its unit,
        ' which would overflow.
        Assert.Equal({5120L, Long.MaxValue}, ParseMinMaxSizes())
    End Sub
End Class
