''' <summary>
''' A docked tool window whose list view shows one of two result tables. When ActionMode is
''' FindDuplicateCode, it shows per-file statistics on repeated code taken from StreamFiles.
''' Otherwise it shows a per-file status from comparing sFolder with dFolder, using mFolderFileList.
''' LoadListTable_FileStatics rebuilds the columns and rows from whichever source applies. A
''' double-click then opens the selected file, or runs BinaryDiff or TextDiff on the matching pair
''' of paths. Clicking a header sorts the rows through SortWrapper and SortComparer, and ColHeader
''' stores each column's current direction.
''' </summary>
Public Class OutputWindow
    Inherits Jalribex.UI.Docking.ToolWindow

    ''' <summary>
    ''' Pairs a list item with the index of the column being sorted, so the comparer can read that
    ''' cell's text without being told the column.
    ''' </summary>
    Class SortWrapper
        Friend sortItem As System.Windows.Forms.ListViewItem
        Friend sortColumn As Integer

        Sub New(ByVal Item As System.Windows.Forms.ListViewItem, ByVal iColumn As Integer)
            sortItem = Item
            sortColumn = iColumn
        End Sub

        ReadOnly Property Text() As String
            Get
                Return sortItem.SubItems(sortColumn).Text
            End Get
        End Property

        ''' <summary>
        ''' The direction is fixed when the comparer is built: each result is multiplied by 1 for
        ''' ascending and by -1 for descending.
        ''' </summary>
        Class SortComparer
            Implements System.Collections.IComparer

            Private ascending As Boolean

            Sub New(ByVal asc As Boolean)
                MyBase.New()
                ascending = asc
            End Sub

            ''' <summary>
            ''' When both cells pass IsNumeric they are compared as integers, so "9" sorts before
            ''' "10"; otherwise they are compared as strings. For example, "9" against "10" gives
            ''' 9.CompareTo(10) = -1, which becomes 1 when sorting descending. A mixed pair such as
            ''' "12" against "NA" falls through to the string comparison.
            ''' </summary>
            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
                Dim sw1 As SortWrapper = CType(x, SortWrapper)
                Dim sw2 As SortWrapper = CType(y, SortWrapper)

                'First Check if it is a numeric field
                If IsNumeric(sw1.sortItem.SubItems(sw1.sortColumn).Text) And IsNumeric(sw2.sortItem.SubItems(sw2.sortColumn).Text) Then
                    ' CInt rounds fractional text, so "2.6" is compared as 3.
                    Dim s1 As Integer = CInt(sw1.sortItem.SubItems(sw1.sortColumn).Text)
                    Dim s2 As Integer = CInt(sw2.sortItem.SubItems(sw2.sortColumn).Text)
                    Return s1.CompareTo(s2) * CInt(IIf(ascending, 1, -1))
                End If
                Dim s1s As String = sw1.sortItem.SubItems(sw1.sortColumn).Text
                Dim s2s As String = sw2.sortItem.SubItems(sw2.sortColumn).Text
                Return (s1s.CompareTo(s2s) * CInt(IIf(ascending, 1, -1)))
            End Function
        End Class
    End Class

    ''' <summary>
    ''' The column-click handler casts every header to this type, so any column added to ListView1
    ''' must be a ColHeader for sorting to work.
    ''' </summary>
    Public Class ColHeader
        Inherits System.Windows.Forms.ColumnHeader
        ''' <summary>
        ''' Starts True and is flipped before each sort, so the first click on a column sorts it
        ''' descending.
        ''' </summary>
        Public ascending As Boolean

        Sub New(ByVal text As String, ByVal width As Integer, ByVal align As System.Windows.Forms.HorizontalAlignment, ByVal asc As Boolean)
            MyBase.New()
            Me.Text = text
            Me.Width = width
            Me.TextAlign = align
            ascending = asc
        End Sub
    End Class

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ListView1.Columns.Add(New ColHeader("File", 350, HorizontalAlignment.Left, True))
        ListView1.Columns.Add(New ColHeader("No. of Text lines", 124, HorizontalAlignment.Left, True))
        ListView1.Columns.Add(New ColHeader("No. of Code lines", 124, HorizontalAlignment.Left, True))
        ListView1.Columns.Add(New ColHeader("No. of Repeated Code", 124, HorizontalAlignment.Left, True))
        ListView1.Columns.Add(New ColHeader("% Repeated Code", 124, HorizontalAlignment.Left, True))
        ListView1.Columns.Add(New ColHeader("File Location", 600, HorizontalAlignment.Left, True))
        ListView1.Columns.Add(New ColHeader("Status", 600, HorizontalAlignment.Left, True))
    End Sub

    Friend Sub LoadListTable_FileStatics()
        ' Any runtime error jumps to RFerror, which reports through JalribexError and leaves
        ' whatever rows were already added.
        On Error GoTo RFerror

        ' The items are cleared before the empty-source checks, so an empty source leaves no rows
        ' while the previous columns stay in place.
        ListView1.Items.Clear()

        Dim i As Integer
        Dim itmX As ListViewItem


        If ActionMode = ActionModeList.FindDuplicateCode Then
            If StreamFiles.Count < 1 Then Return

            ListView1.Columns.Clear()
            ListView1.Columns.Add(New ColHeader("File", 350, HorizontalAlignment.Left, True))
            ListView1.Columns.Add(New ColHeader("No. of Text lines", 124, HorizontalAlignment.Left, True))
            ListView1.Columns.Add(New ColHeader("No. of Code lines", 124, HorizontalAlignment.Left, True))
            ListView1.Columns.Add(New ColHeader("No. of Repeated Code", 124, HorizontalAlignment.Left, True))
            ListView1.Columns.Add(New ColHeader("% Repeated Code", 124, HorizontalAlignment.Left, True))
            ListView1.Columns.Add(New ColHeader("File Location", 600, HorizontalAlignment.Left, True))
            For i = 0 To StreamFiles.Count - 1
                ' Statistics are filled in only for files flagged FindDuplicatCode, with an index
                ' below NTargtMaxNoOfFile and at least one code line. The count check also keeps
                ' the percentage from dividing by zero.
                If StreamFiles(i).FindDuplicatCode = True And i < NTargtMaxNoOfFile And StreamFiles(i).CodeOnlyStream.Count > 0 Then
                    ' The percentage is 100 * NCodeTextBlocks / CodeOnlyStream.Count, rounded by
                    ' CInt. For example, 7 repeated blocks out of 40 code lines gives 17.5, which
                    ' becomes 18. Column 5 holds the directory that the double-click handler joins
                    ' back to the file name.
                    itmX = New ListViewItem(New String() {StreamFiles(i).FileName, CStr(StreamFiles(i).HtmlStream.Count), CStr(StreamFiles(i).CodeOnlyStream.Count), CStr(StreamFiles(i).NCodeTextBlocks), CStr(CInt(100 * StreamFiles(i).NCodeTextBlocks / StreamFiles(i).CodeOnlyStream.Count)), IO.Path.GetDirectoryName(StreamFiles(i).Name)})
                Else
                    ' "NA" marks a row without statistics; the double-click handler checks for it
                    ' and ignores such rows.
                    itmX = New ListViewItem(New String() {StreamFiles(i).FileName, "NA", "NA", "NA", "NA", IO.Path.GetDirectoryName(StreamFiles(i).Name)})
                End If
                ListView1.Items.Add(itmX)
            Next i
            Return
        End If

        If mFolderFileList.Count < 1 Then Return
        ListView1.Columns.Clear()
        ListView1.Columns.Add(New ColHeader("File", 350, HorizontalAlignment.Left, True))
        ListView1.Columns.Add(New ColHeader("Status", 600, HorizontalAlignment.Left, True))

        ' Declared outside the loop, so a FileState matching no case keeps the status text from
        ' the previous row.
        Dim sStatus As String = ""
        Dim fInfo As FolderFileInfo
        For Each fInfo In mFolderFileList
            Select Case fInfo.FileState
                Case FolderFileStates.InFolder1
                    sStatus = "Only in (" & sFolder & ")"
                Case FolderFileStates.InFolder2
                    sStatus = "Only in (" & dFolder & ")"
                Case FolderFileStates.NewerFolder1
                    sStatus = "Different (" & sFolder & " is more recent)"
                Case FolderFileStates.NewerFolder2
                    sStatus = "Different (" & dFolder & " is more recent)"
                Case FolderFileStates.InBothFolders
                    sStatus = "In both directories"
                Case FolderFileStates.Identical
                    sStatus = "Identical content"
            End Select

            itmX = New ListViewItem(New String() {fInfo.FileName, sStatus})
            ' Rows are colored by matching the status prefix, so this test depends on the exact
            ' wording of the "Different" texts above.
            If sStatus.StartsWith("Different") Then itmX.BackColor = Color.Red
            ListView1.Items.Add(itmX)
        Next

        Exit Sub
RFerror:
        JalribexError()
    End Sub

    ''' <summary>
    ''' Reads SelectedItems(0), which relies on the double-click having selected a row.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        If ActionMode = ActionModeList.FindDuplicateCode Then
            Dim sFile, sFolderpath As String
            If ListView1.SelectedItems(0).SubItems(1).Text <> "NA" Then
                sFile = ListView1.SelectedItems(0).SubItems(0).Text
                sFolderpath = ListView1.SelectedItems(0).SubItems(5).Text
                ' The full path is rebuilt from the directory in column 5 and the file name in
                ' column 0.
                MDIJalribex.ShowContentForStream(IO.Path.Combine(sFolderpath, sFile), "", True)
            End If
            Return
        End If

        ' A file found in only one folder has nothing to compare against.
        If ListView1.SelectedItems(0).SubItems(1).Text.StartsWith("Only in ") Then Return

        Dim sFileName, sFile1, sFile2 As String
        sFileName = ListView1.SelectedItems(0).SubItems(0).Text
        ' The paths are built by plain concatenation, so sFolder and dFolder need a trailing
        ' separator to form valid paths.
        sFile1 = sFolder & sFileName
        sFile2 = dFolder & sFileName
        If BlnBinary Then
            BinaryDiff(sFile1, sFile2)
        Else
            TextDiff(sFile1, sFile2)
        End If
    End Sub

    ''' <summary>
    ''' Sorting rebuilds the whole list: each item is wrapped, the wrappers are sorted, then the
    ''' items are cleared and added back in order. BeginUpdate and EndUpdate bracket this so the
    ''' list redraws only once.
    ''' </summary>
    Private Sub listView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
    Handles ListView1.ColumnClick


        ' Get the header of the clicked column.
        Dim sh As ColHeader = CType(ListView1.Columns(e.Column), ColHeader)
        ' Toggle the sort order.
        sh.ascending = Not sh.ascending

        ' Get the number of items in the list.
        Dim cnt As Integer = ListView1.Items.Count

        ' Turn redraw off.
        ListView1.BeginUpdate()

        ' k will act as an index variable.
        Dim k As Integer
        Dim nents As New ArrayList

        ' Populate nents.
        For k = 0 To cnt - 1
            nents.Add(New SortWrapper(ListView1.Items(k), e.Column))
        Next

        ' ArrayList.Sort is not stable, so rows with equal cells may change their relative order.
        nents.Sort(0, nents.Count, New SortWrapper.SortComparer(sh.ascending))

        ' Clear the items in the ListView.
        ListView1.Items.Clear()

        ' Reload the items from the list.
        For k = 0 To cnt - 1
            ' The same ListViewItem objects are added back; Clear has already detached them, so
            ' adding them again is allowed.
            ListView1.Items.Add(CType(nents(k), SortWrapper).sortItem)
        Next

        ' Turn redraw back on.
        ListView1.EndUpdate()

    End Sub
End Class
