' Stand-in for the VB6 compatibility library's ToolStripMenuItemArray, which is not on this
' machine: the menu items of a control array, by index, and the index of an item.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Class ToolStripMenuItemArray
        Private ReadOnly m_Items As New Dictionary(Of Short, ToolStripMenuItem)

        Default Public ReadOnly Property Item(ByVal Index As Short) As ToolStripMenuItem
            Get
                Return m_Items(Index)
            End Get
        End Property

        Public Sub SetIndex(ByVal o As ToolStripMenuItem, ByVal Index As Short)
            m_Items(Index) = o
        End Sub

        ''' <summary>
        ''' The index the item was given by SetIndex, or -1 for an item outside the array.
        ''' </summary>
        Public Function GetIndex(ByVal o As ToolStripMenuItem) As Short
            For Each entry As KeyValuePair(Of Short, ToolStripMenuItem) In m_Items
                If entry.Value Is o Then Return entry.Key
            Next
            Return -1
        End Function
    End Class
End Namespace
