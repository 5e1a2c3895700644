Imports Jalribex.UI.Docking

Public Class FindDuplicateFile
    Inherits ToolWindow
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub TbrBnFindDuplicateFiles_Click(sender As Object, e As EventArgs) Handles TbrBnFindDuplicateFiles.Click
        ' Clicking the toolbar button starts the duplicate search through DuplicateFile; this
        ' window passes it no folder or options.
        DuplicateFile.FindDuplicateFiles()
    End Sub

    ''' <summary>
    ''' ActionCanceled is ByRef, so the value UpdateCounters returns here goes back to the explorer
    ''' tree that raised the event.
    ''' </summary>
    Private Sub TreeViewExplorer1_TVExplorerListingSelectedFolders(SelPath As String, ByRef ActionCanceled As Boolean) Handles TreeViewExplorer1.TVExplorerListingSelectedFolders
        ' The selected folder is not listed when UpdateCounters returns True.
        ActionCanceled = Jalribex_global.UpdateCounters(-1, SelPath)
    End Sub
End Class
