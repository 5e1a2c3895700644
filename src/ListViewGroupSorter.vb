Imports System.Collections

''' <summary>
''' This class can be used to sort Groups in a list view in ascending or descending order based on the group header.
''' </summary>
Public Class ListViewGroupSorter
    Implements IComparer

    Private m_SortOrder As SortOrder
    Private m_ColumnIdx As Integer = 0

    Public Sub New(ByVal theOrder As SortOrder, Column As Integer)
        m_SortOrder = theOrder
        m_ColumnIdx = Column
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim result As Integer = 0
        ' Column 1 headers are compared as whole numbers; every other column is compared as text.
        If m_ColumnIdx <> 1 Then
            result = [String].Compare(CType(x, ListViewGroup).Header, CType(y, ListViewGroup).Header)
        Else
            ' Long.Parse throws when a column 1 header is not integer text.
            Dim first As Long = Long.Parse(CType(x, ListViewGroup).Header)
            Dim second As Long = Long.Parse(CType(y, ListViewGroup).Header)
            result = first.CompareTo(second)
        End If
        ' If the order is ascending then exit this function.
        If m_SortOrder = SortOrder.Ascending Then
            Return result
        Else
            ' Otherwise, invert the order to return a descending result.
            Return -result
        End If
    End Function
End Class
