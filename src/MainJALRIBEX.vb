Imports System.IO
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' The main window: menus, toolbar and status strip around the dock panel that holds the code
''' viewers and the tool windows.
''' </summary>
Public Class MainJALRIBEX

    ''' <summary>
    ''' The tool windows are made once with the main window and kept for its whole life: the View
    ''' menu shows the same instances again, and CloseSolution empties their lists rather than
    ''' replacing them.
    ''' </summary>
    Friend m_solutionExplorer As New SolutionExplorer
    Friend m_outputWindow As New OutputWindow
    Friend m_taskList As New TaskList
    ''' <summary>
    ''' The same Find Duplicate File instance is shown again from the View menu rather than a new
    ''' form each time.
    ''' </summary>
    Friend frmFindDuplicatFile As New FindDuplicateFile

    ''' <summary>
    ''' ReadSolution compares these against a lower-cased extension, and ProjectFilter and the Open
    ''' Solution filter repeat the same four, so a new project type must be added in all three
    ''' places.
    ''' </summary>
    Private Shared ReadOnly ProjectExtensions() As String = {".vbproj", ".csproj", ".vcproj", ".vcxproj"}
    Private Const ProjectFilter As String = "Project Files|*.vbproj;*.csproj;*.vcproj;*.vcxproj"

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub MainJALRIBEX_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Preferences are read first and StreamFiles is created before anything can open a file.
        ' The tool windows are docked before the command line is run through RunFile, and the
        ' splash ends only after that.
        Init_Preference()
        ShowSplash()
        StreamFiles = New FileCollection
        ' The layout is read under the "MainWindow" key and written back under the same key in
        ' FormClosing.
        ClsInerfaceSetting.GetFormSetting(Me, "MainWindow")
        ClsInerfaceSetting.Set_RecentFile()
        ClsInerfaceSetting.GetRecentFileData(MnuRecentFile)
        m_solutionExplorer.Show(dockPanel)
        m_outputWindow.Show(dockPanel)
        m_taskList.Show(dockPanel)
        updatemenu()
        ' Command() gives the whole command line as one string, empty when the program is started
        ' without arguments.
        RunFile(Command())
        EndSplash()
    End Sub

    Private Sub MainJALRIBEX_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ClsInerfaceSetting.SaveFormSetting(Me, "MainWindow")
    End Sub

    ''' <summary>
    ''' The menu is refreshed whenever another document becomes active, since some items depend on
    ''' the active document being a code viewer.
    ''' </summary>
    Private Sub dockPanel_ActiveDocumentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dockPanel.ActiveDocumentChanged
        updatemenu()
    End Sub

#Region "Solution"

    ''' <summary>
    ''' Opens a solution or a project file in place of what is open; any other file is ignored.
    ''' </summary>
    Public Sub ReadSolution(ByVal StrFileName As String)
        ' LCase makes the test case-insensitive, so "App.VBPROJ" gives ".vbproj"; a name with no
        ' extension gives "" and is ignored.
        Dim StrExt As String = LCase(Path.GetExtension(StrFileName))
        If StrExt <> ".sln" AndAlso Array.IndexOf(ProjectExtensions, StrExt) < 0 Then Exit Sub

        ' Any other extension has already returned above, so a wrong file leaves the open solution
        ' untouched. Otherwise the old one is closed before the new one is built, so only one is
        ' ever open.
        CloseSolution()
        NewSolution(StrFileName)
        ' A .sln is read by the solution's own loader, while a project file is added as its only
        ' project.
        If StrExt = ".sln" Then
            m_solution.loadfile(StrFileName)
        Else
            AddProject(StrFileName)
        End If
        ' AddProject already redraws the tree, so this call is what covers the .sln path.
        m_solutionExplorer.UpdateExplorerTreeView()
        ' The file moves to the top of the recent list, and the menu is then rebuilt from that
        ' list.
        ClsInerfaceSetting.SetFileAtTheTopList(StrFileName)
        ClsInerfaceSetting.GetRecentFileData(MnuRecentFile)
        updatemenu()
    End Sub

    ''' <summary>
    ''' For a file, Name is the file name with its extension and FilePath its folder; for a folder
    ''' from OpenDirectory, GetFileName gives its last segment and GetDirectoryName its parent.
    ''' </summary>
    Private Sub NewSolution(ByVal StrFileName As String)
        m_solution = New ClsSolution
        m_solution.Name = Path.GetFileName(StrFileName)
        m_solution.FileName = StrFileName
        m_solution.FilePath = Path.GetDirectoryName(StrFileName)
    End Sub

    ''' <summary>
    ''' Reads a project file into the open solution; its constructor makes it the current project.
    ''' </summary>
    Friend Sub AddProject(ByVal StrFileName As String)
        ' Name keeps the full path, while FileName keeps only the name part.
        Dim m_Project As New ClsProjects
        m_Project.Name = StrFileName
        m_Project.FileName = Path.GetFileName(StrFileName)
        m_Project.FilePath = Path.GetDirectoryName(StrFileName)
        m_Project.ProjExt = Path.GetExtension(StrFileName)
        m_Project.loadfile(StrFileName)
        m_solutionExplorer.UpdateExplorerTreeView()
    End Sub

    ''' <summary>
    ''' Opens a folder in place of what is open.
    ''' </summary>
    Friend Sub OpenDirectory(ByVal StrFolder As String)
        ' The same close-then-new order as ReadSolution, with the folder path used where a file
        ' name goes, so the solution is named after the folder.
        CloseSolution()
        NewSolution(StrFolder)
        AddFolder(StrFolder)
    End Sub

    ''' <summary>
    ''' Adds the folder's files, and its subfolders' when Include Subdirectories is on.
    ''' </summary>
    Friend Sub AddFolder(ByVal StrFolder As String)
        ' The top folder is added first. With the option on, GetDirectories with AllDirectories
        ' returns every subfolder at any depth in one array, so each is added flat without
        ' recursion.
        AddFilesFromDirectory(StrFolder)
        If BlnIncludeSubFolder Then
            For Each StrSubFolder As String In Directory.GetDirectories(StrFolder, "*", SearchOption.AllDirectories)
                AddFilesFromDirectory(StrSubFolder)
            Next
        End If
        m_solutionExplorer.UpdateExplorerTreeView()
        updatemenu()
    End Sub

    Friend Sub CloseSolution()
        ' Documents close first, then the solution, its files and the duplicate results are reset
        ' and the three tool windows emptied, so no window keeps showing the old solution.
        CloseAllDocuments()
        m_solution = Nothing
        StreamFiles.clear()
        ' The count and the array of repeated blocks are reset together.
        NRepatedCodeTextBlocks = 0
        RepatedCodeTextBlocks = Nothing
        m_solutionExplorer.treeView1.Nodes.Clear()
        m_outputWindow.ListView1.Items.Clear()
        m_taskList.ListView1.Items.Clear()
        updatemenu()
    End Sub

    ''' <summary>
    ''' Returns the chosen path, or "" when the dialog is cancelled, which every caller tests for.
    ''' Using disposes the dialog even on the early Return.
    ''' </summary>
    Private Function AskFile(ByVal StrFilter As String) As String
        Using dialog As New OpenFileDialog
            dialog.Filter = StrFilter
            If dialog.ShowDialog(Me) = DialogResult.OK Then Return dialog.FileName
        End Using
        Return ""
    End Function

    Private Sub mnuOpenSolution_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenSolution.Click
        ' The result is passed to RunFile unchecked, including "" on cancel.
        RunFile(AskFile("Solution and Project Files|*.sln;*.vbproj;*.csproj;*.vcproj;*.vcxproj"))
    End Sub

    Private Sub mnuOpenDirectory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenDirectory.Click
        ' An empty string means no folder was chosen.
        Dim StrFolder As String = FolderDiff.GetFolderName()
        If StrFolder <> "" Then OpenDirectory(StrFolder)
    End Sub

    Private Sub mnuAddProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAddProject.Click
        Dim StrFileName As String = AskFile(ProjectFilter)
        If StrFileName <> "" Then AddProject(StrFileName)
    End Sub

    Private Sub mnuAddFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAddFolder.Click
        Dim StrFolder As String = FolderDiff.GetFolderName()
        If StrFolder <> "" Then AddFolder(StrFolder)
    End Sub

    Private Sub MnuAddFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuAddFile.Click
        Dim StrFileName As String = AskFile("All Files|*.*")
        If StrFileName = "" Then Exit Sub
        AddFile(StrFileName)
        updatemenu()
    End Sub

    Private Sub mnuCloseSolution_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCloseSolution.Click, tbrBtnCloseSolution.Click
        CloseSolution()
    End Sub

    Private Sub MnuRecentFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _MnuRecentFile_1.Click, _MnuRecentFile_2.Click, _MnuRecentFile_3.Click, _MnuRecentFile_4.Click
        ' The clicked item's index in the control array picks the entry from the recent list. The
        ' menu is rebuilt afterwards because opening a file can move it to the top.
        RunFile(ClsInerfaceSetting.RecentFileI(MnuRecentFile.GetIndex(CType(sender, ToolStripMenuItem))))
        ClsInerfaceSetting.GetRecentFileData(MnuRecentFile)
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Close()
    End Sub

#End Region

#Region "Tools"

    Private Sub MnuFindDuplicateCode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuFindDuplicateCode.Click, tbrBtnFindDuplicatedCode.Click
        FindDuplicatCode()
    End Sub

    Private Sub MnuFileList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuFileList.Click, tbrBtnFileList.Click
        ' The dialog is modal; the explorer tree is redrawn only after it closes.
        Using frm As New frmGroupList
            frm.ShowDialog(Me)
        End Using
        m_solutionExplorer.UpdateExplorerTreeView()
    End Sub

    Private Sub mnuCompareDirectories_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCompareDirectories.Click
        ' FolderDiff clears blnCanceled only when Compare passes its checks.
        blnCanceled = True
        ' ShowDialog blocks, so blnCanceled is read only once the dialog has closed.
        Using frm As New FolderDiff
            frm.ShowDialog(Me)
        End Using
        ' Only a Compare that passed its checks leaves the flag False; closing the dialog any
        ' other way keeps the True set above and skips the comparison.
        If Not blnCanceled Then CompareDirectories()
    End Sub

    Private Sub MnuCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCancel.Click, TbrBtnCancel.Click
        ' This only sets the flag. Long tasks that test blnCanceled stop at their next check;
        ' nothing is interrupted here.
        blnCanceled = True
    End Sub

    Private Sub mnuPreferences_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPreferences.Click
        Using frm As New frmPreferences
            frm.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "View and Window"

    Private Sub mnuViewSolutionExplorer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewSolutionExplorer.Click
        m_solutionExplorer.Show(dockPanel)
    End Sub

    Private Sub mnuViewOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewOutput.Click
        ' The same instance is shown again, so whatever it lists stays in place.
        m_outputWindow.Show(dockPanel)
        ' Show leaves an auto-hidden window hidden; activating its pane slides it out.
        m_outputWindow.Pane.Activate()
    End Sub

    Private Sub mnuViewTaskList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewTaskList.Click
        m_taskList.Show(dockPanel)
    End Sub

    Private Sub mnuViewDuplicateFilesFinder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewDuplicateFilesFinder.Click
        frmFindDuplicatFile.Show(dockPanel)
    End Sub

    Public Sub CloseAllDocuments()
        ' DocumentsToArray takes a snapshot, so closing documents inside the loop does not disturb
        ' the iteration.
        For Each document As IDockContent In dockPanel.DocumentsToArray()
            document.DockHandler.Close()
        Next
    End Sub

    Private Sub mnuFileClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileClose.Click
        If dockPanel.ActiveDocument IsNot Nothing Then dockPanel.ActiveDocument.DockHandler.Close()
    End Sub

    Private Sub mnuCloseAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCloseAll.Click, tbrBtnCloseAll.Click
        CloseAllDocuments()
    End Sub

    Private Sub mnuCloseAllButThisOne_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCloseAllButThisOne.Click
        For Each document As IDockContent In dockPanel.DocumentsToArray()
            ' Documents are compared by reference with the active one, which is the only one kept
            ' open.
            If document IsNot dockPanel.ActiveDocument Then document.DockHandler.Close()
        Next
    End Sub

    ''' <summary>
    ''' Gives each open document a pane of its own, in equal parts: Bottom puts them one above
    ''' another, Right side by side.
    ''' </summary>
    Private Sub TileDocuments(ByVal alignment As DockAlignment)
        ' Each document after the first is split off the previous document's pane and takes
        ' (n-i)/(n-i+1) of it. With 3 documents, the second takes 2/3 of the first's pane and the
        ' third half of that, so each ends up with 1/3.
        Dim documents() As IDockContent = dockPanel.DocumentsToArray()
        Dim pane As DockPane = documents(0).DockHandler.Pane
        For i As Integer = 1 To documents.Length - 1
            ' The / operator divides in floating point, so the proportion is a fraction, not 0.
            documents(i).DockHandler.Show(pane, alignment, (documents.Length - i) / (documents.Length - i + 1))
            pane = documents(i).DockHandler.Pane
        Next
        updatemenu()
    End Sub

    Private Sub MnuWindowTileHorizontally_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuWindowTileHorizontally.Click, tbrBtnWindowTileHorizontally.Click
        TileDocuments(DockAlignment.Bottom)
    End Sub

    Private Sub MnuWindowTileVertically_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuWindowTileVertically.Click, tbrBtnWindowTileVertically.Click
        TileDocuments(DockAlignment.Right)
    End Sub

    Private Sub MnuSplit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSplit.Click, tbrBtnSplit.Click
        ' Only code viewers have the split container; any other active document leaves the command
        ' doing nothing.
        Dim viewer As code_viewer = TryCast(dockPanel.ActiveDocument, code_viewer)
        If viewer Is Nothing Then Exit Sub
        viewer.SplitContainer1.Panel2Collapsed = Not viewer.SplitContainer1.Panel2Collapsed
        updatemenu()
    End Sub

#End Region

#Region "Code viewer"

    ''' <summary>
    ''' Shows a file of StreamFiles: in the first panel of its viewer, opened when it has none, or
    ''' in the second panel of the active viewer. A line number scrolls to that line.
    ''' </summary>
    Public Sub ShowContentForStream(ByVal StrFileName As String, ByVal StrLine As String, ByVal InFirstPanel As Boolean)
        ' FileID maps the name to its index in StreamFiles, and the file's HTML is loaded only
        ' while HtmlStream is still empty.
        Dim StreamFile As ClsFiles = StreamFiles(FileID(StrFileName))
        If StreamFile.HtmlStream.Count = 0 Then StreamFile.loadfile()
        ' The second-panel branch uses this active document as it is, so it expects a code viewer
        ' to be active.
        Dim viewer As code_viewer = TryCast(dockPanel.ActiveDocument, code_viewer)
        If InFirstPanel Then
            viewer = Nothing
            ' Every document is cast to code_viewer, so all documents in the panel are taken to be
            ' viewers; if one file is open twice, the last match wins.
            For Each document As IDockContent In dockPanel.DocumentsToArray()
                If CType(document, code_viewer).FileName = StreamFile.FileName Then viewer = CType(document, code_viewer)
            Next
            ' Only when no viewer shows the file is a new one docked as a document, titled with
            ' FileName and with Name as its tooltip.
            If viewer Is Nothing Then
                viewer = New code_viewer
                viewer.FileName = StreamFile.FileName
                viewer.Text = StreamFile.FileName
                viewer.ToolTipText = StreamFile.Name
                viewer.Show(dockPanel, DockState.Document)
            End If
            ' Activate brings an existing viewer forward before its first panel is refilled.
            viewer.Activate()
            viewer.ShowStream(viewer.WebBrowser1, StreamFile, StrLine)
        Else
            ' The second panel is opened first so the stream shown there is visible.
            viewer.SplitContainer1.Panel2Collapsed = False
            viewer.ShowStream(viewer.WebBrowser2, StreamFile, StrLine)
        End If
        updatemenu()
    End Sub

    ''' <summary>
    ''' From a duplicated line's anchor: shows the next place of the same block, after the clicked
    ''' one and wrapping to the first, in the second panel at the same line of the block.
    ''' </summary>
    Public Sub ViewDuplicatedBlocks(ByVal ICurrentfile As Integer, ByVal IStartBlock As Integer, ByVal iBlocks As Integer, ByVal RowShift As Integer)
        ' Each location is a comma-separated string whose first two fields are the StreamFiles
        ' index and the block's start row.
        Dim locations As System.Collections.Specialized.StringCollection = RepatedCodeTextBlocks(iBlocks).StreamLocation
        Dim i As Integer
        ' The prefix ends with a comma, so file 1 at row 2 does not match a location beginning
        ' "1,23,".
        For i = 0 To locations.Count - 1
            If locations(i).StartsWith(ICurrentfile & "," & IStartBlock & ",") Then Exit For
        Next
        ' Mod wraps the search: with 3 locations and the click at index 2, the next one shown is
        ' index 0.
        Dim nextLocation() As String = locations((i + 1) Mod locations.Count).Split(","c)
        Dim StreamFile As ClsFiles = StreamFiles(CInt(nextLocation(0)))
        ' RowShift keeps the same row within the block: start row 40 with shift 3 gives row 43,
        ' which CodeOnlyLineNo turns into the line passed for scrolling.
        Dim line As Integer = StreamFile.CodeOnlyLineNo(CInt(nextLocation(1)) + RowShift)
        ' False puts the other place in the second panel of the active viewer, beside the clicked
        ' one.
        ShowContentForStream(StreamFile.Name, CStr(line), False)
    End Sub

#End Region

End Class
