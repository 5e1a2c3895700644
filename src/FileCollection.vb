' Holds ClsFiles items in a list that callers can read but only code in the same assembly can
' change, and tracks a current position in it. Add and AddAt skip items already present, so these
' methods never store an item twice. A newly added item becomes current, and so does an item AddAt
' finds already present. Remove makes the last item current. The CurrentIndex getter pulls any
' out-of-range value back to the last index, or to -1 when the list is empty.
Option Explicit On 
Option Strict On

Imports System.Collections.ObjectModel
Imports System.Collections.Generic

''' <summary>
''' A collection of ClsFiles.
''' </summary>
Public Class FileCollection
    Inherits ReadOnlyCollection(Of ClsFiles)

    Private m_currentindex As Integer = -1

    Friend Sub New()
        MyBase.New(New List(Of ClsFiles)())
    End Sub

    Default Public Shadows ReadOnly Property Item(index As Integer) As ClsFiles
        Get
            Return Items(index)
        End Get
    End Property

    ''' <summary>
    ''' Returns the existing position for a duplicate without moving the current index.
    ''' </summary>
    Friend Function Add(content As ClsFiles) As Integer
        If Contains(content) Then
            Return IndexOf(content)
        End If

        Items.Add(content)
        m_currentindex = Count - 1
        Return Count - 1
    End Function
    Friend Sub AddAt(content As ClsFiles, index As Integer)
        If index >= 0 Then
            ' AddAt only inserts before an existing item, so it can never append: with 3 items,
            ' index 3 is ignored.
            If index > Items.Count - 1 Then
                Return
            End If
            If Contains(content) Then
                m_currentindex = IndexOf(content)
                Return
            End If
            Items.Insert(index, content)
            m_currentindex = index
        End If
    End Sub

    Public Shadows Function Contains(content As ClsFiles) As Boolean
        Return Items.Contains(content)
    End Function

    Public Shadows ReadOnly Property Count() As Integer
        Get
            Return MyBase.Count
        End Get
    End Property
    Public Shadows Function IndexOf(content As ClsFiles) As Integer
        If Not Contains(content) Then
            Return -1
        End If

        Return Items.IndexOf(content)
    End Function

    Friend Sub Remove(content As ClsFiles)
        If Not Contains(content) Then
            Return
        End If
        Items.Remove(content)
        ' After a removal the current index points at the new last item, so removing one of 4
        ' items leaves 2.
        m_currentindex = Items.Count - 1
    End Sub
    Public Property CurrentIndex() As Integer
        Get
            If m_currentindex < 0 OrElse m_currentindex > Items.Count - 1 Then
                m_currentindex = Items.Count - 1
            End If
            Return m_currentindex
        End Get
        Set
            ' Any value is stored, and the getter corrects it on the next read.
            m_currentindex = value
        End Set
    End Property

    Friend Sub clear()
        ' m_currentindex is left as it was, and CurrentIndex then reads -1 because the list is
        ' empty.
        Items.Clear()
    End Sub
End Class
