' Reads the user's preferences from private settings into shared variables, and opens a project or
' solution path passed in as text. Init_Preference uses a stored value for each setting, or a
' built-in default when none is stored. If any read fails, it resets every preference to a fixed
' default. RunFile cleans up the path before handing it to MDIJalribex.ReadSolution.
Imports Jalribex.DifferenceEngine

Module BasStart

    ''' <summary>
    ''' The code extensions Init_Preference falls back to.
    ''' </summary>
    Public Const DefaultFileExtensions As String = ".vb;.vc;.php;.bas;.ashx;.asax;.aspx;.aspx.cs;.aspx.vb;.html;.xml;.css;.hxx;.cxx;.h;.frm;.cls;.ps1;.js;.java"

    ' splash screen..
    Public frmSplash As New frmSplash1

    Public Sub Init_Preference()
        ' Any failing read jumps to RFerror. That path overwrites all preferences, including those
        ' already read successfully, so the set stays consistent.
        On Error GoTo RFerror
        NLinesInBlockText = GetPrivateSetting("Preference", "NLinesInBlockText", 20)
        BlnIncludeComments = GetPrivateSetting("Preference", "BlnIncludeComments", False)
        BlnMatchCase = GetPrivateSetting("Preference", "BlnMatchCase", False)
        StrFileExtensions = GetPrivateSetting("Preference", "StrFileExtensions", DefaultFileExtensions)
        StrFileExtensions_DuplicateFile = GetPrivateSetting("Preference", "StrFileExtensions_DuplicateFile", "*.pdf;*.doc;*.html;*.jpg;*.png;*.bmp;")
        NMaxNoOfFile = GetPrivateSetting("Preference", "NMaxNoOfFile", 1000)
        BlnIncludeDesignerFile = GetPrivateSetting("Preference", "BlnIncludeDesignerFile", False)
        BlnIncludeSubFolder = GetPrivateSetting("Preference", "BlnIncludeSubFolder", True)
        BlnIncludeSubFolder_Diff = GetPrivateSetting("Preference", "BlnIncludeSubFolder_Diff", True)
        BlnBinary = GetPrivateSetting("Preference", "BlnBinary", False)
        tDifflevel = GetPrivateSetting("Preference", "tDifflevel", DiffEngineLevel.Fast)
        minFileSize = GetPrivateSetting("Preference", "minFileSize", 0)
        maxFileSize = GetPrivateSetting("Preference", "maxFileSize", Long.MaxValue)
        minFileSizeUnit = GetPrivateSetting("Preference", "minFileSizeUnit", 1)
        maxFileSizeUnit = GetPrivateSetting("Preference", "maxFileSizeUnit", 1)
        Exit Sub
RFerror:

        JalribexError()
        ' set default value.

        NLinesInBlockText = 20
        BlnIncludeComments = False
        BlnMatchCase = False
        StrFileExtensions = DefaultFileExtensions
        StrFileExtensions_DuplicateFile = "*.pdf;*.doc;*.html;*.jpg;*.png;*.bmp;"
        ' In this error path the file limit becomes 200, not the 1000 used as the stored-setting
        ' default.
        NMaxNoOfFile = 200
        BlnIncludeDesignerFile = False
        BlnIncludeSubFolder = True
        BlnIncludeSubFolder_Diff = True
        BlnBinary = False
        tDifflevel = DiffEngineLevel.Fast
        minFileSize = 0
        maxFileSize = Long.MaxValue
        minFileSizeUnit = 1
        maxFileSizeUnit = 1
    End Sub

    Public Sub RunFile(ByVal StrPrjFileName As String)
        ' The empty check runs before Trim. A path of only spaces passes it, is trimmed to an
        ' empty string and is still passed to ReadSolution.
        If StrPrjFileName = "" Then Exit Sub

        StrPrjFileName = Trim(StrPrjFileName)

        ' Strips at most one leading and one trailing double quote. For example, "C:\My
        ' Projects\a.sln" with quotes becomes C:\My Projects\a.sln, so quoted paths containing
        ' spaces still resolve.
        If """" = Left(StrPrjFileName, 1) Then
            StrPrjFileName = Right(StrPrjFileName, Len(StrPrjFileName) - 1)
        End If

        If """" = Right(StrPrjFileName, 1) Then
            StrPrjFileName = Left(StrPrjFileName, Len(StrPrjFileName) - 1)
        End If

        MDIJalribex.ReadSolution(StrPrjFileName)
    End Sub

End Module
