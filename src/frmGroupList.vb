' Lets the user tick which StreamFiles entries take part in duplicate-code search. Load fills the
' list view with each file's name and directory, ticked from its FindDuplicatCode flag, and groups
' the rows by directory; OK writes the ticks back by index. The two check handlers keep the
' select-all box and the row ticks in step. The form's Tag acts as a guard, so that each handler's
' own changes don't re-enter the other.
Option Strict Off
Option Explicit On 
Imports System.Windows.Forms
Imports System.IO
Imports System.Runtime.InteropServices.Marshal

Partial Public Class frmGroupList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds one group table per list column, keyed by cell text; built in Load and read by
    ''' SetGroups.
    ''' </summary>
    Dim groupTables() As Hashtable
    Dim groupColumn As Integer = 0

    Private Sub ChkSelectAll_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkSelectAll.CheckStateChanged
        Dim resultChekState As Boolean

        ' Tag holds this value while LstGroup_ItemCheck sets the box itself, so that update isn't
        ' spread back to the rows. The indeterminate state, meaning a mixed selection, changes
        ' nothing.
        If Me.Tag = "ChkSelectAll_Click" Then Exit Sub

        If ChkSelectAll.CheckState = CheckState.Checked Then
            resultChekState = True
        ElseIf ChkSelectAll.CheckState = CheckState.Unchecked Then
            resultChekState = False
        Else
            Exit Sub
        End If

        ' Suppresses LstGroup_ItemCheck while every row is ticked or cleared.
        Me.Tag = "LstGroup_ItemCheck"
        Dim i As Short
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(i).Checked = resultChekState
        Next i

        Me.Tag = ""
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        ' Rows were added in StreamFiles order, so row index matches file index; grouping changes
        ' only how rows are displayed.
        For Currentfile = 0 To StreamFiles.Count - 1
            StreamFiles(Currentfile).FindDuplicatCode = ListView1.Items(Currentfile).Checked
        Next

        Me.Close()
    End Sub

    Private Sub LstGroup_ItemCheck(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ItemCheckEventArgs) Handles ListView1.ItemCheck
        Dim C As Short
        Dim ChekItem As Boolean
        Dim ItemChecked As Boolean

        If Me.Tag = "LstGroup_ItemCheck" Then Exit Sub

        Me.Tag = "ChkSelectAll_Click"
        ' ItemCheck fires before the change takes effect, so the row being changed is read from
        ' NewValue instead of Checked. The box shows checked or unchecked only when every row
        ' matches row 0, and indeterminate otherwise.
        ChekItem = ListView1.Items.Item(0).Checked
        If eventArgs.Index = 0 Then ChekItem = (eventArgs.NewValue = CheckState.Checked)

        For C = 1 To ListView1.Items.Count - 1
            ItemChecked = ListView1.Items.Item(C).Checked
            If C = eventArgs.Index Then ItemChecked = (eventArgs.NewValue = CheckState.Checked)
            If Not ChekItem = ItemChecked Then
                ChkSelectAll.CheckState = CheckState.Indeterminate
                Me.Tag = ""
                Exit Sub
            End If
        Next C

        If ChekItem Then
            ChkSelectAll.CheckState = CheckState.Checked
        Else
            ChkSelectAll.CheckState = CheckState.Unchecked
        End If

        Me.Tag = ""
    End Sub
 
    Private Sub frmGroupList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Jalribex_global.StreamFiles.Count < 1 Then Exit Sub

        clnFolder.Width = 0

        Dim i, C As Integer
        Dim myItem As ListViewItem

        For C = 0 To StreamFiles.Count - 1
            myItem = New ListViewItem(New String() {StreamFiles.Item(C).FileName, _
                    System.IO.Path.GetDirectoryName(StreamFiles.Item(C).Name)})
            myItem.Checked = StreamFiles.Item(C).FindDuplicatCode
            ListView1.Items.Add(myItem)
        Next C

        ReDim groupTables(ListView1.Columns.Count)
        For i = 0 To ListView1.Columns.Count - 1
            groupTables(i) = CreateGroupsTable(i)
        Next

        ' Groups rows by column 1, each file's directory.
        SetGroups(1)
    End Sub

    ''' <summary>
    ''' Clears groups first so repeated calls don't stack them. Sorts by header because a Hashtable
    ''' yields its values in no set order.
    ''' </summary>
    Private Sub SetGroups(ByVal column As Integer)
        ListView1.Groups.Clear()

        Dim currentTable As Hashtable = groupTables(column)
        Dim groupList(currentTable.Count - 1) As ListViewGroup
        currentTable.Values.CopyTo(groupList, 0)

        'add a custom sorter for the groups and sort them in ascending order
        Array.Sort(groupList, New ListViewGroupSorter(SortOrder.Ascending))


        ListView1.Groups.AddRange(groupList)

        Dim lvItem As ListViewItem
        Dim key As String
        For Each lvItem In ListView1.Items
            key = lvItem.SubItems(column).Text
            If column = 0 Then
                key = key.Substring(0, 1)
            End If
            lvItem.Group = currentTable(key)
        Next
    End Sub

    ''' <summary>
    ''' Makes one left-aligned group per distinct cell text. Keys are case-sensitive, so two files
    ''' in the same folder share a group while differently cased folder text gives separate groups.
    ''' </summary>
    Private Function CreateGroupsTable(ByVal column As Integer) As Hashtable
        Dim lvItem As ListViewItem
        Dim key As String
        Dim temptbl As Hashtable = New Hashtable
        For Each lvItem In ListView1.Items
            key = lvItem.SubItems(column).Text

            If Not temptbl.Contains(key) Then
                temptbl.Add(key, New ListViewGroup(key, HorizontalAlignment.Left))
            End If
        Next
        Return temptbl
    End Function

    '////////////////////////////////
    'IComparer to sort groups
    '////////////////////////////////
    Private Class ListViewGroupSorter
        Implements IComparer
        Private order As SortOrder

        Public Sub New(ByVal theOrder As SortOrder)
            order = theOrder
        End Sub

        ''' <summary>
        ''' Compares headers with culture-sensitive String.Compare and negates the result for any
        ''' order other than Ascending. For example, "C:\a" sorts before "C:\b" when ascending.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim result As Integer = String.Compare(CType(x, ListViewGroup).Header, CType(y, ListViewGroup).Header)
            If order = SortOrder.Ascending Then
                Return result
            End If
            Return -result
        End Function
    End Class
End Class
