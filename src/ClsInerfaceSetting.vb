' Keeps a four-entry recent-files list in the "Recent Files" settings section under keys File1 to
' File4, and mirrors it into the shared MnuRecentData array. SetFileAtTheTopList and RecentFileI
' change the stored list through ReadRecentFiles, then call Set_RecentFile to rebuild the captions
' and visibility. GetRecentFileData and SetRecentFileData copy that array to and from a menu item
' array. Separately, it saves and restores a form's window state and bounds under a section the
' caller names.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class ClsInerfaceSetting

    Structure RecentMnuData
        Dim text As String
        Dim Visible As Boolean
    End Structure
    Public Shared MnuRecentData(4) As RecentMnuData

    ''' <summary>
    ''' Fills RecentFile(1) to RecentFile(4) and leaves slot 0 empty for the caller. The result is
    ''' inverted: False means success, and True means an error was reported and RecentFile was set
    ''' to Nothing.
    ''' </summary>
    Private Shared Function ReadRecentFiles(ByRef RecentFile() As String) As Boolean

        On Error GoTo Handler

        Dim KeyName As String
        ReadRecentFiles = True

        ReDim RecentFile(4)

        Dim i As Short
        For i = 1 To 4
            ' Str puts a leading space before a positive number and LTrim drops it, so i = 1 gives
            ' "File1".
            KeyName = "File" & LTrim(Str(i))
            RecentFile(i) = GetPrivateSetting("Recent Files", KeyName, "")
        Next i

        'Item Seted Is Ok.
        Return False

Handler:
        JalribexError()

        RecentFile = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Returns the stored path for the entry if the file still exists, otherwise "". A missing file
    ''' is reported, removed by shifting later entries up, and the menu data is rebuilt. For
    ''' example, removing entry 2 from A, B, C, D stores A, C, D and an empty File4.
    ''' </summary>
    Public Shared Function RecentFileI(ByRef RecentFileNumber As Integer) As String

        On Error GoTo Handler

        Dim newname As String
        Dim FileName As String
        Dim KeyName As String
        Dim i As Short
        Dim RecentFile(0) As String

        RecentFileI = ""

        KeyName = "File" & LTrim(Str(RecentFileNumber))
        newname = GetPrivateSetting("Recent Files", KeyName, "")
        ReDim RecentFile(0)
        If Not newname = "" Then

            ' Dir returns "" when no normal file matches, which marks the entry as stale.
            FileName = Dir(newname, FileAttribute.Normal)
            If FileName = "" Then
                Cursor.Current = System.Windows.Forms.Cursors.Default
                Dim FileNot As String
                FileNot = "File " & newname & "not Found!"
                MsgBox(FileNot, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, System.Windows.Forms.Application.ProductName)

                ' The shift runs from the removed slot to 4, so a number above 4 rewrites the list
                ' unchanged.
                If ReadRecentFiles(RecentFile) = False Then
                    For i = RecentFileNumber To 4
                        If i = 4 Then
                            RecentFile(i) = ""
                        Else
                            RecentFile(i) = RecentFile(i + 1)
                        End If
                    Next i

                    Dim j As Short
                    For j = 1 To 4
                        KeyName = "File" & LTrim(Str(j))
                        SavePrivateSetting("Recent Files", KeyName, RecentFile(j))
                    Next j
                    Set_RecentFile()
                End If
                Exit Function
            End If
            RecentFileI = newname
        End If

        Exit Function
Handler:

        JalribexError()

    End Function

    ''' <summary>
    ''' Moves LastFileName to entry 1, drops any earlier copy of it, and pushes the others down, so
    ''' entry 4 falls off. Returns False on success and True when the list can't be read or an error
    ''' occurs. A name under five characters returns False and changes nothing.
    ''' </summary>
    Public Shared Function SetFileAtTheTopList(ByVal LastFileName As String) As Boolean

        On Error GoTo Handler

        Dim RecentFile(0) As String
        Dim i As Short
        Dim ItemSet As Boolean
        Dim KeyName As String

        ReDim RecentFile(0)
        If Len(LastFileName) < 5 Then Exit Function

        SetFileAtTheTopList = True

        ItemSet = ReadRecentFiles(RecentFile)
        If ItemSet = True Then Exit Function

        RecentFile(0) = LastFileName

        Dim j As Short
        For i = 1 To 4
            ' Matching ignores case and surrounding spaces. A match is removed by moving later
            ' entries up and blanking slot 4.
            If (RecentFile(i) <> "") And (UCase(Trim(RecentFile(0))) = UCase(Trim(RecentFile(i)))) Then
                For j = i To 3
                    RecentFile(j) = RecentFile(j + 1)
                Next j
                RecentFile(4) = ""
            End If
        Next i

        ' Slot 0 holds the new name, and copying from the bottom up moves each entry before it is
        ' overwritten. Example: A, B, C, D with C reopened becomes A, B, D, empty after the
        ' removal, then C, A, B, D here.
        For i = 1 To 4
            RecentFile(5 - (i)) = RecentFile(4 - (i))
        Next i
        For i = 1 To 4
            KeyName = "File" & LTrim(Str(i))
            SavePrivateSetting("Recent Files", KeyName, RecentFile(i))
        Next i
        Set_RecentFile()

        SetFileAtTheTopList = False
        Exit Function

' Returns the True set earlier and hides every menu entry.
Handler:

        JalribexError()

        For i = 0 To 4
            MnuRecentData(i).Visible = False
        Next i

        Exit Function

    End Function

    ''' <summary>
    ''' Hides every slot, then gives each non-empty entry i the caption "i path" and shows it. Paths
    ''' of 50 or more characters are shortened to "..." plus the part from the last separator on.
    ''' </summary>
    Public Shared Sub Set_RecentFile()
        On Error GoTo Handler

        Dim i As Short
        Dim newname As String
        Dim FileName As String
        Dim j As Short
        Dim KeyName As String
        Dim Str2 As String
        Dim RecentFile(0) As String
        Dim RecentFileCaption As String

        For i = 0 To 4
            MnuRecentData(i).Visible = False
        Next i

        If ReadRecentFiles(RecentFile) = True Then Exit Sub

        For i = 1 To 4
            If RecentFile(i) <> "" Then
                If Len(RecentFile(i)) < 50 Then
                    RecentFile(i) = RecentFile(i)
                Else
                    newname = RecentFile(i)
                    ' Scans backwards for the last backslash, or the platform's separator. A long
                    ' path with neither makes Mid's start 0, which raises and ends in the handler
                    ' with every entry hidden.
                    For j = 1 To Len(newname)
                        Str2 = Mid(newname, Len(newname) - j + 1, 1)
                        If Str2 = "\" Or Str2 = IO.Path.DirectorySeparatorChar Then
                            Exit For
                        End If
                    Next j
                    ' FileName is the prefix up to and including the separator, and KeyName runs
                    ' from the separator to the end. Example: a 60-character path with its last
                    ' backslash at position 50 stops at j = 11, so KeyName is the final 11
                    ' characters, starting with the backslash.
                    FileName = Left(newname, Len(newname) - j + 1)
                    KeyName = Mid(newname, Len(newname) - j + 1, Len(newname) - Len(FileName) + 1)
                    RecentFile(i) = "..." & KeyName
                End If
                RecentFileCaption = LTrim(Str(i)) & " " & RecentFile(i)
                MnuRecentData(i).text = RecentFileCaption
                MnuRecentData(i).Visible = True
            End If
        Next i

        ' Slot 0 is shown only when at least one entry is visible.
        For i = 1 To 4
            If MnuRecentData(i).Visible = True Then
                MnuRecentData(0).Visible = True
                Exit Sub
            End If
        Next i

        Exit Sub
Handler:

        JalribexError()

        For i = 0 To 4
            MnuRecentData(i).Visible = False
        Next i

        Exit Sub
    End Sub

    ''' <summary>
    ''' Slot 0's visibility goes to MDIJalribex._MnuRecentFile_0 rather than to MnuRecentFile(0).
    ''' </summary>
    Public Shared Sub GetRecentFileData(ByVal MnuRecentFile As ToolStripMenuItemArray)
        Dim i As Short
        For i = 1 To 4
            MnuRecentFile(i).Text = MnuRecentData(i).text
            MnuRecentFile(i).Visible = MnuRecentData(i).Visible
        Next i
        MDIJalribex._MnuRecentFile_0.Visible = MnuRecentData(0).Visible
    End Sub

    Public Shared Sub SetRecentFileData(ByVal MnuRecentFile As ToolStripMenuItemArray)
        Dim i As Short
        For i = 1 To 4
            MnuRecentData(i).text = MnuRecentFile.Item(i).Text
            MnuRecentData(i).Visible = MnuRecentFile.Item(i).Visible
        Next i
    End Sub

    ''' <summary>
    ''' Nothing is saved for a minimized form. Bounds are saved only in the normal state, so a
    ''' maximized form keeps its last normal bounds.
    ''' </summary>
    Public Shared Sub SaveFormSetting(ByRef ObjFrm As System.Windows.Forms.Form, ByVal StrSection As String)
        With ObjFrm
            If Not .WindowState = FormWindowState.Minimized Then
                SavePrivateSetting(StrSection, "WindowState", .WindowState)
                If Not .WindowState = FormWindowState.Maximized Then
                    SavePrivateSetting(StrSection, "MainLeft", .Left)
                    SavePrivateSetting(StrSection, "MainTop", .Top)
                    SavePrivateSetting(StrSection, "MainWidth", .Width)
                    SavePrivateSetting(StrSection, "MainHeight", .Height)
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' With no stored state the form opens maximized, and missing bounds fall back to the form's
    ''' current values. Option Strict Off lets stored values convert implicitly.
    ''' </summary>
    Public Shared Sub GetFormSetting(ByRef ObjFrm As System.Windows.Forms.Form, ByVal StrSection As String)
        With ObjFrm
            .WindowState = GetPrivateSetting(StrSection, "WindowState", System.Windows.Forms.FormWindowState.Maximized)
            If Not .WindowState = FormWindowState.Maximized Then
                .Left = GetPrivateSetting(StrSection, "MainLeft", .Left)
                .Top = GetPrivateSetting(StrSection, "MainTop", .Top)
                .Width = GetPrivateSetting(StrSection, "MainWidth", .Width)
                .Height = GetPrivateSetting(StrSection, "MainHeight", .Height)
            End If
        End With
    End Sub
End Class
