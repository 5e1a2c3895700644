' Fills a docked list window with either repeated code blocks or duplicate files, groups the rows
' by column 3, and lets the user open, locate or recycle the listed files. Both loaders clear the
' list, add rows, then call groupOrganize, which builds one hashtable of ListViewGroup per column
' and assigns groups. In duplicate-file mode, checked rows that are not struck out make up
' filesToDelete, which drives the status-bar totals and the recycle actions.
' BlnLoadingTableFirstTime is shared state that stops check-change events from rebuilding
' filesToDelete while rows are loaded or deleted in bulk.
Option Explicit On

Imports System.IO

Public Class TaskList

    Inherits Jalribex.UI.Docking.ToolWindow

#Region "Member Variables and Constructor"

    Private iprogress As Integer = 0
    Private iTotalprocess As Integer
    Private filesToDelete As List(Of ListViewItem)
    Private undeletable As New List(Of String)
    ''' <summary>
    ''' When True, fillDeletableItems returns at once, so check changes made by code do not rebuild
    ''' filesToDelete or the status text.
    ''' </summary>
    Private BlnLoadingTableFirstTime As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Ordering Columns and LV Groups"

    ''' <summary>
    ''' Each hashtable maps a cell's text to the ListViewGroup created for it, filled by
    ''' groupOrganize.
    ''' </summary>
    Private groupTables() As Hashtable ' array of Dictionaries; one for each column of the lsv
    Private groupColumn As Integer = 0

    ''' <summary>
    ''' Orders groups by header text with String.Compare; for descending order the sign of the
    ''' result is flipped, so "A" versus "B" gives a negative value ascending and a positive one
    ''' descending.
    ''' </summary>
    Private Class ListViewGroupSorter
        Implements IComparer ' Collections.
        Dim order As SortOrder
        Public Sub New(ByVal theOrder As SortOrder)
            order = theOrder
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim result As Integer

            result = String.Compare(CType(x, ListViewGroup).Header, CType(y, ListViewGroup).Header)

            If order = SortOrder.Ascending Then
                Return result
            Else
                Return -result
            End If

        End Function
    End Class


    ''' <summary>
    ''' Expects groupTables(column) to be filled already; groups are added in ascending header
    ''' order, then each row is looked up by its text in that column.
    ''' </summary>
    Private Sub SetGroups(ByVal column As Integer)
        ' clear groups first, if required
        ListView1.Groups.Clear()
        Dim groupTable As Hashtable = groupTables(column)

        ' set up an array of ListViewGroups, sort, then add to LV
        Dim groups(groupTable.Count - 1) As ListViewGroup


        groupTable.Values.CopyTo(groups, 0)

        ' sort here, with a comparer
        Array.Sort(groups, New ListViewGroupSorter(SortOrder.Ascending))

        ListView1.Groups.AddRange(groups)

        ' Finally, loop through all the items in the LV and add them their Group
        Dim lvi As ListViewItem
        For Each lvi In ListView1.Items
            Dim groupName As String = lvi.SubItems(column).Text

            'Used to group the file names by first alphabet
            If column = 0 Then
                groupName = groupName.Substring(0, 1)
            End If

            lvi.Group = CType(groupTable(groupName), ListViewGroup)
        Next lvi
    End Sub

    ''' <summary>
    ''' Keys are the exact cell texts, so two rows whose column text matches share one group and the
    ''' first row seen creates it.
    ''' </summary>
    Private Function CreateGroupsTable(ByVal column As Integer) As Hashtable
        Dim groupTable As New Hashtable

        ' loop through the ListItems, and create a new ListViewGroup for each
        ' subitem group.  hold these in the hashtable.
        Dim lvi As ListViewItem
        For Each lvi In ListView1.Items
            Dim groupName As String = lvi.SubItems(column).Text
            If Not groupTable.Contains(groupName) Then
                groupTable.Add(groupName, New ListViewGroup(groupName, HorizontalAlignment.Left))
            End If
        Next

        ' return the hash of groups.
        Return groupTable
    End Function

#End Region

    ''' <summary>
    ''' Each StreamLocation entry is split on commas into file index, start and end; for example,
    ''' "2,10,25" gives StreamFiles(2) with its CodeOnlyLineNo values at positions 10 and 25 shown
    ''' as the line range, "Block#j" in column 3 and the file's directory in column 4.
    ''' </summary>
    Friend Sub LoadListTable_DuplicatedBlocks()

        ' Any runtime error jumps to JalribexError, and rows added up to that point stay in the
        ' list.
        On Error GoTo LineError

        Dim j As Integer
        Dim arr As String()
        Dim separator As String()
        Dim strArr As String
        Dim lvItems As ListViewItem
        Dim fileIndex, BlockStart, BlockEnd As Integer

        clnCodeLine.Text = "Code Line"
        clnToLine.Text = "To"
        deleteSelectedFileToolStripMenuItem.Visible = False

        ' Checkboxes are switched off because rows in this mode are not candidates for deletion.
        ListView1.CheckBoxes = False
        ReDim separator(0)
        ListView1.Items.Clear()

        For j = 0 To NRepatedCodeTextBlocks - 1
            separator(0) = ","
            For Each strArr In RepatedCodeTextBlocks(j).StreamLocation
                arr = strArr.Split(separator, System.StringSplitOptions.RemoveEmptyEntries)
                fileIndex = CInt(arr(0))
                BlockStart = CInt(arr(1))
                BlockEnd = CInt(arr(2))

                lvItems = New ListViewItem(New String() {StreamFiles(fileIndex).FileName, Trim(CStr(StreamFiles(fileIndex).CodeOnlyLineNo(BlockStart))), _
                                            Trim(CStr(StreamFiles(fileIndex).CodeOnlyLineNo(BlockEnd))), _
                                            "Block#" & j, Path.GetDirectoryName(StreamFiles(fileIndex).Name)})

                ListView1.Items.Add(lvItems)

            Next
        Next
        ' Column 3 holds "Block#j", so each repeated block becomes one group of its locations.
        groupOrganize()
        Exit Sub
LineError:
        JalribexError()
    End Sub

    ''' <summary>
    ''' Rows come from alFiles, with size in column 1, type in column 2, hash in column 3 and
    ''' directory in column 4. Grouping by column 3 puts files with the same hash together.
    ''' </summary>
    Public Sub LoadListTable_DuplicatedFiles()

        On Error GoTo LineError

        clnCodeLine.Text = "Size"
        clnToLine.Text = "Type"
        ListView1.CheckBoxes = True
        ListView1.Items.Clear()
        deleteSelectedFileToolStripMenuItem.Visible = True
        ' Set before rows are added, because checked rows raise ItemChecked and would otherwise
        ' rebuild filesToDelete for every row added.
        BlnLoadingTableFirstTime = True
        filesToDelete = New List(Of ListViewItem)()

        FormatAddFilesToLV() 'THIS PROCESS IS TIME CONSUMING
        MDIJalribex.ToolStripStatusLabel1.Text = "Organizing File Groups"
        ' If UpdateCounters returns True, the load stops before grouping, and the flag is cleared
        ' so later check changes work again.
        If UpdateCounters(-1, "") Then BlnLoadingTableFirstTime = False : Exit Sub
        groupOrganize()
        ' The flag must be cleared before fillDeletableItems runs, or that call would exit at once
        ' and leave filesToDelete empty.
        BlnLoadingTableFirstTime = False

        fillDeletableItems()

        Exit Sub
LineError:
        BlnLoadingTableFirstTime = False
        JalribexError()
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        ' Only meaningful for the duplicate-code list, where column 1 holds the block's starting
        ' line, which is passed on with the full path built from columns 4 and 0.
        If ActionMode <> ActionModeList.FindDuplicateCode Then Exit Sub
        Dim Fname As String, lBlockNo As String
        Dim strFilePath As String
        Fname = Me.ListView1.SelectedItems(0).SubItems(0).Text
        lBlockNo = Me.ListView1.SelectedItems(0).SubItems(1).Text
        strFilePath = Me.ListView1.SelectedItems(0).SubItems(4).Text
        MDIJalribex.ShowContentForStream(Path.Combine(strFilePath, Fname), lBlockNo, True)

    End Sub

    Private Sub TaskList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A width of zero hides this column; groupOrganize sets it again after each reload.
        clnBlockId.Width = 0
    End Sub

    Private Sub openContainingFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles openContainingFolderToolStripMenuItem.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim FName As String
        FName = ListView1.SelectedItems(0).SubItems(4).Text
        ' Column 4 holds the directory, quoted so paths with spaces reach explorer.exe as one
        ' argument.
        Process.Start("explorer.exe", """" & FName & """")
    End Sub

    Private Sub lstFiles_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView1.ItemChecked
        fillDeletableItems()
    End Sub

    ''' <summary>
    ''' Rebuilds filesToDelete from checked rows, leaving out struck-out rows, which deleteItem uses
    ''' to mark files already sent to the Recycle Bin.
    ''' </summary>
    Private Sub fillDeletableItems()

        If BlnLoadingTableFirstTime Then Exit Sub
        filesToDelete = New List(Of ListViewItem)()

        Dim lvItem As ListViewItem
        For Each lvItem In ListView1.CheckedItems
            If Not lvItem.Font.Strikeout Then
                filesToDelete.Add(lvItem)
            End If

        Next
        Dim GroupDFICnt As Long
        Dim GroupDFSize As Long
        Dim duplicateFilesInfos() As Long
        duplicateFilesInfos = GetduplicateFilesInfos()
        GroupDFICnt = duplicateFilesInfos(0)
        GroupDFSize = duplicateFilesInfos(1)

        ' Bytes are integer-divided by 1024 before formatting; for example, 2 500 000 bytes shows
        ' as "2 441 Kb".
        MDIJalribex.ToolStripStatusLabel1.Text = GroupDFICnt.ToString & " duplicate files of total size : " & SpaceThousands(GroupDFSize \ 1024) & " Kb"

    End Sub

    Private Function GetduplicateFilesInfos() As Long()

        Dim GroupCnt As Integer
        Dim DFICnt As Long
        Dim DFSize As Long = 0
        Dim DFListInfo(1) As Long
        Dim GroupK As Integer


        GroupCnt = filesToDelete.Count
        DFICnt = GroupCnt

        For GroupK = 0 To GroupCnt - 1
            ' Sizes are stored with spaces as group separators, so "1 048 576" is stripped to
            ' 1048576 before parsing.
            DFSize = DFSize + Long.Parse(filesToDelete.Item(GroupK).SubItems(1).Text.Replace(" ", String.Empty))
        Next

        DFListInfo(0) = DFICnt
        DFListInfo(1) = DFSize

        Return DFListInfo

    End Function

    ''' <summary>
    ''' Returns True only when deletion throws, after showing the error; on success it falls through
    ''' and returns the default False. Callers stop at the first True.
    ''' </summary>
    Private Function MoveToRecycleBin(ByVal file As String) As Boolean
        Try
            FileIO.FileSystem.DeleteFile(file, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Delete File Error")
            MDIJalribex.ToolStripStatusLabel1.Text = ""
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Stops at the first failure, so files handled before it stay struck out and unchecked, and
    ''' later ones are left as they were.
    ''' </summary>
    Private Sub DeleteAllToRecycleBin()
        For Each lvItem As ListViewItem In filesToDelete
            Dim filename As String = lvItem.SubItems(4).Text & "\" & lvItem.SubItems(0).Text

            If MoveToRecycleBin(filename) Then Exit Sub

            deleteItem(lvItem)
        Next
    End Sub

    ''' <summary>
    ''' Uses en-US formats without user overrides, then swaps in a space separator and no decimals,
    ''' so 1234567 becomes "1 234 567".
    ''' </summary>
    Private Function SpaceThousands(ByVal valu As Long) As String
        Dim US As System.Globalization.NumberFormatInfo


        US = New System.Globalization.CultureInfo("en-US", False).NumberFormat
        With US
            .NumberGroupSeparator = " "
            .NumberDecimalDigits = 0
        End With
        Return valu.ToString("N", US)

    End Function

    Private Sub groupOrganize()
        ' for each column in the LV, create a group for each unique value
        ' note that this hash is an array of Hashtables.  One for each column
        ' we want grouped.  CreateGroupsTable returns a hash of groups.

        ReDim groupTables(ListView1.Columns.Count)
        Dim i As Integer
        For i = 0 To ListView1.Columns.Count - 1
            groupTables(i) = CreateGroupsTable(i)
        Next i

        ' set the groups for the columns we want
        ' 0 is the first column
        SetGroups(3)
        clnBlockId.Width = 0
    End Sub

    Private Sub deleteItem(ByVal it As ListViewItem)
        ' The strikeout font is the marker fillDeletableItems checks to leave a deleted file out,
        ' and unchecking raises ItemChecked.
        it.Font = New Font(it.Font, FontStyle.Strikeout)
        it.Checked = False
    End Sub

    Private Sub deleteItembyString(ByVal filename As String)
        For Each it As ListViewItem In ListView1.Items
            ' Matches on the same directory plus "\" plus file name form that
            ' DeleteAllToRecycleBin builds, and stops at the first matching row.
            If it.SubItems(4).Text & "\" & it.SubItems(0).Text = filename Then
                it.Font = New Font(it.Font, FontStyle.Strikeout)
                it.Checked = False
                Exit Sub
            End If
        Next

    End Sub

    Private Sub deleteSelectedFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deleteSelectedFileToolStripMenuItem.Click

        MDIJalribex.ToolStripStatusLabel1.Text = "Moving Selected Files to Recycle Bin"
        Dim msgbtn As MsgBoxResult
        msgbtn = MsgBox("Do you want to move selected files to Recycle Bin", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Moved Selected to Folder")
        ' Set even when the user answers No, so the per-item unchecking during deletion does not
        ' rebuild filesToDelete; it is rebuilt once afterwards.
        BlnLoadingTableFirstTime = True

        ListView1.SuspendLayout()
        If msgbtn = MsgBoxResult.Yes Then
            DeleteAllToRecycleBin()
        End If

        MDIJalribex.ToolStripStatusLabel1.Text = ""
        BlnLoadingTableFirstTime = False
        fillDeletableItems()
        ListView1.ResumeLayout()
    End Sub

#Region "Format Add Files and Stream Directory to LV"

    ''' <summary>
    ''' Rows are processed in alFiles order. The first row with a given hash stays unchecked, and
    ''' each later row with the same hash is checked for deletion. For example, rows A and B with
    ''' hash h1 give A unchecked and B checked.
    ''' </summary>
    Private Sub FormatAddFilesToLV()
        Dim first, duplicate As Boolean
        Dim listViewItems() As System.Windows.Forms.ListViewItem
        Dim theFilename As String()
        Dim HashString As String
        Dim indexNo As Integer
        Dim RemainingHashes As New List(Of String)
        Dim primaryFont As Font
        Dim secondaryFont As Font

        ReDim listViewItems(0 To alFiles.Count - 1)
        indexNo = 0

        primaryFont = New Font("calibri", 10, FontStyle.Bold)
        secondaryFont = New Font("calibri", 10, FontStyle.Regular)

        For Each theFilename In alFiles
            HashString = theFilename(3)
            ' The directory is lowercased before the prefix test, so only a row in firstFolder
            ' that is also the first of its hash gets the bold font.
            first = theFilename(4).ToLower.StartsWith(Jalribex_global.firstFolder)
            duplicate = RemainingHashes.Contains(HashString)

            first = first And Not duplicate
            listViewItems(indexNo) = New ListViewItem(theFilename)
            listViewItems(indexNo).Checked = duplicate
            listViewItems(indexNo).BackColor = Colorize(Long.Parse(theFilename(1).Replace(" ", String.Empty)))

            If Not first Then
                listViewItems(indexNo).Font = secondaryFont
            Else
                listViewItems(indexNo).Font = primaryFont
            End If

            If Not duplicate Then
                RemainingHashes.Add(HashString)
            End If

            indexNo = indexNo + 1
            ' If UpdateCounters returns True, the loop exits before addListItems, so none of the
            ' rows built so far are added.
            If Jalribex_global.UpdateCounters(indexNo, "") Then Exit Sub


        Next theFilename

        addListItems(Me.ListView1, listViewItems)
    End Sub

    Private Sub addListItems(ByVal lv As ListView, ByVal lvItems() As System.Windows.Forms.ListViewItem)
        lv.Items.AddRange(lvItems)
    End Sub


    ''' <summary>
    ''' Builds one row from a string array, checking it as told and coloring it by the size in
    ''' column 1.
    ''' </summary>
    Private Sub addListItem(ByVal lvitem As Object, ByVal check As Boolean)
        Dim lvi As ListViewItem
        lvi = New ListViewItem(CType(lvitem, String()))
        lvi.Checked = check
        lvi.BackColor = Colorize(Long.Parse(lvi.SubItems(1).Text.Replace(" ", String.Empty)))

        ListView1.Items.Add(lvi)
    End Sub

    ''' <summary>
    ''' Thresholds are 1 KiB, 1 MiB and 100 MiB; for example, 5000 bytes is at least 1024 but under
    ''' 1048576, so it returns White, and 200 MiB returns Red.
    ''' </summary>
    Private Function Colorize(ByVal size As Long) As System.Drawing.Color
        'color file name or bar on weighted size

        Dim col() As Color
        Dim K2, Kb, Mb As Long

        Kb = 1024
        Mb = Kb * Kb ' mega byte
        K2 = 100 * Mb

        ReDim col(3)
        col(0) = Color.LightGreen
        col(1) = Color.White
        col(2) = Color.LightBlue
        col(3) = Color.Red

        Select Case size
            Case Is < Kb
                Return (col(0))
            Case Is < Mb
                Return (col(1))
            Case Is < K2
                Return (col(2))
            Case Else
                Return (col(3))
        End Select

    End Function

#End Region

    Private Sub OpenFileWithDefaultProgramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFileWithDefaultProgramToolStripMenuItem.Click
        If Me.ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim strFilePath As String
        strFilePath = Me.ListView1.SelectedItems(0).SubItems(4).Text & "\" & Me.ListView1.SelectedItems(0).SubItems(0).Text
        ' Passing a file path to Process.Start opens it with the program associated with its type.
        Process.Start(strFilePath)


    End Sub


    Private Sub DeleteGroupCheckedFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteGroupCheckedFilesToolStripMenuItem.Click
        Dim hash As String
        MDIJalribex.ToolStripStatusLabel1.Text = "Moving Selected Files to Recycle Bin"
        Dim msgbtn As MsgBoxResult
        msgbtn = MsgBox("Do you want to move selected files with the same HASH value to Recycle Bin", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Moved Selected to Folder")
        ' Acts only on Yes with a row selected; only rows already in filesToDelete whose column-3
        ' hash matches the first selected row are recycled.
        If msgbtn = MsgBoxResult.Yes AndAlso ListView1.SelectedItems.Count > 0 Then
            hash = ListView1.SelectedItems(0).SubItems(3).Text
            For Each lvItem As ListViewItem In filesToDelete
                If hash = lvItem.SubItems(3).Text Then
                    Dim filename As String = lvItem.SubItems(4).Text & "\" & lvItem.SubItems(0).Text
                    If MoveToRecycleBin(filename) Then Exit Sub
                    deleteItem(lvItem)
                End If
            Next
        End If
        MDIJalribex.ToolStripStatusLabel1.Text = ""
    End Sub

End Class
