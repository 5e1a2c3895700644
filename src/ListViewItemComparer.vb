Imports System.Collections

Public Class ListViewItemComparer
    Implements IComparer
    ''' <summary>
    ''' Index of the subitem being compared; every item sorted needs a subitem at this index, or the
    ''' SubItems lookup throws.
    ''' </summary>
    Private m_Column As Integer = 0
    ''' <summary>
    ''' True sorts ascending, False sorts descending.
    ''' </summary>
    Private m_ColumnSortOrder As Boolean = True

    ''' <summary>
    ''' Defaults to column 0 in ascending order.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(column As Integer, AscendingOrder As Boolean)
        m_Column = column
        m_ColumnSortOrder = AscendingOrder
    End Sub

    ''' <summary>
    ''' Columns 0, 2 and 4 sort as text; every other column is parsed as Long and throws on
    ''' non-integer text.
    ''' </summary>
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        ' In ascending order, text columns use String.Compare and all other columns compare as
        ' Int64 values.
        If m_ColumnSortOrder Then
            If m_Column = 0 OrElse m_Column = 4 OrElse m_Column = 2 Then
                Return [String].Compare(DirectCast(x, ListViewItem).SubItems(m_Column).Text, DirectCast(y, ListViewItem).SubItems(m_Column).Text)
            End If

            ' Parsing orders "9" before "10" by value, while a text comparison would put "10"
            ' first.
            Dim FirstSize As Int64 = [Long].Parse(DirectCast(x, ListViewItem).SubItems(m_Column).Text)
            Dim SecondSize As Int64 = [Long].Parse(DirectCast(y, ListViewItem).SubItems(m_Column).Text)
            Return FirstSize.CompareTo(SecondSize)
        End If

        ' In descending order, the String.Compare result is negated, so -1 becomes 1 and equal
        ' text still gives 0.
        If m_Column = 0 OrElse m_Column = 4 OrElse m_Column = 2 Then
            Return -1 * [String].Compare(DirectCast(x, ListViewItem).SubItems(m_Column).Text, DirectCast(y, ListViewItem).SubItems(m_Column).Text)
        End If
        Dim FirstSize1 As Int64 = [Long].Parse(DirectCast(x, ListViewItem).SubItems(m_Column).Text)
        Dim SecondSize1 As Int64 = [Long].Parse(DirectCast(y, ListViewItem).SubItems(m_Column).Text)
        ' Swapping the operands reverses numeric order, so 5 against 7 returns 1 and 5 sorts after
        ' 7.
        Return SecondSize1.CompareTo(FirstSize1)
    End Function
End Class
