' Orders files by byte length, through Compare for non-generic sorts or the shared
' FileSizeComparer. FileNameComparer orders string arrays by element 3 and then by the folder in
' element 4. Folders containing the constructor's text come first.
Imports System.Collections

Public Class FileListComparer
    Implements IComparer
    Private m_FirstFolder As String = String.Empty

    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare

        ' Two Nothing values count as equal; any other pair must both be FileInfo.
        If x Is Nothing AndAlso y Is Nothing Then Return 0

        Return DirectCast(x, System.IO.FileInfo).Length.CompareTo(DirectCast(y, System.IO.FileInfo).Length)
    End Function

    Public Sub New(firstFolder As String)
        m_FirstFolder = firstFolder
    End Sub

    Public Function FileNameComparer(fileInfoA As String(), fileInfoB As String()) As Integer
        ' Entries with the same folder and name are equal.
        If fileInfoA(4) & "\" & fileInfoA(0) = fileInfoB(4) & "\" & fileInfoB(0) Then Return 0
        Dim s As String = fileInfoA(3) & fileInfoA(4).ToLower()
        Dim s1 As String = fileInfoB(3) & fileInfoB(4).ToLower()
        If fileInfoA(3) <> fileInfoB(3) Then Return fileInfoA(3).CompareTo(fileInfoB(3))
        ' The folder is lowercased before the search, so only lowercase text in m_FirstFolder can
        ' match.
        If fileInfoA(4).ToLower().Contains(m_FirstFolder) Then Return -1
        If fileInfoB(4).ToLower().Contains(m_FirstFolder) Then Return 1
        ' Element 3 is equal here, so this compares the lowercased folders; names in element 0 are
        ' not compared.
        Return s.CompareTo(s1)
    End Function

    Public Shared Function FileSizeComparer(fileA As System.IO.FileInfo, fileB As System.IO.FileInfo) As Integer
        Return fileA.Length.CompareTo(fileB.Length)
    End Function
End Class
