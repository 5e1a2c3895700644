Imports System.IO
Imports Jalribex.DifferenceEngine

''' <summary>
''' Shows the differences of a file pair from Compare Directories, at the Preferences level.
''' </summary>
Module DiffView

    ''' <summary>
    ''' One row per line, with its source and destination line numbers; the colour tells the state.
    ''' </summary>
    Public Function TextDiff(ByVal sFile1 As String, ByVal sFile2 As String) As frmDiffResults
        ' Both files are read whole into line arrays, so the span indices the engine returns are
        ' zero-based positions in these arrays, and the rows below index straight into them.
        Dim source() As String = File.ReadAllLines(sFile1)
        Dim dest() As String = File.ReadAllLines(sFile2)
        ' The four strings after the file names become the column headers, each 200 pixels wide,
        ' and every AddRow call below passes its four cells in this same order.
        Dim frm As New frmDiffResults(sFile1, sFile2, "Source Line", "Source", "Destination Line", "Destination")
        ' tDifflevel picks the engine's search, so the same pair can give different rows under
        ' different Preferences; the spans come back in file order.
        For Each span As DiffResultSpan In DiffEngine.ProcessDiff(source, dest, tDifflevel)
            For i As Integer = 0 To span.Length - 1
                Dim s As String = "", d As String = "", sNo As String = "", dNo As String = ""
                ' An added span has no source lines, so its source number and text stay blank and
                ' its SourceIndex is not read.
                If span.Status <> DiffResultSpanStatus.AddDestination Then
                    sNo = CStr(span.SourceIndex + i + 1)
                    s = source(span.SourceIndex + i)
                End If
                ' Likewise a deleted span leaves both destination cells blank.
                If span.Status <> DiffResultSpanStatus.DeleteSource Then
                    dNo = CStr(span.DestIndex + i + 1)
                    d = dest(span.DestIndex + i)
                End If
                ' For Replace both sides are filled, pairing the i-th source line of the run with
                ' the i-th destination line.
                frm.AddRow(span.Status, sNo, s, dNo, d)
            Next
        Next
        ' Show is modeless, so the method returns at once while the form stays open, and the
        ' caller still gets the form.
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' One row per byte range, with its offsets and length.
    ''' </summary>
    Public Function BinaryDiff(ByVal sFile1 As String, ByVal sFile2 As String) As frmDiffResults
        Dim frm As New frmDiffResults(sFile1, sFile2, "Source Offset", "Destination Offset", "Length", "State")
        ' Each byte is one item here, so SourceIndex and DestIndex are zero-based byte offsets.
        For Each span As DiffResultSpan In DiffEngine.ProcessDiff(File.ReadAllBytes(sFile1), File.ReadAllBytes(sFile2), tDifflevel)
            ' One row per span rather than per byte, and the offset that has no meaning for the
            ' status is left blank: an added run of 4 bytes at destination offset 10 gives "",
            ' "10", "4", "AddDestination".
            frm.AddRow(span.Status, If(span.Status = DiffResultSpanStatus.AddDestination, "", CStr(span.SourceIndex)), _
                       If(span.Status = DiffResultSpanStatus.DeleteSource, "", CStr(span.DestIndex)), CStr(span.Length), span.Status.ToString)
        Next
        frm.Show()
        Return frm
    End Function

End Module

Public Class frmDiffResults
    Inherits System.Windows.Forms.Form

    Friend ListView1 As New ListView

    ''' <summary>
    ''' Any number of column headers can follow the two file names, each added 200 pixels wide.
    ''' </summary>
    Public Sub New(ByVal sFile1 As String, ByVal sFile2 As String, ByVal ParamArray columns() As String)
        Text = "Differences: " & sFile1 & " - " & sFile2
        Size = New Size(900, 600)
        ListView1.Dock = DockStyle.Fill
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.GridLines = True
        For Each column As String In columns
            ListView1.Columns.Add(column, 200)
        Next
        Controls.Add(ListView1)
    End Sub

    ''' <summary>
    ''' Unchanged rows stay white; changed are yellow, added green and deleted red.
    ''' </summary>
    Friend Sub AddRow(ByVal status As DiffResultSpanStatus, ByVal ParamArray cells() As String)
        ' The first cell becomes the item text and the rest its subitems, filling the columns left
        ' to right.
        Dim item As New ListViewItem(cells)
        ' The status kept in Tag lets a row's state be read back without parsing the colour or the
        ' cells.
        item.Tag = status
        ' NoChange matches no case, so such rows keep the list's default background.
        Select Case status
            Case DiffResultSpanStatus.Replace
                item.BackColor = Color.Yellow
            Case DiffResultSpanStatus.AddDestination
                item.BackColor = Color.LightGreen
            Case DiffResultSpanStatus.DeleteSource
                item.BackColor = Color.LightSalmon
        End Select
        ListView1.Items.Add(item)
    End Sub
End Class
