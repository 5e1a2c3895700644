' Holds the shared state and helpers for finding repeated code blocks across a set of source
' files, plus settings, progress, error and splash helpers for the main window. FindDuplicatCode
' drives the analysis. Files gathered by AddFile into StreamFiles are loaded, and each file's
' code-only lines are hashed in windows of NLinesInBlockText lines. CompareSelfStream and
' CompareTwoStreams then look for equal runs, which AddCopyofTextBlock stores in
' RepatedCodeTextBlocks as text plus "file,start,end" locations. OverlappedCode reads those
' records to skip pairs already covered, so runs found earlier shape later matches. Afterwards
' each location is marked in its file's HTML and result lines, while updatemenu and UpdateCounters
' keep menus, the progress bar and blnCanceled in step.
Option Strict Off
Option Explicit On

Imports Jalribex.DifferenceEngine
Imports System.Runtime.InteropServices
Imports System.IO
Imports ColorCode

Module Jalribex_global

    ''' <summary>
    ''' Main form that every UI helper in this module writes to; it must be set before updatemenu,
    ''' UpdateCounters, JalribexError or FindDuplicatCode run.
    ''' </summary>
    Public MDIJalribex As MainJALRIBEX

    ''' <summary>
    ''' Serves both as the hashing window size and as the minimum run length, in code-only lines,
    ''' that a match must reach to be recorded.
    ''' </summary>
    Public NLinesInBlockText As Integer
    Public BlnIncludeComments As Boolean
    Public BlnMatchCase As Boolean
    Public StrFileExtensions As String
    Public NMaxNoOfFile As Integer
    Public BlnIncludeDesignerFile As Boolean
    Public BlnIncludeSubFolder As Boolean
    Public BlnIncludeSubFolder_Diff As Boolean
    Public BlnBinary As Boolean
    Public tDifflevel As DiffEngineLevel

    ''' <summary>
    ''' Selects which counter UpdateCounters uses as the progress maximum.
    ''' </summary>
    Public ActionMode As ActionModeList
    ''' <summary>
    ''' While True, updatemenu disables the find-duplicate and file-list commands and shows the
    ''' progress bar and cancel items.
    ''' </summary>
    Public BlnProcessMode As Boolean
    Public Enum ActionModeList
        FindDuplicateCode = 0
        CompareDirectories = 1
        FindDuplicateFile = 2
    End Enum

    Public m_solution As ClsSolution
    ''' <summary>
    ''' Number of leading StreamFiles entries an analysis covers; files past it are neither read nor
    ''' compared.
    ''' </summary>
    Public NTargtMaxNoOfFile As Integer
    ''' <summary>
    ''' Count of used slots in RepatedCodeTextBlocks. The array grows one slot at a time with ReDim
    ''' Preserve, so the count and the array must change together.
    ''' </summary>
    Public NRepatedCodeTextBlocks As Integer
    Public RepatedCodeTextBlocks() As TypeRepatedCodeTextBlocks
    ''' <summary>
    ''' A repeated block: its text, and each place it stands as "file,start,end".
    ''' </summary>
    Public Structure TypeRepatedCodeTextBlocks
        Dim TextStream As String
        Dim StreamLocation As System.Collections.Specialized.StringCollection
    End Structure
    ''' <summary>
    ''' Files queued by AddFile. A file's index here is the file number written into location
    ''' strings and passed to the compare routines.
    ''' </summary>
    Public StreamFiles As FileCollection

    Public Classes() As ClsClasses
    Public SubPrograms() As ClsSubProgrames

    'Solution Globl variables
    Public tbSolutionFilePath As String

    ''' <summary>
    ''' Once True, UpdateCounters returns True and the analysis loops stop. FindDuplicatCode clears
    ''' it at the start of each run.
    ''' </summary>
    Public blnCanceled As Boolean
    Public TotalProjects As Integer
    Public TotalClasses As Integer
    Public TotalSubprograms As Integer

    'prog analyzer
    Public CurrentProject As Integer
    ''' <summary>
    ''' Used as the loop variable of every phase in FindDuplicatCode, so after a run it holds
    ''' whatever the last loop left.
    ''' </summary>
    Public Currentfile As Integer
    Public CurrentClass As Integer
    Public CurrentSubprogram As Integer

    ''' <summary>
    ''' Shown by JalribexError in its file-error messages.
    ''' </summary>
    Public filename As String

    Public StrTextInf As String = ""

    'Find Duplicated Files
    Public minFileSize As Long = 0
    ''' <summary>
    ''' Starts at Long.MaxValue, so there is no upper size bound until one is set.
    ''' </summary>
    Public maxFileSize As Long = Long.MaxValue
    Public minFileSizeUnit As Integer = 1
    Public maxFileSizeUnit As Integer = 1

    'Directory Faxility
    Public mFolderFileList As List(Of FolderFileInfo)
    Public sFolder As String
    Public dFolder As String
    Public StrFileExtensions_DuplicateFile As String

    Public alFiles As New List(Of String())(12)
    Public m_Path As New List(Of String)


    ''' <summary>
    ''' Progress maximum used by UpdateCounters in FindDuplicateFile mode.
    ''' </summary>
    Public m_FilesFound As Integer = 0


    Public firstFolder As String

    'Reg Star page analyzer
    Public ProfessionalEdition As Boolean

    ''' <summary>
    ''' The HWND_ values are the special insert-after handles SetWindowPos accepts; only
    ''' HWND_TOPMOST is used here.
    ''' </summary>
    Public Const HWND_NOTOPMOST As Integer = -2
    Public Const HWND_TOP As Integer = 0
    Public Const HWND_TOPMOST As Integer = -1
    Public Const SWP_NOSIZE As UInteger = &H1
    Public Const SWP_NOMOVE As UInteger = &H2
    ''' <summary>
    ''' Equals 3. With these flags SetWindowPos keeps the window's size and position and changes
    ''' only its z-order, so the zero coordinates passed alongside are ignored.
    ''' </summary>
    Public Const TOPMOST_FLAGS As UInteger = (SWP_NOMOVE Or SWP_NOSIZE)
    Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As UInteger) As Boolean

    Public StrProductLicensed As String = ""
    Public StrProductID As String = ""

    'Verify Visual studio.net Solution version
    Public Sub VerifyVersion(ByVal version As Double)
        ' GetVersion gives 0 when the header holds no "Format Version" line; any version found is
        ' accepted.
        If version = 0 Then
            Err.Raise(vbObjectError + 1, "VerifyVersion", "The file is not a Visual Studio solution: no Format Version header was found.")
        End If
    End Sub

    ''' <summary>
    ''' Returns the number after the solution header, or 0 when no header is found. Only up to three
    ''' lines are read: the counter reaches 3 after the third non-matching line and the loop exits.
    ''' </summary>
    Public Function GetVersion(ByVal FileName As String) As Double
        Dim innerLoopCount As Integer
        Dim line As String
        Dim Version As Double

        ' A missing file throws here, before the Try, so there is nothing yet to close.
        Dim stmReader As System.IO.FileStream = New System.IO.FileStream(FileName, IO.FileMode.Open)
        Dim sr As StreamReader = New StreamReader(stmReader)
        Try
            Do While sr.EndOfStream() = False
                line = sr.ReadLine()
                If Trim(line).StartsWith("Microsoft Visual Studio Solution File, Format Version") Then
                    ' The header text is 53 characters long, so Substring(54) skips it and the
                    ' space after it. The offset is taken on the untrimmed line, so it holds only
                    ' when the header starts at column 0. Parsing with en-US expects a dot decimal
                    ' separator whatever the user's culture is.
                    Version = Double.Parse(line.Substring(54), System.Globalization.CultureInfo.GetCultureInfo("en-US"))
                    Exit Do
                End If
                innerLoopCount = innerLoopCount + 1
                If innerLoopCount > 2 Then
                    Exit Do
                End If
            Loop
        Finally
            sr.Close()
            stmReader.Close()
        End Try
        Return Version
    End Function

    ''' <summary>
    ''' Maps a file extension to a ColorCode language and returns the colorized line as an inline
    ''' HTML fragment. Extensions not listed come back as the original text, uncolorized.
    ''' </summary>
    Function CodeHighlight(ByVal TxtLine As String, ByVal StrFileExtension As String) As String
        Dim result As String
        Dim lang As ILanguage
        Dim formatter = New CodeColorizer()
        Select Case LCase(StrFileExtension)
            Case ".vb", ".bas", ".frm", ".cls"
                lang = Languages.VbDotNet
            Case ".cs"
                lang = Languages.CSharp
            Case ".vc", ".hxx", ".cxx", ".h"
                lang = Languages.Cpp
            Case ".php"
                lang = Languages.Php
            Case ".ashx"
                lang = Languages.Ashx

            Case ".asax"
                lang = Languages.Asax

            Case ".aspx"
                lang = Languages.Aspx

            Case ".aspx.cs"
                lang = Languages.AspxCs

            Case ".aspx.vb"
                lang = Languages.AspxVb

            Case ".html"
                lang = Languages.Html

            Case ".xml"
                lang = Languages.Xml

            Case ".css"
                lang = Languages.Css

            Case ".ps1"
                lang = Languages.PowerShell

            Case ".js"
                lang = Languages.JavaScript

            Case ".java"
                lang = Languages.Java

            Case Else
                Return TxtLine

        End Select
        result = formatter.Colorize(TxtLine, lang)
        ' Removing the wrapper div, the pre tags and the line breaks leaves a fragment that can
        ' sit inside one line of the caller's HTML.
        result = result.Replace("<div style=""color:Black;background-color:White;""><pre>", "")
        result = result.Replace("</pre></div>", "")
        result = result.Replace(vbCrLf, "")

        Return result
    End Function

    Function FileID(ByVal FileName As String) As Integer
        Dim CFile As Integer
        ' Returns 0 both for the first file and when no name matches. Full paths are compared,
        ' so a name joined with backslashes matches the same file joined with the platform's
        ' separator.
        For CFile = 0 To StreamFiles.Count - 1
            If Path.GetFullPath(FileName) = Path.GetFullPath(StreamFiles(CFile).Name) Then
                FileID = CFile
                Exit For
            End If
        Next CFile
    End Function

    ''' <summary>
    ''' Runs the whole duplicate search over at most NTargtMaxNoOfFile files: reset, read, hash plus
    ''' self-compare, pairwise compare, then marking of every recorded location in each file's HTML
    ''' and result arrays.
    ''' </summary>
    Public Sub FindDuplicatCode()
        Dim tt As String
        Dim tta() As String
        Const CodeBlocks = "<span style='background-color: #C0C0C0' title = 'Find Duplicate Code'>"
        Dim CCodeBlock1, CLineCount, CLine, tCBlineF, tCBlineT, CStrLocation, tCcodeBlock As Integer
        Dim tbuff() As String

        On Error GoTo RFerror

        ' With no files there is nothing to compare, and the UI is left untouched.
        If StreamFiles.Count < 1 Then Exit Sub

        blnCanceled = False
        MDIJalribex.UseWaitCursor = True

        'compare streams
        MDIJalribex.ToolStripStatusLabel1.Text = "Preparing Duplicate Data"

        ' Open documents, output rows and task rows refer to the previous results, so they are
        ' cleared before RepatedCodeTextBlocks is reset.
        Call MDIJalribex.CloseAllDocuments()
        MDIJalribex.m_outputWindow.ListView1.Items.Clear()
        MDIJalribex.m_taskList.ListView1.Items.Clear()
        ActionMode = ActionModeList.FindDuplicateCode
        BlnProcessMode = True
        updatemenu()
        NRepatedCodeTextBlocks = 0
        RepatedCodeTextBlocks = Nothing

        NTargtMaxNoOfFile = StreamFiles.Count
        ' In the professional edition the cap is the user setting, with a notice; otherwise it is
        ' fixed at 30 files, with no notice.
        If ProfessionalEdition Then
            If NTargtMaxNoOfFile > NMaxNoOfFile Then
                tt = "To save computer resources and to speed analysis time, the maximum number of files to be analyzed is " & NMaxNoOfFile & " files."
                tt = tt & vbCrLf & "You can change the maximum number of files to be analyzed from Option – Preferences Menu."
                MsgBox(tt, MsgBoxStyle.OkOnly, "Maximum Number of Files")
                NTargtMaxNoOfFile = NMaxNoOfFile
            End If
        Else
            If NTargtMaxNoOfFile > 30 Then
                NTargtMaxNoOfFile = 30
            End If
        End If

        MDIJalribex.ToolStripStatusLabel1.Text = "Reading Files"
        ' Only files whose FindDuplicatCode flag is set are loaded. The later phases test the same
        ' flag, so unflagged files are skipped throughout.
        For Currentfile = 0 To NTargtMaxNoOfFile - 1
            StreamFiles(Currentfile).NCodeTextBlocks = 0
            If UpdateCounters(Currentfile + 1) Then
                Exit For
            End If
            If StreamFiles(Currentfile).FindDuplicatCode Then
                StreamFiles(Currentfile).loadfile()
            End If
        Next

        MDIJalribex.ToolStripStatusLabel1.Text = "Finding Duplicate Code - Phase (1/2)"
        For Currentfile = 0 To NTargtMaxNoOfFile - 1
            If UpdateCounters(Currentfile + 1) Then
                Exit For
            End If
            ' At least NLinesInBlockText code-only lines are needed for even one window to exist.
            If StreamFiles(Currentfile).FindDuplicatCode And StreamFiles(Currentfile).CodeOnlyStream.Count >= NLinesInBlockText Then

                'Prepare the stream hash code
                'Compare the blocks inside the same stream.
                For CLine = 0 To StreamFiles(Currentfile).CodeOnlyStream.Count - NLinesInBlockText
                    tt = ""
                    For CLineCount = 0 To NLinesInBlockText - 1
                        tt = tt + StreamFiles(Currentfile).CodeOnlyStream(CLine + CLineCount)
                    Next
                    StreamFiles(Currentfile).CodeOnlyHash.Add(tt.GetHashCode)

                Next

                'Compare the stream with itself
                CompareSelfStream(Currentfile, StreamFiles(Currentfile).CodeOnlyStream, StreamFiles(Currentfile).CodeOnlyHash)
                System.Windows.Forms.Application.DoEvents()

            End If
        Next

        MDIJalribex.ToolStripStatusLabel1.Text = "Finding Duplicate Code - Phase (2/2)"
        ' Stops one file early because the last file has no later partner. Each pair is compared
        ' once, with the lower index first.
        For Currentfile = 0 To NTargtMaxNoOfFile - 1 - 1

            If UpdateCounters(Currentfile + 1) Then
                Exit For
            End If

            If StreamFiles(Currentfile).FindDuplicatCode And StreamFiles(Currentfile).CodeOnlyStream.Count >= NLinesInBlockText Then


                'Compare Stream with all the following streams
                For CCodeBlock1 = Currentfile + 1 To NTargtMaxNoOfFile - 1

                    If StreamFiles(CCodeBlock1).FindDuplicatCode And StreamFiles(CCodeBlock1).CodeOnlyStream.Count >= NLinesInBlockText Then
                        CompareTwoStreams(Currentfile, CCodeBlock1, StreamFiles(Currentfile).CodeOnlyStream, StreamFiles(CCodeBlock1).CodeOnlyStream, StreamFiles(Currentfile).CodeOnlyHash, StreamFiles(CCodeBlock1).CodeOnlyHash)

                    End If
                Next
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

        ReDim tbuff(0)

        ' Marks every recorded location: each code-only line in the range gets a result tag, a
        ' clickable line number and a grey highlight.
        For CCodeBlock1 = 0 To NRepatedCodeTextBlocks - 1
            If UpdateCounters(-1) Then
                Exit For
            End If
            tbuff(0) = ","
            For Each tt In RepatedCodeTextBlocks(CCodeBlock1).StreamLocation
                tta = tt.Split(tbuff, System.StringSplitOptions.RemoveEmptyEntries)
                If tta.Length = 3 Then
                    CStrLocation = CInt(tta(0))
                    tCBlineF = CInt(tta(1))
                    tCBlineT = CInt(tta(2))
                    For CLine = tCBlineF To tCBlineT
                        ' CodeOnlyLineNo maps a code-only index to a line number that is treated
                        ' as 1-based, hence the -1 when indexing AnalyzeResults and HtmlStream.
                        tCcodeBlock = StreamFiles(CStrLocation).CodeOnlyLineNo(CLine)
                        If Not (StreamFiles(CStrLocation).AnalyzeResults(tCcodeBlock - 1).Contains("[CodeBlock]" & tt)) Then
                            StreamFiles(CStrLocation).AnalyzeResults(tCcodeBlock - 1) &= "[CodeBlock]" & tt
                        End If
                        ' Str adds a leading space to non-negative numbers, hence the Trim. Once a
                        ' line's number span has been rewritten, the original pattern is gone, so
                        ' a line inside several blocks keeps the link of the first block
                        ' processed. The onClick passes the file, the block start, the block index
                        ' and the line's offset within the block.
                        StreamFiles(CStrLocation).HtmlStream(tCcodeBlock - 1) = StreamFiles(CStrLocation).HtmlStream(tCcodeBlock - 1).Replace("<span style='color: #2B91AF;'>" & Trim(Str(tCcodeBlock)) & "</span> ", "<span style='color: #2B91AF;'' id='" & Trim(Str(tCcodeBlock)) & "'><a href='#" & Trim(Str(tCcodeBlock)) & "' onClick='window.external.ViewResults(" & CStrLocation & "," & tCBlineF & "," & CCodeBlock1 & "," & CLine - tCBlineF & ")'>" & Trim(Str(tCcodeBlock)) & "</a></span> ")
                        ' The grey wrapper is added only once, even when a line lies in several
                        ' blocks.
                        If Not StreamFiles(CStrLocation).HtmlStream(tCcodeBlock - 1).Contains(CodeBlocks) Then
                            StreamFiles(CStrLocation).HtmlStream(tCcodeBlock - 1) = CodeBlocks & StreamFiles(CStrLocation).HtmlStream(tCcodeBlock - 1) & "</span>"
                        End If
                    Next
                    ' Counts the lines of each location, so a line covered by two blocks is
                    ' counted twice.
                    StreamFiles(CStrLocation).NCodeTextBlocks = StreamFiles(CStrLocation).NCodeTextBlocks + tCBlineT - tCBlineF + 1
                End If
            Next
        Next

        ' UpdateCounters(-1) returns True only after a cancel, and in that case the partial
        ' results are discarded.
        If UpdateCounters(-1) Then
            NRepatedCodeTextBlocks = 0
            RepatedCodeTextBlocks = Nothing
        End If
        BlnProcessMode = False
        MDIJalribex.m_outputWindow.LoadListTable_FileStatics()

        'Update the task List window

        MDIJalribex.m_taskList.LoadListTable_DuplicatedBlocks()

        updatemenu()
        MDIJalribex.m_taskList.Show(MDIJalribex.dockPanel)

        MDIJalribex.UseWaitCursor = False
        Exit Sub

' JalribexError reports the error and clears the wait cursor; resetting BlnProcessMode lets
' updatemenu re-enable the commands.
RFerror:

        Call JalribexError()
        BlnProcessMode = False
        updatemenu()

    End Sub


    ''' <summary>
    ''' Finds equal runs between two files. For each window start in the first stream, candidate
    ''' starts in the second stream whose hashes match are extended line by line. Runs of at least
    ''' NLinesInBlockText lines are recorded, and starts already inside a run just examined are
    ''' skipped.
    ''' </summary>
    Public Sub CompareTwoStreams(ByVal ICurrentfile As Integer, ByVal ICurrentfile1 As Integer, ByVal CodeOnlyStream As System.Collections.Specialized.StringCollection, ByVal CodeOnlyStream1 As System.Collections.Specialized.StringCollection, ByVal CodeOnlyHash As List(Of Integer), ByVal CodeOnlyHash1 As List(Of Integer))
        Dim CCodeBlock1, CCodeBlock2, CLine, tCodeTextEndOK, tStart1, CCode As Integer
        Dim tCopyTextStream As String

        On Error GoTo RFerror
        'compare streams
        For CCodeBlock1 = 0 To CodeOnlyStream.Count - NLinesInBlockText

            'Initial the tStart1 before the first line, so a run may start at line 0
            tStart1 = -1

            'Compare Stream with all the following streams
            For CCodeBlock2 = 0 To CodeOnlyStream1.Count - NLinesInBlockText

                'CompareTextLine with all the current stream line from ccodeblock1 to cline2

                If CodeOnlyHash(CCodeBlock1) = CodeOnlyHash1(CCodeBlock2) AndAlso CCodeBlock2 > tStart1 AndAlso OverlappedCode(ICurrentfile, CCodeBlock1, ICurrentfile1, CCodeBlock2) Then

                    ' Last offset that is valid in both streams. Example with N=3: the first
                    ' stream has 10 lines and CCodeBlock1 is 6, giving 3; the second has 20 lines
                    ' and CCodeBlock2 is 5, giving 14; the smaller value, 3, is kept.
                    tCodeTextEndOK = CodeOnlyStream.Count - 1 - CCodeBlock1
                    If tCodeTextEndOK > CodeOnlyStream1.Count - 1 - CCodeBlock2 Then tCodeTextEndOK = CodeOnlyStream1.Count - 1 - CCodeBlock2
                    For CLine = 0 To tCodeTextEndOK + 1
                        ' Past the last line of either stream the run ends as at a differing line.
                        If CLine > tCodeTextEndOK OrElse CodeOnlyStream(CCodeBlock1 + CLine) <> CodeOnlyStream1(CCodeBlock2 + CLine) Then
                            ' Shorter runs, including hash matches whose text differs at once, are
                            ' dropped.
                            If CLine >= NLinesInBlockText Then
                                tCopyTextStream = ""
                                For CCode = CCodeBlock1 To CCodeBlock1 + CLine - 1
                                    ' Joined with vbLf. AddCopyofTextBlock uses this text as the
                                    ' key that groups identical blocks.
                                    tCopyTextStream = tCopyTextStream & CodeOnlyStream(CCode) & vbLf
                                Next
                                AddCopyofTextBlock(tCopyTextStream, ICurrentfile, CCodeBlock1, CCodeBlock1 + CLine - 1, ICurrentfile1, CCodeBlock2, CCodeBlock2 + CLine - 1)
                            End If
                            ' Later starts in the second stream that fall inside the run just
                            ' examined are skipped for this CCodeBlock1.
                            tStart1 = CCodeBlock2 + CLine
                            Exit For
                        End If
                    Next
                End If
            Next
        Next
        Exit Sub
RFerror:
        Call JalribexError()

    End Sub

    ''' <summary>
    ''' Same run search as CompareTwoStreams, within one file. The second start begins
    ''' NLinesInBlockText lines after the first, and tStart1 only skips starts once a run has been
    ''' examined.
    ''' </summary>
    Public Sub CompareSelfStream(ByVal ICurrentfile As Integer, ByVal CodeOnlyStream As System.Collections.Specialized.StringCollection, ByVal CodeOnlyHash As List(Of Integer))
        Dim CCodeBlock1, CCodeBlock2, CLine, tCodeTextEndOK, tStart1, CCode As Integer
        Dim tCopyTextStream As String
        On Error GoTo RFerror

        'compare streams
        For CCodeBlock1 = 0 To CodeOnlyStream.Count - NLinesInBlockText

            'Initial the tStart1
            tStart1 = 0

            'Compare Stream with all the following streams
            For CCodeBlock2 = CCodeBlock1 + NLinesInBlockText To CodeOnlyStream.Count - NLinesInBlockText

                'CompareTextLine with all the current stream line from ccodeblock1 to cline2

                If CodeOnlyHash(CCodeBlock1) = CodeOnlyHash(CCodeBlock2) AndAlso CCodeBlock2 > tStart1 AndAlso OverlappedCode(ICurrentfile, CCodeBlock1, ICurrentfile, CCodeBlock2) Then

                    ' Last offset valid for both starts; the second start is later, so its tail is
                    ' the limit.
                    tCodeTextEndOK = CodeOnlyStream.Count - 1 - CCodeBlock1
                    If tCodeTextEndOK > CodeOnlyStream.Count - 1 - CCodeBlock2 Then tCodeTextEndOK = CodeOnlyStream.Count - 1 - CCodeBlock2
                    For CLine = 0 To tCodeTextEndOK + 1
                        If CLine > tCodeTextEndOK OrElse CodeOnlyStream(CCodeBlock1 + CLine) <> CodeOnlyStream(CCodeBlock2 + CLine) Then
                            If CLine >= NLinesInBlockText Then
                                tCopyTextStream = ""
                                For CCode = CCodeBlock1 To CCodeBlock1 + CLine - 1
                                    tCopyTextStream = tCopyTextStream & CodeOnlyStream(CCode) & vbLf
                                Next
                                AddCopyofTextBlock(tCopyTextStream, ICurrentfile, CCodeBlock1, CCodeBlock1 + CLine - 1, ICurrentfile, CCodeBlock2, CCodeBlock2 + CLine - 1)
                            End If
                            tStart1 = CCodeBlock2 + CLine
                            Exit For
                        End If
                    Next
                End If
            Next
        Next
        Exit Sub
RFerror:
        Call JalribexError()
    End Sub

    ''' <summary>
    ''' Returns False when both starts fall inside recorded location ranges, so pairs already
    ''' covered by an earlier, longer run are not reported again. Returns True otherwise.
    ''' </summary>
    Private Function OverlappedCode(ByVal ICurrentfile As Integer, ByVal ICodeTextStart As Integer, ByVal ICurrentfile1 As Integer, ByVal ICodeTextStart1 As Integer) As Boolean

        Dim CCode As Integer
        Dim FirstCodefound As Boolean
        Dim SecondCodeFound As Boolean
        Dim tt() As String
        Dim tt1 As String
        Dim tStdIcurrentfile, tCodeEnd, tCodeStart As Integer
        Dim tbuff(0) As String

        On Error GoTo RFerror
        FirstCodefound = False
        SecondCodeFound = False

        For CCode = 0 To NRepatedCodeTextBlocks - 1
            tbuff(0) = ","
            For Each tt1 In RepatedCodeTextBlocks(CCode).StreamLocation
                tt = tt1.Split(tbuff, System.StringSplitOptions.RemoveEmptyEntries)
                If tt.Length = 3 Then
                    tStdIcurrentfile = CInt(tt(0))
                    tCodeStart = CInt(tt(1))
                    tCodeEnd = CInt(tt(2))
                    If ICurrentfile = tStdIcurrentfile And ICodeTextStart >= tCodeStart And ICodeTextStart <= tCodeEnd Then
                        FirstCodefound = True
                    End If
                    If ICurrentfile1 = tStdIcurrentfile And ICodeTextStart1 >= tCodeStart And ICodeTextStart1 <= tCodeEnd Then
                        SecondCodeFound = True
                    End If
                End If
            Next
            ' The two flags are not reset between blocks, so they may be set by different blocks
            ' before this test becomes true.
            If FirstCodefound And SecondCodeFound Then
                Return False
            End If
        Next
        Return True
RFerror:
        Call JalribexError()

    End Function

    ''' <summary>
    ''' Groups identical text: a block whose text is already recorded gains any new location
    ''' strings, and new text gets a new slot holding both locations.
    ''' </summary>
    Private Sub AddCopyofTextBlock(ByVal CopyTextStream As String, ByVal ICurrentfile As Integer, ByVal ICodeTextStart As Integer, ByVal ICodeTextEnd As Integer, ByVal ICurrentfile1 As Integer, ByVal ICodeTextStart1 As Integer, ByVal ICodeTextEnd1 As Integer)
        Dim CCodeBlock As Integer
        On Error GoTo RFerror

        For CCodeBlock = 0 To NRepatedCodeTextBlocks - 1
            If RepatedCodeTextBlocks(CCodeBlock).TextStream = CopyTextStream Then
                ' Contains on the StringCollection prevents the same location string being added
                ' twice.
                If Not RepatedCodeTextBlocks(CCodeBlock).StreamLocation.Contains(CStr(ICurrentfile) & "," & CStr(ICodeTextStart) & "," & CStr(ICodeTextEnd)) Then
                    RepatedCodeTextBlocks(CCodeBlock).StreamLocation.Add(CStr(ICurrentfile) & "," & CStr(ICodeTextStart) & "," & CStr(ICodeTextEnd))
                End If
                If Not RepatedCodeTextBlocks(CCodeBlock).StreamLocation.Contains(CStr(ICurrentfile1) & "," & CStr(ICodeTextStart1) & "," & CStr(ICodeTextEnd1)) Then
                    RepatedCodeTextBlocks(CCodeBlock).StreamLocation.Add(CStr(ICurrentfile1) & "," & CStr(ICodeTextStart1) & "," & CStr(ICodeTextEnd1))
                End If
                Exit Sub
            End If
        Next
        NRepatedCodeTextBlocks = NRepatedCodeTextBlocks + 1
        ReDim Preserve RepatedCodeTextBlocks(NRepatedCodeTextBlocks - 1)
        RepatedCodeTextBlocks(NRepatedCodeTextBlocks - 1).TextStream = CopyTextStream
        RepatedCodeTextBlocks(NRepatedCodeTextBlocks - 1).StreamLocation = New System.Collections.Specialized.StringCollection
        ' After the loop ends, CCodeBlock equals the old count, which is the index of the slot
        ' just added; with 2 blocks, for example, the new slot is index 2.
        RepatedCodeTextBlocks(CCodeBlock).StreamLocation.Add(CStr(ICurrentfile) & "," & CStr(ICodeTextStart) & "," & CStr(ICodeTextEnd))
        RepatedCodeTextBlocks(CCodeBlock).StreamLocation.Add(CStr(ICurrentfile1) & "," & CStr(ICodeTextStart1) & "," & CStr(ICodeTextEnd1))
        Exit Sub
RFerror:
        Call JalribexError()
    End Sub

    ''' <summary>
    ''' Sets the enabled, checked and visible state of menus and toolbar buttons from StreamFiles,
    ''' m_solution, the dock panel and BlnProcessMode.
    ''' </summary>
    Sub updatemenu()
        Dim tmsl As MainJALRIBEX = MDIJalribex
        tmsl.MnuFindDuplicateCode.Enabled = (StreamFiles.Count > 0) And (Not BlnProcessMode)
        tmsl.MnuFileList.Enabled = (StreamFiles.Count > 0) And (Not BlnProcessMode)
        tmsl.tbrBtnFindDuplicatedCode.Enabled = (StreamFiles.Count > 0) And (Not BlnProcessMode)
        tmsl.tbrBtnFileList.Enabled = (StreamFiles.Count > 0) And (Not BlnProcessMode)

        tmsl.mnuCloseSolution.Enabled = (Not (m_solution Is Nothing))
        tmsl.tbrBtnCloseSolution.Enabled = (Not (m_solution Is Nothing))

        tmsl.mnuCloseAll.Enabled = tmsl.dockPanel.DocumentsCount > 0
        tmsl.tbrBtnCloseAll.Enabled = tmsl.dockPanel.DocumentsCount > 0

        tmsl.MnuWindowTileHorizontally.Enabled = tmsl.dockPanel.DocumentsCount > 1
        tmsl.tbrBtnWindowTileHorizontally.Enabled = tmsl.dockPanel.DocumentsCount > 1

        tmsl.MnuWindowTileVertically.Enabled = tmsl.dockPanel.DocumentsCount > 1
        tmsl.tbrBtnWindowTileVertically.Enabled = tmsl.dockPanel.DocumentsCount > 1

        tmsl.mnuAddProject.Enabled = (StreamFiles.Count > 0)
        tmsl.mnuAddFolder.Enabled = (StreamFiles.Count > 0)
        tmsl.MnuAddFile.Enabled = (StreamFiles.Count > 0)

        tmsl.mnuFileClose.Enabled = tmsl.dockPanel.ActiveDocument IsNot Nothing
        tmsl.mnuCloseAllButThisOne.Enabled = tmsl.dockPanel.ActiveDocument IsNot Nothing

        tmsl.MnuSplit.Enabled = tmsl.dockPanel.ActiveDocument IsNot Nothing
        tmsl.tbrBtnSplit.Enabled = tmsl.dockPanel.ActiveDocument IsNot Nothing

        If Not tmsl.dockPanel.ActiveDocument Is Nothing Then
            ' Split applies only to code_viewer documents; for any other active document it is
            ' disabled.
            If TypeOf tmsl.dockPanel.ActiveDocument Is code_viewer Then
                tmsl.MnuSplit.Checked = Not CType(tmsl.dockPanel.ActiveDocument, code_viewer).SplitContainer1.Panel2Collapsed
                If tmsl.MnuSplit.Checked Then
                    tmsl.MnuSplit.Text = "Remove Split"
                Else
                    tmsl.MnuSplit.Text = "Split"
                End If
                tmsl.tbrBtnSplit.Checked = tmsl.MnuSplit.Checked
                tmsl.tbrBtnSplit.Text = tmsl.MnuSplit.Text
            Else
                tmsl.MnuSplit.Enabled = False
                tmsl.tbrBtnSplit.Enabled = False
            End If
        End If

        tmsl.ToolStripProgressBar1.Visible = BlnProcessMode
        tmsl.MnuCancel.Visible = BlnProcessMode
        tmsl.TbrBtnCancel.Visible = BlnProcessMode

        ' Both status labels are cleared here, so status text has to be set after this call to
        ' remain visible.
        tmsl.ToolStripStatusLabel1.Text = ""
        tmsl.ToolStripStatusLabel2.Text = ""

        System.Windows.Forms.Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Pumps UI events and updates the progress display. Returns True only when blnCanceled is set,
    ''' which is how the loops learn of a cancel; every other path returns False.
    ''' </summary>
    Public Function UpdateCounters(Optional ByVal iCurrentfile As Integer = -1, Optional ByVal MsgText As String = "") As Boolean

        Dim NMaxCounter As Integer

        On Error GoTo RFerror

        ' Running events first means a change to blnCanceled made while they are processed is seen
        ' by the check that follows.
        System.Windows.Forms.Application.DoEvents()
        If blnCanceled Then
            Return True
        End If

        ' While the form is minimized, the status and progress updates are skipped.
        If MDIJalribex.WindowState = Windows.Forms.FormWindowState.Minimized Then
            Exit Function
        End If

        If MsgText <> "" Then
            MDIJalribex.ToolStripStatusLabel2.Text = MsgText
        End If

        System.Windows.Forms.Application.DoEvents()

        ' A value of -1 only pumps events and checks for a cancel.
        If iCurrentfile = -1 Then
            Exit Function
        End If

        If ActionMode = ActionModeList.FindDuplicateCode Then
            MDIJalribex.ToolStripStatusLabel2.Text = "File: " & iCurrentfile & "/" & StreamFiles.Count
            NMaxCounter = StreamFiles.Count
        ElseIf ActionMode = ActionModeList.CompareDirectories Then
            MDIJalribex.ToolStripStatusLabel2.Text = "Files: " & iCurrentfile
            NMaxCounter = mFolderFileList.Count + 1
        ElseIf ActionMode = ActionModeList.FindDuplicateFile Then
            MDIJalribex.ToolStripStatusLabel2.Text = "Files: " & iCurrentfile
            NMaxCounter = m_FilesFound
        End If

        ' Reaching the maximum switches to a marquee for the phases that follow. Example: with 5
        ' files, 3 gives a continuous bar at 3 of 5, and 5 gives a marquee.
        If iCurrentfile = NMaxCounter Then
            MDIJalribex.ToolStripProgressBar1.Style = ProgressBarStyle.Marquee
        Else
            MDIJalribex.ToolStripProgressBar1.Style = ProgressBarStyle.Continuous
            MDIJalribex.ToolStripProgressBar1.Maximum = NMaxCounter
            If iCurrentfile > -1 And iCurrentfile <= MDIJalribex.ToolStripProgressBar1.Maximum Then
                MDIJalribex.ToolStripProgressBar1.Value = iCurrentfile
            End If
        End If



        System.Windows.Forms.Application.DoEvents()
        Exit Function
RFerror:
        Call JalribexError()
    End Function

    ''' <summary>
    ''' Shows the pending Err as a message box, chosen by error number, then clears Err and the wait
    ''' cursor. It is meant to be called from the RFerror handlers.
    ''' </summary>
    Public Sub JalribexError()
        Dim StrTitle, StrMsg As String
        Dim ErrorNumber As Integer
        Dim FLabel As String

        System.Windows.Forms.Cursor.Current = Cursors.Default
        ErrorNumber = Err.Number
        StrMsg = "Error Number:" & Str(Err.Number) & Chr(13) & "Line Number:" & Str(Err.Erl) & Chr(13) & Err.Description
        If StrTextInf <> "" Then
            FLabel = " " & "(" & StrTextInf & ")" & " "
        Else
            FLabel = ""
        End If
        FLabel = "Error in File " & filename & Chr(13) & Chr(13) & FLabel
        StrTitle = "File " & filename & "not Found!"
        ' 53 is the VB file-not-found error and 62 is input past end of file; both messages use
        ' the module-level filename.
        Select Case Err.Number
            Case 53
                MsgBox(StrTitle, MsgBoxStyle.Exclamation, "Error")
            Case 62
                MsgBox(FLabel, MsgBoxStyle.Critical, "Error")
            Case Else
                ' An Err.Number of 0 means there is nothing to report, so no box is shown.
                If ErrorNumber <> 0 Then
                    MsgBox(StrMsg, MsgBoxStyle.Critical, "Error")
                End If
        End Select
        ' Closes file number 1 if it is open; Resume Next ignores the error when it is not. Err is
        ' cleared afterwards so later checks see 0.
        On Error Resume Next
        FileClose(1)
        Err.Clear()

        MDIJalribex.UseWaitCursor = False

    End Sub


    ''' <summary>
    ''' Returns True when Dir finds no match for the path. Unless NOConfirm is True, it also shows a
    ''' not-found message titled with StrTextInf.
    ''' </summary>
    Public Function FileNotExist(ByVal pathname As String, Optional ByRef NOConfirm As Boolean = False) As Boolean
        Dim msg As String
        Dim tstr As String
        FileNotExist = False
        On Error Resume Next
        tstr = Dir(pathname, FileAttribute.Normal)
        ' An empty path counts as missing, whatever Dir returned.
        If pathname = "" Then tstr = ""
        If tstr = "" Then
            FileNotExist = True
            System.Windows.Forms.Cursor.Current = Cursors.Default
            If NOConfirm = True Then
                Exit Function
            End If
            ' StrTextInf keeps this "Error" value after the call, and JalribexError later shows it
            ' in its label.
            If StrTextInf = "" Then
                StrTextInf = "Error"
            End If
            msg = "File " & pathname & " not Found!"
            MsgBox(msg, MsgBoxStyle.Exclamation, StrTextInf)
        End If
    End Function


    ''' <summary>
    ''' Fills the splash form's labels from the application's product name, version and edition,
    ''' shows the form and makes it topmost. The DoEvents calls let the form paint before startup
    ''' work goes on.
    ''' </summary>
    Public Sub ShowSplash()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = Cursors.AppStarting
        With BasStart.frmSplash
            .lblProductName.Text = System.Windows.Forms.Application.ProductName
            .lblVersion.Text = System.Windows.Forms.Application.ProductVersion
            If ProfessionalEdition Then
                .lblVersion.Text = "Full version, " & .lblVersion.Text
            Else
                .lblVersion.Text = "Trial version, " & .lblVersion.Text
            End If
            .Show()
            SetWindowPos(BasStart.frmSplash.Handle, HWND_TOPMOST, 0, 0, 0, 0, TOPMOST_FLAGS)
            System.Windows.Forms.Application.DoEvents()
        End With
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub EndSplash()
        ' The Tag is set while the form is still open, before Close runs.
        BasStart.frmSplash.Tag = "Start Prog"
        BasStart.frmSplash.Close()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Stores a setting under the application's product name. Booleans are written as CShort
    ''' values, so True is stored as "-1" and False as "0".
    ''' </summary>
    Public Sub SavePrivateSetting(ByRef StrSection As String, ByRef StrKey As String, ByRef VarSetting As Object)
        'save setting data in private section
        If VarType(VarSetting) = VariantType.Boolean Then
            SaveSetting(System.Windows.Forms.Application.ProductName, StrSection, StrKey, CStr(CShort(VarSetting)))
        Else
            SaveSetting(System.Windows.Forms.Application.ProductName, StrSection, StrKey, VarSetting)
        End If
    End Sub

    Public Function GetPrivateSetting(ByRef StrSection As String, ByRef StrKey As String, Optional ByRef VarSetting As Object = Nothing) As Object
        'return setting data in private section
        'return varsetting if still not exist
        On Error Resume Next
        Select Case VarType(VarSetting)
            Case VariantType.Boolean
                ' The Boolean default is passed as "-1" or "0", and CBool turns the stored text
                ' back into a Boolean.
                GetPrivateSetting = CBool(GetSetting(System.Windows.Forms.Application.ProductName, StrSection, StrKey, CStr(CShort(VarSetting))))
            Case Else
                ' With no default given, CStr(Nothing) is an empty string, so a missing key
                ' returns "".
                GetPrivateSetting = GetSetting(System.Windows.Forms.Application.ProductName, StrSection, StrKey, CStr(VarSetting))
        End Select
        ' Any conversion or read error falls back to the caller's default value.
        If Err.Number <> 0 Then
            Err.Clear()
            GetPrivateSetting = VarSetting
        End If
    End Function


    'get all the files from the directory
    Public Sub AddFilesFromDirectory(ByVal m_Directory As String)
        On Error GoTo RFerror

        ' GetFiles returns only the top-level files of the folder. The progress counter is the
        ' last StreamFiles index, and the loop stops on cancel.
        For Each tt As String In System.IO.Directory.GetFiles(m_Directory)
            AddFile(tt)
            If UpdateCounters(StreamFiles.Count - 1) Then Exit Sub
        Next
        Exit Sub
RFerror:
        Call JalribexError()

    End Sub

    'add one file to StreamFiles when its extension is in the list
    Public Sub AddFile(ByVal tt As String)
        Dim blnFind As Boolean
        Dim tmpStr, StrExtensions As String
        Dim NewFile As ClsFiles
        blnFind = False
        tmpStr = LCase(tt)
        ' The list is ';'-separated, and the ';' appended at the end lets its last entry match
        ' too. Example: ".vb;.cs" becomes ".vb;.cs;", and "x.CS" gives ".cs;", which is found.
        StrExtensions = LCase(StrFileExtensions & ";")
        If Path.GetExtension(tmpStr) <> "" AndAlso StrExtensions.Contains(Path.GetExtension(tmpStr) & ";") Then
            ' Designer files are added only when BlnIncludeDesignerFile is set.
            If tmpStr.EndsWith(".designer.vb") Or tmpStr.EndsWith(".designer.cs") Then
                blnFind = BlnIncludeDesignerFile
            Else
                blnFind = True
            End If
        End If

        If blnFind Then
            ' Matching uses the lowercased path, but the file keeps the path as it was given.
            NewFile = New ClsFiles
            NewFile.Name = tt
            NewFile.FileName = Path.GetFileName(NewFile.Name)
            NewFile.Text = NewFile.FileName
            NewFile.FilePath = Path.GetDirectoryName(NewFile.Name)

            NewFile.FindDuplicatCode = True
            StreamFiles.Add(NewFile)
        End If
    End Sub

    Public Function TrunC(ByVal text As String, ByVal nMX As Integer) As String
        ' This function truncates a string text so that
        ' its length does not exceed the value nMX.
        Dim nL, nR As Integer
        Dim temp As String
        Dim X As Integer
        Dim L As Integer
        ' Text that already fits is returned as it is.
        If text.Length <= nMX Then
            Return text
        End If
        ' Cuts a middle span of about L+4 characters and puts "..." in its place. Example: length
        ' 20 and nMX 10 give L=10, X=10, nL=3 and nR=17, so the first 3 characters, "..." and the
        ' last 3 make 9.
        L = text.Length - nMX
        X = CInt(Fix(text.Length / 2.0F))
        nL = CInt(X - L \ 2 - 2)
        nR = CInt(X + L \ 2 + 2)
        ' When nMX is so small that nL is not positive, the text is returned whole. Example:
        ' length 10 and nMX 2 give nL=-1.
        If nL * nR > 0 AndAlso nR < text.Length Then
            temp = text.Substring(0, nL) + "..."
            temp = temp + text.Substring(nR)
            TrunC = temp
        Else
            TrunC = text
        End If
    End Function


End Module
