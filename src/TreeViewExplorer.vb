Imports System.IO

Namespace Jalribex.TVExplorer

    ''' <summary>
    ''' A folder tree with check boxes; a folder's subfolders are read when it is first expanded.
    ''' </summary>
    Public Class TreeViewExplorer
        Inherits UserControl

        Public Enum StartDir
            None
        End Enum

        ''' <summary>
        ''' Raised for each checked folder while SelectedPath lists them; a cancel stops the listing.
        ''' </summary>
        Public Event TVExplorerListingSelectedFolders(ByVal SelPath As String, ByRef ActionCanceled As Boolean)

        Friend WithEvents TreeView1 As New TreeView
        Private m_StartUpDirectory As StartDir

        Public Sub New()
            TreeView1.CheckBoxes = True
            TreeView1.Dock = DockStyle.Fill
            Controls.Add(TreeView1)
        End Sub

        ''' <summary>
        ''' None starts at the machine's drives.
        ''' </summary>
        Public Property StartUpDirectory() As StartDir
            Get
                Return m_StartUpDirectory
            End Get
            Set(ByVal value As StartDir)
                m_StartUpDirectory = value
                TreeView1.Nodes.Clear()
                For Each StrDrive As String In Directory.GetLogicalDrives()
                    AddFolderNode(TreeView1.Nodes, StrDrive, StrDrive)
                Next
            End Set
        End Property

        Public Property ShowRootLines() As Boolean
            Get
                Return TreeView1.ShowRootLines
            End Get
            Set(ByVal value As Boolean)
                TreeView1.ShowRootLines = value
            End Set
        End Property

        ''' <summary>
        ''' The checked folders, in tree order.
        ''' </summary>
        Public ReadOnly Property SelectedPath() As List(Of String)
            Get
                Dim paths As New List(Of String)
                ListChecked(TreeView1.Nodes, paths)
                Return paths
            End Get
        End Property

        ''' <summary>
        ''' Returns True when the listing is cancelled.
        ''' </summary>
        Private Function ListChecked(ByVal nodes As TreeNodeCollection, ByVal paths As List(Of String)) As Boolean
            For Each node As TreeNode In nodes
                If node.Checked AndAlso node.Tag IsNot Nothing Then
                    Dim canceled As Boolean = False
                    RaiseEvent TVExplorerListingSelectedFolders(CStr(node.Tag), canceled)
                    If canceled Then Return True
                    paths.Add(CStr(node.Tag))
                End If
                If ListChecked(node.Nodes, paths) Then Return True
            Next
            Return False
        End Function

        Private Sub AddFolderNode(ByVal nodes As TreeNodeCollection, ByVal StrFolder As String, ByVal StrText As String)
            Dim node As TreeNode = nodes.Add(StrFolder, StrText)
            node.Tag = StrFolder
            ' A placeholder child shows the expand sign until the subfolders are read.
            node.Nodes.Add("")
        End Sub

        Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
            If e.Node.Nodes.Count <> 1 OrElse e.Node.Nodes(0).Tag IsNot Nothing Then Exit Sub
            e.Node.Nodes.Clear()
            Try
                For Each StrSubFolder As String In Directory.GetDirectories(CStr(e.Node.Tag))
                    AddFolderNode(e.Node.Nodes, StrSubFolder, Path.GetFileName(StrSubFolder))
                Next
            Catch ex As UnauthorizedAccessException
            Catch ex As IOException
            End Try
        End Sub
    End Class
End Namespace
