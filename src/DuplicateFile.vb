' Finds duplicate files in the folders selected in the tree view, in stages that hand off through
' event handlers. FindDuplicateFiles resets the shared result list alFiles and the cancel flag,
' turns the size limits into bytes and starts a DirectoryCrawler. Its FoldersDone handler keeps
' only files whose length occurs more than once and passes them to a FileInfoProvider. Each
' FileDone event appends one five-column row to alFiles, and AllFilesRead then drops rows whose
' column-3 value is unique. Once Crawl returns, the task list loads the duplicated-files table and
' the wait cursor is cleared.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports System.Collections.Generic


Module DuplicateFile

    ''' <summary>
    ''' A new crawler is created on each run, so each run's handlers are attached to a fresh
    ''' instance.
    ''' </summary>
    Private DCSearch As DirectoryCrawler
    Private DCFileInfo As FileInfoProvider
    ''' <summary>
    ''' Holds the files left after the size filter; it is Nothing before a search and an empty array
    ''' when no duplicate rows remain.
    ''' </summary>
    Private m_fileInfos() As FileInfo

    Private groupTables() As Hashtable

    ''' <summary>
    ''' Multiplies each limit by its unit. For example, minFileSize 5 with minFileSizeUnit 1024
    ''' gives 5120; a maximum of Long.MaxValue, meaning none, stays Long.MaxValue in any unit.
    ''' </summary>
    Public Function ParseMinMaxSizes() As Long()

        Dim minSize As Long = minFileSize * minFileSizeUnit
        Dim maxSize As Long = If(maxFileSize = Long.MaxValue, Long.MaxValue, maxFileSize * maxFileSizeUnit)
        Return New Long() {minSize, maxSize}

    End Function

    ''' <summary>
    ''' Entry point for a search. ActionMode and BlnProcessMode are set before updatemenu so the
    ''' menu reflects the running task, and BlnProcessMode is cleared again after Crawl returns.
    ''' </summary>
    Public Sub FindDuplicateFiles()

        alFiles.Clear()
        blnCanceled = False
        MDIJalribex.UseWaitCursor = True

        ActionMode = ActionModeList.FindDuplicateFile
        BlnProcessMode = True
        updatemenu()

        Dim minMaxSizes() As Long = ParseMinMaxSizes()
        Dim minSize As Long = minMaxSizes(0)
        Dim maxSize As Long = minMaxSizes(1)

        MDIJalribex.ToolStripStatusLabel1.Text = "Listing Selected Directories:"
        m_Path = MDIJalribex.frmFindDuplicatFile.TreeViewExplorer1.SelectedPath
        ' With no folder selected, the method shows a message, clears process mode and the wait
        ' cursor, and leaves before any crawler is created.
        If m_Path.Count = 0 And blnCanceled = False Then
            If Not blnCanceled Then
                MsgBox("No folders are selected to be analyzed", , "Find Duplicate Files")
            End If

            BlnProcessMode = False
            MDIJalribex.UseWaitCursor = False


            Exit Sub
        End If
        ' Cleared so that the handlers of this run never see a previous run's file list.
        m_fileInfos = Nothing

        alFiles = New List(Of String())
        DCSearch = New DirectoryCrawler()
        firstFolder = DCSearch.PathOne.ToLower
        ' Handlers are attached before Crawl so that events raised during the crawl reach them.
        AddHandler DCSearch.FolderChanged, AddressOf DCSearch_FolderChanged
        AddHandler DCSearch.FoldersDone, AddressOf DCSearch_FoldersDone
        MDIJalribex.ToolStripStatusLabel1.Text = "Searching Directories"
        DCSearch.Crawl(minSize, maxSize)

        ' Reached after Crawl returns; the task list then loads the duplicated-files table and is
        ' shown in the dock panel.
        BlnProcessMode = False
        MDIJalribex.m_taskList.LoadListTable_DuplicatedFiles()
        updatemenu()
        MDIJalribex.m_taskList.Show(MDIJalribex.dockPanel)
        MDIJalribex.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Last stage. It reduces alFiles to rows that share a column-3 value and sets m_fileInfos to
    ''' an empty array when none remain.
    ''' </summary>
    Private Sub DCFileInfo_AllFilesRead(ByVal sender As Object, ByVal e As FileInfoEventArgs)

        'At this point, we have only files with the same size and we can get file signature

        MDIJalribex.ToolStripStatusLabel1.Text = "Clearing non Duplicates"

        clearNonDuplicates()

        MDIJalribex.ToolStripStatusLabel1.Text = "Adding Files to Listview"
        ' A True result from UpdateCounters ends the handler before the empty check.
        If UpdateCounters(-1, "") Then Exit Sub

        If alFiles.Count = 0 Then
            m_fileInfos = New IO.FileInfo() {}
            Exit Sub
        End If

    End Sub
    Private Sub DCFileInfo_FileDone(ByVal sender As Object, ByVal e As FileInfoEventArgs)

        ' Five slots, matching sizecol in clearNonDuplicates; the event's Items are copied in, so
        ' each row has its own array.
        Dim struct(4) As String
        e.Items.CopyTo(struct, 0)
        alFiles.Add(struct)

        If UpdateCounters(e.TotalProgress, "") Then Exit Sub


    End Sub

    Private Sub DCFileInfo_FileProgressed(ByVal sender As Object, ByVal e As FileInfoEventArgs)

        ' Counters are updated only for a positive TotalProgress, while the status bar shows the
        ' current file either way.
        If e.TotalProgress > 0 Then
            If UpdateCounters(e.TotalProgress, "") Then Exit Sub

        End If
        MDIJalribex.ToolStripStatusLabel1.Text = TrunC("Process file: " + e.CurrentFile, 100)

    End Sub

    Private Sub DCSearch_FoldersDone(ByVal sender As Object, ByVal e As EventArgs)
        ' At this point, we have files informations of the files to compare

        'Select only files that have the same size
        MDIJalribex.ToolStripStatusLabel1.Text = "Searching Files with same size"
        If UpdateCounters(-1, "") Then Exit Sub

        ' The sender must be the DirectoryCrawler that raised the event; its FileInfos are
        ' narrowed to files with a shared length before hashing starts.
        m_fileInfos = SameSize(CType(sender, DirectoryCrawler).FileInfos)
        MDIJalribex.ToolStripStatusLabel1.Text = "Same size files : " + CStr(m_fileInfos.Length)
        If UpdateCounters(-1, "") Then Exit Sub

        FindDuplicate()
    End Sub

    Private Sub DCSearch_FolderChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim sFolder As String = CType(sender, DirectoryCrawler).CurrentFolder
        MDIJalribex.ToolStripStatusLabel1.Text = TrunC("Searching Directory: " + sFolder, 100)
    End Sub
    Private Sub MoveToRecycleBin(ByVal file As String)
        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(file, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
    End Sub

    ''' <summary>
    ''' Formats a whole number with a space between thousands groups and no decimals, so 1234567
    ''' gives "1 234 567". Using en-US with user overrides off keeps the output independent of the
    ''' machine's regional settings.
    ''' </summary>
    Friend Function SpaceThousands(ByVal valu As Long) As String
        Dim nfi As NumberFormatInfo = (New CultureInfo("en-US", False)).NumberFormat
        nfi.NumberGroupSeparator = " "
        nfi.NumberDecimalDigits = 0
        Return valu.ToString("N", nfi)

    End Function
    ''' <summary>
    ''' Counts each length in a Hashtable, collects the lengths seen once, then copies every other
    ''' file in input order. For example, lengths 10, 20, 10, 30 give counts {10:2, 20:1, 30:1} and
    ''' unique {20, 30}, so the result holds the two 10-byte files.
    ''' </summary>
    Private Function SameSize(ByVal filesToCompare() As FileInfo) As FileInfo()

        Dim upperIndex As Integer = filesToCompare.Length
        Dim uniqueSizes As New List(Of Long)
        Dim filesWithSameSize() As FileInfo
        Dim tbl As New Hashtable

        For Each f As FileInfo In filesToCompare
            If Not tbl.Contains(f.Length) Then
                tbl.Add(f.Length, 1)
            Else
                tbl(f.Length) = CInt(tbl(f.Length)) + 1
            End If
        Next

        Dim d As DictionaryEntry
        For Each d In tbl
            If CInt(d.Value) = 1 Then
                uniqueSizes.Add(CLng(d.Key))
            End If
        Next
        ' The array is sized to the files whose length is not unique; when every length is unique
        ' the bound is -1, which gives an empty array.
        ReDim filesWithSameSize(upperIndex - uniqueSizes.Count - 1)
        Dim j As Integer = 0
        For i As Integer = 0 To upperIndex - 1
            If Not uniqueSizes.Contains(filesToCompare(i).Length) Then
                filesWithSameSize(j) = filesToCompare(i)
                j += 1
            End If

        Next

        Return filesWithSameSize

    End Function


    ''' <summary>
    ''' Starts the hashing stage on m_fileInfos. All three handlers are attached before
    ''' PopulateInfos so that progress, per-file rows and AllFilesRead reach this module.
    ''' </summary>
    Private Sub FindDuplicate()

        DCFileInfo = New FileInfoProvider()
        AddHandler DCFileInfo.FileProgressed, AddressOf DCFileInfo_FileProgressed
        AddHandler DCFileInfo.FileDone, AddressOf DCFileInfo_FileDone
        AddHandler DCFileInfo.AllFilesRead, AddressOf DCFileInfo_AllFilesRead
        MDIJalribex.ToolStripStatusLabel1.Text = "Getting MD5 hash for same size files "
        DCFileInfo.PopulateInfos(m_fileInfos)
    End Sub

    ''' <summary>
    ''' Keeps only the rows of alFiles whose column 3 appears at least twice. For example, column-3
    ''' values A, B, A give counts {A:2, B:1}; row 1 is left unfilled and the rebuilt list holds
    ''' rows 0 and 2 in their original order.
    ''' </summary>
    Private Sub clearNonDuplicates()


        Dim uniqueSigns As New List(Of String)
        Dim sizecol As Integer = 5
        Dim maxRows As Integer = alFiles.Count
        Dim tbl As New Hashtable
        For Each arr As String() In alFiles
            If Not tbl.Contains(arr(3)) Then
                tbl.Add(arr(3), 1)
            Else
                tbl(arr(3)) = CInt(tbl(arr(3))) + 1
            End If

        Next
        Dim d As DictionaryEntry
        For Each d In tbl
            If CInt(d.Value) = 1 Then
                uniqueSigns.Add(CStr(d.Key))
            End If
        Next


        ' One row per entry; rows for unique values stay Nothing and are dropped below by the
        ' check on column 0.
        Dim filesInDups As String(,) = New String(alFiles.Count - 1, sizecol - 1) {}
        Dim filesStruct As String()


        For i As Integer = 0 To maxRows - 1

            filesStruct = alFiles(i)

            If Not uniqueSigns.Contains(filesStruct(3)) Then
                For j As Integer = 0 To sizecol - 1
                    filesInDups(i, j) = filesStruct(j)
                Next
            End If
        Next

        alFiles.Clear()
        For i As Integer = 0 To filesInDups.GetLength(0) - 1
            If Not filesInDups(i, 0) Is Nothing Then
                Dim structf As String() = New String(sizecol - 1) {}
                For k As Integer = 0 To sizecol - 1
                    structf(k) = filesInDups(i, k)
                Next
                alFiles.Add(structf)
            End If
        Next

    End Sub
End Module

''' <summary>
''' Carries progress data for FileInfoProvider events. Each constructor fills a different subset of
''' fields, and the fields it skips keep their defaults of 0, String.Empty or Nothing.
''' </summary>
Public Class FileInfoEventArgs
    Inherits EventArgs
    Private m_Progress As Integer = 0
    Private m_TotalProgress As Integer = 0
    Private m_CurrentFile As String = String.Empty
    Private m_Items() As String
    Private m_FileSize As Long = 0
    Private m_Position As Long = 0

    Public ReadOnly Property FileSize() As Long
        Get
            Return m_FileSize
        End Get
    End Property
    Public ReadOnly Property Position() As Long
        Get
            Return m_Position
        End Get
    End Property
    Public ReadOnly Property Items() As String()
        Get
            Return m_Items
        End Get
    End Property
    Public Sub New()

    End Sub

    Public ReadOnly Property TotalProgress() As Integer
        Get
            Return m_TotalProgress
        End Get
    End Property
    Public ReadOnly Property CurrentFile() As String
        Get
            Return m_CurrentFile
        End Get
    End Property
    Public ReadOnly Property Progress() As Integer
        Get
            Return m_Progress
        End Get
    End Property

    Public Sub New(ByVal file As String, ByVal progress As Integer)
        m_CurrentFile = file
        m_Progress = progress
    End Sub
    Public Sub New(ByVal file As String, ByVal progress As Integer, ByVal position As Long, ByVal FileSize As Long)
        m_CurrentFile = file
        m_Progress = progress
        m_Position = position
        m_FileSize = FileSize
    End Sub
    Public Sub New(ByVal Items() As String, ByVal TotalProgress As Integer)
        m_TotalProgress = TotalProgress
        ' Copies Items into a new array, so later changes to the caller's array do not show in the
        ' event.
        m_Items = New String(Items.Length - 1) {}
        Items.CopyTo(m_Items, 0)
    End Sub

End Class
