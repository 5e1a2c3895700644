Imports System.IO

Public Enum FolderFileStates
    InFolder1
    InFolder2
    Identical
    NewerFolder1
    NewerFolder2
    InBothFolders
End Enum

''' <summary>
''' A file found in either compared folder: its path below the folder, beginning with the
''' separator, and how the two sides stand.
''' </summary>
Public Class FolderFileInfo
    Public FileName As String
    Public FileState As FolderFileStates
End Class

Module FolderCompare

    ''' <summary>
    ''' Compares sFolder with dFolder, and their subfolders when Include Subdirectories is on, into
    ''' mFolderFileList, then lists it in the Output window.
    ''' </summary>
    Public Sub CompareDirectories()
        ActionMode = ActionModeList.CompareDirectories
        BlnProcessMode = True
        updatemenu()
        MDIJalribex.ToolStripStatusLabel1.Text = "Comparing Directories"
        mFolderFileList = New List(Of FolderFileInfo)

        Dim sourceFiles As List(Of String) = RelativeFiles(sFolder)
        Dim destFiles As List(Of String) = RelativeFiles(dFolder)
        ' The lists keep the folders' order; the sets answer which side holds a file.
        Dim sourceSet As New HashSet(Of String)(sourceFiles)
        Dim destSet As New HashSet(Of String)(destFiles)
        For Each StrFile As String In sourceFiles
            Dim info As New FolderFileInfo
            info.FileName = StrFile
            If destSet.Contains(StrFile) Then
                info.FileState = CompareFiles(New FileInfo(sFolder & StrFile), New FileInfo(dFolder & StrFile))
            Else
                info.FileState = FolderFileStates.InFolder1
            End If
            mFolderFileList.Add(info)
            If UpdateCounters(mFolderFileList.Count) Then Exit For
        Next
        For Each StrFile As String In destFiles
            If blnCanceled Then Exit For
            If Not sourceSet.Contains(StrFile) Then
                mFolderFileList.Add(New FolderFileInfo With {.FileName = StrFile, .FileState = FolderFileStates.InFolder2})
            End If
        Next

        BlnProcessMode = False
        MDIJalribex.m_outputWindow.LoadListTable_FileStatics()
        updatemenu()
        MDIJalribex.m_outputWindow.Show(MDIJalribex.dockPanel)
        MDIJalribex.m_outputWindow.Pane.Activate()
    End Sub

    Private Function RelativeFiles(ByVal StrFolder As String) As List(Of String)
        Dim files As New List(Of String)
        Dim root As Integer = StrFolder.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar).Length
        Dim scope As SearchOption = If(BlnIncludeSubFolder_Diff, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)
        For Each StrFile As String In Directory.GetFiles(StrFolder, "*", scope)
            files.Add(StrFile.Substring(root))
        Next
        Return files
    End Function

    ''' <summary>
    ''' Same content is Identical; otherwise the side written later is newer, and with the same time
    ''' the file is only in both folders.
    ''' </summary>
    Public Function CompareFiles(ByVal source As FileInfo, ByVal destination As FileInfo) As FolderFileStates
        If source.Length = destination.Length AndAlso SameContent(source.FullName, destination.FullName) Then
            Return FolderFileStates.Identical
        ElseIf source.LastWriteTimeUtc > destination.LastWriteTimeUtc Then
            Return FolderFileStates.NewerFolder1
        ElseIf source.LastWriteTimeUtc < destination.LastWriteTimeUtc Then
            Return FolderFileStates.NewerFolder2
        End If
        Return FolderFileStates.InBothFolders
    End Function

    Private Function SameContent(ByVal StrFile1 As String, ByVal StrFile2 As String) As Boolean
        Using stream1 As New BufferedStream(File.OpenRead(StrFile1)), stream2 As New BufferedStream(File.OpenRead(StrFile2))
            Dim b As Integer
            Do
                b = stream1.ReadByte()
                If b <> stream2.ReadByte() Then Return False
            Loop While b <> -1
        End Using
        Return True
    End Function

End Module
