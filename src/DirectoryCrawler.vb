Imports System.IO

''' <summary>
''' Walks the folders selected for Find Duplicate Files (m_Path) and their subfolders, keeping the
''' files that match the Duplicate File extensions and the size limits.
''' </summary>
Public Class DirectoryCrawler

    Public Event FolderChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FoldersDone(ByVal sender As Object, ByVal e As EventArgs)

    Private ReadOnly m_Folders As New List(Of String)
    Private ReadOnly m_Files As New List(Of FileInfo)
    Private ReadOnly m_Seen As New HashSet(Of String)
    Private m_CurrentFolder As String = String.Empty

    Public Sub New()
        m_Folders.AddRange(m_Path)
    End Sub

    Public ReadOnly Property PathOne() As String
        Get
            Return m_Folders(0)
        End Get
    End Property

    Public ReadOnly Property CurrentFolder() As String
        Get
            Return m_CurrentFolder
        End Get
    End Property

    Public ReadOnly Property FileInfos() As FileInfo()
        Get
            Return m_Files.ToArray()
        End Get
    End Property

    ''' <summary>
    ''' Keeps the files from minSize to maxSize bytes; Cancel stops the walk. FoldersDone is raised
    ''' before it returns.
    ''' </summary>
    Public Sub Crawl(ByVal minSize As Long, ByVal maxSize As Long)
        Dim patterns() As String = StrFileExtensions_DuplicateFile.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
        For Each StrFolder As String In m_Folders
            If Walk(StrFolder, patterns, minSize, maxSize) Then Exit For
        Next
        m_FilesFound = m_Files.Count
        RaiseEvent FoldersDone(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Returns True when the run is cancelled. A folder that cannot be read is passed over.
    ''' </summary>
    Private Function Walk(ByVal StrFolder As String, ByVal patterns() As String, ByVal minSize As Long, ByVal maxSize As Long) As Boolean
        m_CurrentFolder = StrFolder
        RaiseEvent FolderChanged(Me, EventArgs.Empty)
        If UpdateCounters(-1) Then Return True
        Try
            For Each pattern As String In patterns
                For Each StrFile As String In Directory.GetFiles(StrFolder, pattern.Trim())
                    Dim info As New FileInfo(StrFile)
                    If info.Length >= minSize AndAlso info.Length <= maxSize AndAlso m_Seen.Add(info.FullName) Then m_Files.Add(info)
                Next
            Next
            For Each StrSubFolder As String In Directory.GetDirectories(StrFolder)
                If Walk(StrSubFolder, patterns, minSize, maxSize) Then Return True
            Next
        Catch ex As UnauthorizedAccessException
        Catch ex As IOException
        End Try
        Return False
    End Function

End Class
