' Shows m_solution in a tree view with the solution name as root, a node for each project beneath
' it and a node for each file beneath that. Every node is keyed by the item's Name, which is its
' full path. UpdateExplorerTreeView only adds missing nodes and refreshes file icons, so it can be
' called again after projects or files are added. Selecting a node moves the CurrentIndex of the
' solution and project to match, double-clicking a file activates or opens its viewer, and
' right-clicking shows a copy of the main window's solution commands.
Imports System.Windows.Forms.DockStyle
Imports Jalribex.UI.Docking

Public Class SolutionExplorer
    Inherits ToolWindow

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnRightToLeftLayoutChanged(ByVal e As System.EventArgs)

        ' Keeps the tree's mirrored layout in step with the window's.
        treeView1.RightToLeftLayout = Me.RightToLeftLayout
        MyBase.OnRightToLeftLayoutChanged(e)

    End Sub
    Private Sub treeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles treeView1.AfterSelect
        On Error GoTo RFerror
        If e.Node Is Nothing Then Exit Sub

        If m_solution Is Nothing Then Exit Sub
        ' The root node's key is the solution name, so selecting the root changes nothing.
        If e.Node.Name = m_solution.Name Then Exit Sub
        For Each Project1 As ClsProjects In m_solution
            ' Project nodes are keyed by the project's full path, which is the Name compared here.
            If e.Node.Name = Project1.Name Then
                m_solution.CurrentIndex = m_solution.IndexOf(Project1)
                Exit Sub
            End If

            For Each theFile As ClsFiles In Project1
                If e.Node.Name = theFile.Name Then
                    ' FullPath joins the node texts with the tree's path separator, a backslash by
                    ' default: solution name, project FileName, then file FileName, as in
                    ' MySln\Lib.vbproj\Main.vb. This picks the right project when the same file
                    ' path is listed under more than one.
                    If e.Node.FullPath = m_solution.Name + "\" + Project1.FileName + "\" + theFile.FileName Then
                        Project1.CurrentIndex = Project1.IndexOf(theFile)
                        m_solution.CurrentIndex = m_solution.IndexOf(Project1)
                        Exit Sub
                    End If
                End If

            Next

        Next
        Return
RFerror:
        JalribexError()
    End Sub



    Private Sub treeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles treeView1.DoubleClick
        On Error GoTo RFerror
        If m_solution Is Nothing Then Exit Sub
        ' With no selected node this raises an error, which goes to JalribexError.
        If treeView1.SelectedNode.Name = m_solution.Name Then Exit Sub
        For Each theProject As ClsProjects In m_solution
            If treeView1.SelectedNode.Name = theProject.Name Then Exit Sub
            For Each theFile As ClsFiles In theProject
                If treeView1.SelectedNode.Name = theFile.Name Then
                    Dim Cnt As Boolean = True

                    ' Open documents are matched by FileName alone. Each one must be a
                    ' code_viewer, or the cast raises an error that goes to JalribexError.
                    For Each itm As WeifenLuo.WinFormsUI.Docking.IDockContent In DockPanel.DocumentsToArray()
                        If CType(itm, code_viewer).FileName = theFile.FileName Then

                            If itm.DockHandler.IsActivated = False Then
                                itm.DockHandler.Activate()
                            End If
                            Cnt = False
                            Exit For
                        End If
                    Next
                    If Cnt Then

                        ' Opens a new viewer from the full path only when no open document
                        ' matched.
                        MDIJalribex.ShowContentForStream(theFile.Name, "", True)
                    End If
                    Exit Sub
                End If
            Next

        Next

        Return
RFerror:
        JalribexError()

    End Sub


    Private Sub SolutionExplorer_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Removes any nodes set up in the designer before the first fill.
        treeView1.Nodes.Clear()
    End Sub
    Public Sub UpdateExplorerTreeView()
        Dim intIcon As Integer
        On Error GoTo RFerror
        If m_solution Is Nothing Then Exit Sub
        Dim i As Integer
        treeView1.BeginUpdate()
        ' Nodes are keyed by Name, so there is one node for each solution, project and file path,
        ' and existing nodes are reused.
        If treeView1.Nodes.Count = 0 Then
            treeView1.Nodes.Add(m_solution.Name, m_solution.Name)
        ElseIf Not treeView1.Nodes.ContainsKey(m_solution.Name) Then
            treeView1.Nodes.Add(m_solution.Name, m_solution.Name)
        End If
        For Each theProject As ClsProjects In m_solution
            If treeView1.Nodes(m_solution.Name).Nodes.Count = 0 Then
                treeView1.Nodes(m_solution.Name).Nodes.Add(theProject.Name, theProject.FileName, 1, 1)

            Else

                If Not treeView1.Nodes(m_solution.Name).Nodes.ContainsKey(theProject.Name) Then
                    treeView1.Nodes(m_solution.Name).Nodes.Add(theProject.Name, theProject.FileName, 1, 1)
                End If
            End If

            For Each theFile As ClsFiles In theProject
                ' Icon 2 marks files included in the duplicate scan and icon 3 marks the others;
                ' project nodes use icon 1.
                If theFile.FindDuplicatCode = True Then
                    intIcon = 2
                Else
                    intIcon = 3
                End If


                If treeView1.Nodes(m_solution.Name).Nodes(theProject.Name).Nodes.Count = 0 Then
                    treeView1.Nodes(m_solution.Name).Nodes(theProject.Name).Nodes.Add(theFile.Name, theFile.FileName, intIcon, intIcon)
                Else
                    If Not treeView1.Nodes(m_solution.Name).Nodes(theProject.Name).Nodes.ContainsKey(theFile.Name) Then
                        treeView1.Nodes(m_solution.Name).Nodes(theProject.Name).Nodes.Add(theFile.Name, theFile.FileName, intIcon, intIcon)
                    Else
                        ' An existing file node keeps its place and text and only has its icon
                        ' refreshed, so a change to FindDuplicatCode shows after the next call.
                        i = treeView1.Nodes(m_solution.Name).Nodes(theProject.Name).Nodes.IndexOfKey(theFile.Name)
                        treeView1.Nodes(m_solution.Name).Nodes(theProject.Name).Nodes(i).SelectedImageIndex = intIcon
                        treeView1.Nodes(m_solution.Name).Nodes(theProject.Name).Nodes(i).ImageIndex = intIcon

                    End If
                End If
            Next
        Next

        treeView1.EndUpdate()

        Return
RFerror:
        ' EndUpdate also runs on error so that the tree is not left with drawing suspended.
        treeView1.EndUpdate()
        JalribexError()

    End Sub


    Private Sub treeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeView1.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The point is in tree coordinates, and ShowTabPageContextMenu shows the menu relative
            ' to treeView1.
            ShowTabPageContextMenu(New Point(e.X, e.Y))
        End If
    End Sub
    ''' <summary>
    ''' Shows the main menu's solution commands at the position, running the same handlers.
    ''' </summary>
    Friend Sub ShowTabPageContextMenu(ByVal position As Point)
        ' The menu is rebuilt each time it is shown, so every item's Enabled copies the main menu
        ' item's state at that moment.
        SolutionMenu.Items.Clear()
        For Each source As ToolStripMenuItem In New ToolStripMenuItem() {MDIJalribex.mnuAddProject, MDIJalribex.mnuAddFolder, MDIJalribex.MnuAddFile, MDIJalribex.MnuFileList, MDIJalribex.MnuFindDuplicateCode, MDIJalribex.mnuCloseSolution}
            ' The copy made in each iteration gives each lambda its own menu item to click.
            Dim command As ToolStripMenuItem = source
            SolutionMenu.Items.Add(command.Text, command.Image, Sub(sender As Object, e As EventArgs) command.PerformClick()).Enabled = command.Enabled
        Next
        SolutionMenu.Show(treeView1, position)
    End Sub

    Friend ReadOnly SolutionMenu As New ContextMenuStrip
End Class
