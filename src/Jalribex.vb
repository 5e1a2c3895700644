' Holds the loaded solution as nested collections: ClsSolution holds ClsProjects, each ClsProjects
' holds ClsFiles, and the shared m_solution instance ties them together. Loading runs top down.
' ClsSolution.loadfile reads the solution text and creates a ClsProjects for each project line,
' then calls its loadfile, which reads the project XML and appends a ClsFiles for each Compile
' item. Creating a ClsProjects adds it to m_solution and makes it current, and project loading
' adds files to whichever project CurrentIndex names, so each project must be created and then
' loaded before the next. ClsFiles.loadfile later reads one source file into parallel HTML,
' line-number and comparison lists.
Imports System.IO
Imports System.Windows.Forms
Imports Jalribex.UI
Imports Jalribex.Hashing
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports ColorCode


''' <summary>
''' Callers see a read-only list, but the Friend members Add, AddAt and Remove change it and move
''' the current index with it. An item is never stored twice, because Add returns the position of
''' the one already held.
''' </summary>
Public Class ClsSolution
    Inherits ReadOnlyCollection(Of ClsProjects)
    Friend Sub New()
        MyBase.New(New List(Of ClsProjects))
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As ClsProjects
        Get
            Return MyBase.Items(index)
        End Get
    End Property
    Public text As String
    ''' <summary>
    ''' For an item already held, returns its index and leaves CurrentIndex unchanged. Otherwise it
    ''' appends the item and makes it current: adding a fourth project to three returns 3 and sets
    ''' the index to 3.
    ''' </summary>
    Friend Function Add(ByVal content As ClsProjects) As Integer
        If MyBase.Contains(content) Then
            Return MyBase.IndexOf(content)
        End If
        MyBase.Items.Add(content)
        m_currentindex = MyBase.Count - 1
        Return MyBase.Count - 1
    End Function
    ''' <summary>
    ''' Inserts only inside the current range, so index -1 or an index equal to Count does nothing
    ''' and this method cannot append. An item already held is not moved; it just becomes current.
    ''' </summary>
    Friend Sub AddAt(ByVal content As ClsProjects, ByVal index As Integer)
        If index >= 0 Then
            If index > (MyBase.Items.Count - 1) Then
                Return
            End If
            If MyBase.Contains(content) Then
                m_currentindex = MyBase.IndexOf(content)
                Return
            End If
            MyBase.Items.Insert(index, content)
            m_currentindex = index
        End If
    End Sub
    Public Shadows Function Contains(ByVal content As ClsProjects) As Boolean
        Return MyBase.Items.Contains(content)
    End Function
    Public Shadows ReadOnly Property Count() As Integer
        Get
            Return MyBase.Count()
        End Get
    End Property
    Public Shadows Function IndexOf(ByVal content As ClsProjects) As Integer
        If MyBase.Contains(content) = False Then
            Return -1
        Else
            Return MyBase.Items.IndexOf(content)
        End If
    End Function
    ''' <summary>
    ''' After a removal the last item becomes current, whatever was current before; removing the
    ''' only item leaves -1.
    ''' </summary>
    Friend Sub Remove(ByVal content As ClsProjects)
        If MyBase.Contains(content) = False Then Return

        MyBase.Items.Remove(content)
        m_currentindex = MyBase.Items.Count - 1
    End Sub
    Dim m_currentindex As Integer = -1
    ''' <summary>
    ''' Values out of range, whether set directly or left by a removal, are clamped to the last item
    ''' when read, and the clamped value is stored. With three items a stored 5 reads as 2; with no
    ''' items it reads -1.
    ''' </summary>
    Public Property CurrentIndex() As Integer
        Get
            If m_currentindex < 0 OrElse _
               m_currentindex > (MyBase.Items.Count - 1) Then
                m_currentindex = MyBase.Items.Count - 1
            End If
            Return m_currentindex
        End Get
        Set(ByVal value As Integer)
            m_currentindex = value
        End Set
    End Property
    Private m_Name As String
    Public Overridable Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property
    Private m_SolutionPath As String
    Public Property FilePath() As String
        Get
            Return m_SolutionPath
        End Get
        Set(ByVal value As String)
            m_SolutionPath = value
        End Set
    End Property
    Private m_FileName As String

    ''' <summary>
    ''' Creates a ClsProjects for each Project( line of the solution file. Any runtime error jumps
    ''' to JalribexError and skips the remaining steps.
    ''' </summary>
    Public Sub loadfile(ByVal File1 As String)
        On Error GoTo RFerror
        tbSolutionFilePath = File1

        VerifyVersion(GetVersion(tbSolutionFilePath))

        If tbSolutionFilePath = "" Then
            MsgBox("Please enter a valid solution file", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        Dim dSolutionVersion As Double

        dSolutionVersion = GetVersion(tbSolutionFilePath)
        VerifyVersion(dSolutionVersion)

        ' The path is stored on this instance and opened again through m_solution.text, so the
        ' intended file is read only when this method is called on m_solution.
        Me.text = tbSolutionFilePath
        Dim File As FileStream = New FileStream(m_solution.text, FileMode.Open)

        Dim SR1 As StreamReader = New StreamReader(File)
        Dim BR As BinaryReader = New BinaryReader(File)
        Dim b() As Byte = BR.ReadBytes(5)
        If b(0) <> 239 Then
            b(0) = 239
            b(1) = 187
            b(2) = 191
            b(3) = 13
            b(4) = 10
            File.Seek(0, SeekOrigin.Begin)
        End If

        Dim sline As String


        Dim nClassesTotal As Integer = 0
        MDIJalribex.ToolStripStatusLabel1.Text = "Reading Solution"
        ' Only lines whose trimmed text starts with Project( are used, and every other solution
        ' line is skipped. TotalProjects and CurrentProject count every such line, including lines
        ' whose project is dropped below.
        Do While SR1.Peek() >= 0
            sline = SR1.ReadLine()
            If Trim(sline).StartsWith("Project(") Then
                TotalProjects += 1
                CurrentProject += 1
                MDIJalribex.ToolStripStatusLabel1.Text = "Reading Solution, Project: " & TotalProjects
                ' When UpdateCounters returns True the read loop stops, and projects already
                ' created stay in the solution.
                If UpdateCounters(-1, "") Then Exit Do
                MDIJalribex.ToolStripStatusLabel1.Text &= "."
                Dim m_Project As ClsProjects
                ' The constructor has already appended the project to m_solution and made it
                ' current, which is what lets its loadfile add files to it.
                m_Project = New ClsProjects
                m_Project.IcurrentProject = CurrentProject
                m_Project.ProjParts = sline.Split(",")

                ' A standard project line splits on commas into type and name, relative path, and
                ' GUID, and the middle part is used. For "Lib\Lib.vbproj" in a solution at
                ' C:\S\A.sln this gives Name C:\S\Lib\Lib.vbproj, FileName Lib.vbproj, FilePath
                ' C:\S\Lib and ProjExt .vbproj. A path containing a comma gives more than three
                ' parts, and that project is dropped.
                If m_Project.ProjParts.Length = 3 Then

                    m_Project.Name = System.IO.Path.GetDirectoryName(tbSolutionFilePath) & "\" & m_Project.ProjParts(1).Trim.Trim(Chr(34))
                    m_Project.FileName = System.IO.Path.GetFileName(m_Project.Name)
                    m_Project.FilePath = System.IO.Path.GetDirectoryName(m_Project.Name)
                    m_Project.ProjExt = System.IO.Path.GetExtension(m_Project.FileName)
                    ' Other kinds of entry, such as solution folders, are removed again, and the
                    ' removal makes the last remaining project current.
                    If m_Project.ProjExt = ".vbproj" Or m_Project.ProjExt = ".csproj" Or m_Project.ProjExt = ".vcproj" Or m_Project.ProjExt = ".vcxproj" Then

                        ' The project is kept even when its load fails; only nClassesTotal goes
                        ' uncounted. Add finds the project already present and just returns its
                        ' index.
                        If m_Project.loadfile(m_Project.Name) Then
                            nClassesTotal += 1
                        End If
                        Add(m_Project)


                    Else
                        Remove(m_Project)
                    End If
                Else
                    Remove(m_Project)
                End If

            End If
        Loop
        File.Close()
        updatemenu()


        Return
RFerror:
        ' Closes the stream if it was opened before the error, then reports the error.
        If File IsNot Nothing Then File.Close()
        JalribexError()
    End Sub
End Class
''' <summary>
''' Applies the same collection rules as ClsSolution to the files of one project, and also carries
''' the parsed parts of its solution line and its extension.
''' </summary>
Public Class ClsProjects
    Inherits ReadOnlyCollection(Of ClsFiles)

    Friend Sub New()
        MyBase.New(New List(Of ClsFiles))
        ' Every new instance joins m_solution and becomes current, so create one only when it
        ' should appear in the solution.
        m_solution.Add(Me)
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As ClsFiles
        Get
            Return MyBase.Items(index)
        End Get
    End Property
    Public ProjParts() As String
    Public ProjExt As String
    Public NClasses As Integer
    Public NSubprograms As Integer
    Public IcurrentProject As Integer
    Friend Function Add(ByVal content As ClsFiles) As Integer
        If MyBase.Contains(content) Then
            Return MyBase.IndexOf(content)
        End If
        MyBase.Items.Add(content)
        m_currentindex = MyBase.Count - 1
        Return MyBase.Count - 1
    End Function
    Friend Sub AddAt(ByVal content As ClsFiles, ByVal index As Integer)
        If index >= 0 Then
            If index > (MyBase.Items.Count - 1) Then
                Return
            End If
            If MyBase.Contains(content) Then
                m_currentindex = MyBase.IndexOf(content)
                Return
            End If
            MyBase.Items.Insert(index, content)
            m_currentindex = index
        End If
    End Sub
    Public Shadows Function Contains(ByVal content As ClsFiles) As Boolean
        Return MyBase.Items.Contains(content)
    End Function
    Public Shadows ReadOnly Property Count() As Integer
        Get
            Return MyBase.Count()
        End Get
    End Property
    Public Shadows Function IndexOf(ByVal content As ClsFiles) As Integer
        If MyBase.Contains(content) = False Then
            Return -1
        Else
            Return MyBase.Items.IndexOf(content)
        End If
    End Function
    Friend Sub Remove(ByVal content As ClsFiles)
        If MyBase.Contains(content) = False Then Return

        MyBase.Items.Remove(content)
        m_currentindex = MyBase.Items.Count - 1
    End Sub


    Dim m_currentindex As Integer = -1
    Public Property CurrentIndex() As Integer
        Get
            If m_currentindex < 0 OrElse _
               m_currentindex > (MyBase.Items.Count - 1) Then
                m_currentindex = MyBase.Items.Count - 1
            End If
            Return m_currentindex
        End Get
        Set(ByVal value As Integer)
            m_currentindex = value
        End Set
    End Property
    Private m_Name As String
    Public Overridable Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property
    Private m_ProjectPath As String
    Public Property FilePath() As String
        Get
            Return m_ProjectPath
        End Get
        Set(ByVal value As String)
            m_ProjectPath = value
        End Set
    End Property
    Private m_ProblemType As ProblemTypes
    Public Property ProblemType() As ProblemTypes
        Get
            Return m_ProblemType
        End Get
        Set(ByVal value As ProblemTypes)
            m_ProblemType = value
        End Set
    End Property


    Private m_FileName As String


    ''' <summary>
    ''' Returns False when the file is missing, when UpdateCounters cancels, or after an error goes
    ''' to JalribexError; True only once every Compile item is read.
    ''' </summary>
    Function loadfile(ByVal file As String) As Boolean
        On Error GoTo RFerror

        Dim xmlProjectDoc As Xml.XmlDocument
        Dim xnlNode As Xml.XmlNode
        Dim xnlNodeList As Xml.XmlNodeList
        Dim nsmgr As System.Xml.XmlNamespaceManager
        Dim bCancel As Boolean = False
        If FileNotExist(file, bCancel) Then Exit Function
        xmlProjectDoc = New Xml.XmlDocument()
        Dim tempFile As ClsFiles
        ' With no resolver, the document loads without fetching any external DTDs or entities it
        ' refers to.
        xmlProjectDoc.XmlResolver = Nothing
        xmlProjectDoc.Load(file)

        Dim subtype As Xml.XmlNode
        nsmgr = New System.Xml.XmlNamespaceManager(New System.Xml.NameTable())
        ' Compile items are matched only in the MSBuild 2003 namespace. A project file without
        ' that default namespace yields no nodes, so it loads with no files and still returns
        ' True.
        nsmgr.AddNamespace("prj", "http://schemas.microsoft.com/developer/msbuild/2003")


        xnlNodeList = xmlProjectDoc.SelectNodes("/prj:Project/prj:ItemGroup/prj:Compile", nsmgr)

        For Each xnlNode In xnlNodeList
            tempFile = New ClsFiles
            ' When the load is cancelled, files already added stay in the project.
            If UpdateCounters(-1, "") Then Return False
            ' A Compile node without Include raises an error here, ending the load through
            ' JalribexError.
            tempFile.Text = xnlNode.Attributes("Include").Value
            ' Include is relative to the project folder. Include Forms\Main.vb in
            ' C:\S\Lib\Lib.vbproj gives Name C:\S\Lib\Forms\Main.vb, FileName Main.vb and FilePath
            ' C:\S\Lib\Forms.
            tempFile.Name = System.IO.Path.GetDirectoryName(file) & "\" & tempFile.Text.Trim.Trim(Chr(34))

            tempFile.FileName = System.IO.Path.GetFileName(tempFile.Name)

            tempFile.FilePath = System.IO.Path.GetDirectoryName(tempFile.Name)
            ' SubType and DependentUpon are optional child elements, and when one is absent its
            ' field stays Nothing.
            subtype = xnlNode.SelectSingleNode("prj:SubType", nsmgr)
            If subtype IsNot Nothing Then
                tempFile.SubType = subtype.InnerText
            End If
            subtype = xnlNode.SelectSingleNode("prj:DependentUpon", nsmgr)
            If subtype IsNot Nothing Then
                tempFile.DependentUpon = subtype.InnerText
            End If


            ' The file goes to the current project, which is this one only because constructing
            ' this project made it current.
            m_solution(m_solution.CurrentIndex).Add(tempFile)
            tempFile.FindDuplicatCode = False
            Dim strExt1 As String = LCase(tempFile.FileName)

            ' Both sides end in a semicolon so that whole extensions are matched in the list. With
            ' StrFileExtensions set to .vb;.cs, Main.Designer.vb gives .vb; which is found, and as
            ' a designer file it takes BlnIncludeDesignerFile. A file with no extension stays
            ' excluded.
            Dim strExt2 As String = LCase(StrFileExtensions & ";")
            If System.IO.Path.GetExtension(strExt1) <> "" AndAlso strExt2.Contains((System.IO.Path.GetExtension(strExt1) & ";")) Then
                If strExt1.EndsWith(".designer.vb") Or strExt1.EndsWith(".designer.cs") Then
                    tempFile.FindDuplicatCode = BlnIncludeDesignerFile
                Else
                    tempFile.FindDuplicatCode = True
                End If

            End If

            ' Every file, scanned or not, is also appended to StreamFiles and becomes Currentfile.
            StreamFiles.Add(tempFile)
            Currentfile = StreamFiles.Count - 1
        Next

        updatemenu()

        Return True
RFerror:
        JalribexError()


    End Function


End Class
''' <summary>
''' Represents one source file: its paths from the project and, once loadfile has run, the per-line
''' lists used for display and comparison.
''' </summary>
Public Class ClsFiles
    Public SubType As String


    Friend Sub New()

    End Sub

    Public DependentUpon As String
    Public IClasses As New List(Of Integer)
    Public NSubprograms As Integer
    Private m_DocType As DocTypes
    Private m_FileName As String
    Private m_Text As String
    Private m_FilePath As String
    Private m_Name As String

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value

        End Set
    End Property
    Public Overridable Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)

            m_FileName = value

        End Set
    End Property
    Public Property FilePath() As String
        Get
            Return m_FilePath
        End Get
        Set(ByVal value As String)
            m_FilePath = value
        End Set
    End Property
    Public Overridable Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value

        End Set
    End Property
    ''' <summary>
    ''' HtmlStream, LineNo and AnalyzeResults get one entry per source line. CodeOnlyStream and
    ''' CodeOnlyLineNo get one entry per kept code line, and CodeOnlyLineNo gives the 1-based source
    ''' line of each.
    ''' </summary>
    Public HtmlStream As Collections.Specialized.StringCollection = New Collections.Specialized.StringCollection
    Public LineNo As New List(Of Integer)
    Public CodeOnlyStream As Collections.Specialized.StringCollection = New Collections.Specialized.StringCollection
    Public CodeOnlyLineNo As New List(Of Integer)
    Public CodeOnlyHash As New List(Of Integer)
    Public AnalyzeResults As Collections.Specialized.StringCollection = New Collections.Specialized.StringCollection
    Public NCodeTextBlocks As Integer
    Public FindDuplicatCode As Boolean

    Public Sub loadfile()
        On Error GoTo RFerror
        ' All lists are recreated, so loading again replaces their contents instead of appending
        ' to them.
        HtmlStream = New Collections.Specialized.StringCollection
        LineNo = New List(Of Integer)
        CodeOnlyStream = New Collections.Specialized.StringCollection
        CodeOnlyLineNo = New List(Of Integer)
        CodeOnlyHash = New List(Of Integer)
        AnalyzeResults = New Collections.Specialized.StringCollection

        ' Reads the file at Name, which is the full path, not at FileName.
        Dim objStreamReader As IO.Stream = New FileStream(m_Name, FileMode.Open)
        Dim strFullLine As String
        Dim stream1 As StreamReader = New StreamReader(objStreamReader)


        Dim StrCodeOnlyCompare As String
        Dim strHtmlLine As String
        Dim iSpan As Integer = 0
        Dim strSplits() As String
        Dim lineSpan() As String = {"<span style=" & Chr(34) & "color:Green;" & Chr(34) & ">"}
        Do While stream1.Peek() >= 0
            strFullLine = stream1.ReadLine()
            iSpan = iSpan + 1
            LineNo.Add(iSpan)
            Dim strExt As String = System.IO.Path.GetExtension(Me.FileName)
            ' Code-behind files are highlighted with the two-part extension instead of .vb or .cs.
            If LCase(Me.FileName).EndsWith(".aspx.vb") Then strExt = ".aspx.vb"
            If LCase(Me.FileName).EndsWith(".aspx.cs") Then strExt = ".aspx.cs"
            strHtmlLine = CodeHighlight(strFullLine, strExt)
            HtmlStream.Add("<span style='color: #2B91AF;'>" & Trim(Str(iSpan)) & "</span> " & Space(5 - Trim(Str(iSpan)).Length) & strHtmlLine & ControlChars.CrLf)
            AnalyzeResults.Add("")
            ' Case is folded for the comparison text unless matching is case-sensitive; the HTML
            ' keeps the original case.
            If Not BlnMatchCase Then strFullLine = LCase(strFullLine)
            If strFullLine.Trim <> "" Then
                If BlnIncludeComments Then
                    CodeOnlyStream.Add(strFullLine.Trim)
                    CodeOnlyLineNo.Add(iSpan)
                Else

                    ' Comment text is found through the green span that the highlighted line puts
                    ' around comments, and strSplits(0) is the markup before the first such span.
                    strSplits = strHtmlLine.Split(lineSpan, StringSplitOptions.None)
                    ' A line whose part before the comment is blank counts as comment only, and
                    ' adds nothing to the comparison lists.
                    If Not (strSplits(0).Trim = "" Or strSplits(0).Trim.StartsWith(lineSpan(0))) Then
                        Dim strComment As String
                        If strHtmlLine.Contains(lineSpan(0)) Then

                            ' The comment is decoded back from HTML and removed from the plain
                            ' line. For x = 1 ' set, with the comment inside the span, the kept
                            ' text is x = 1.
                            strComment = System.Net.WebUtility.HtmlDecode(strSplits(1).Replace("</span>", ""))
                            If Not BlnMatchCase Then strComment = LCase(strComment)
                            StrCodeOnlyCompare = strFullLine.Replace(strComment, "")
                            CodeOnlyStream.Add(StrCodeOnlyCompare.Trim)
                        Else
                            CodeOnlyStream.Add(strFullLine.Trim)
                        End If
                        CodeOnlyLineNo.Add(iSpan)
                    End If

                End If

            End If
        Loop
        objStreamReader.Close()
        ' An empty file leaves all lists empty and gets no wrapper.
        If iSpan = 0 Then Exit Sub
        Dim strFinal As String = String.Empty
        strFinal = "<div style=" & Chr(34) & "color:Black;background-color:White;" & Chr(34) & ">" & "<pre>"
        ' The wrapper opens on the first line and closes on the last, so joining HtmlStream gives
        ' one pre block; a one-line file gets both on the same entry.
        HtmlStream(0) = strFinal & HtmlStream(0)
        HtmlStream(HtmlStream.Count - 1) &= ("</pre></div>")
        Return
RFerror:
        ' Closes the file stream if it was opened before the error.
        If objStreamReader IsNot Nothing Then objStreamReader.Close()
        JalribexError()
    End Sub
End Class
Public Class ClsClasses
    Public text As String
    Public ISubPrograms As New List(Of Integer)
    Public IcurrentClass As Integer

End Class
Public Class ClsSubProgrames
    Public text As String
    Public Icurrentsub As Integer

End Class

''' <summary>
''' Marked COM-visible so COM clients can call it; it passes its four arguments unchanged to
''' MDIJalribex.ViewDuplicatedBlocks.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Class ScriptInterface
    Public Sub ViewResults(ByVal Currentfile As Integer, ByVal IStartBlock As Integer, ByVal iBlocks As Integer, ByVal RowShift As Integer)
        MDIJalribex.ViewDuplicatedBlocks(Currentfile, IStartBlock, iBlocks, RowShift)

    End Sub

End Class

''' <summary>
''' The kind of problem a project is marked with; nothing sets one yet.
''' </summary>
Public Enum ProblemTypes
    None
End Enum

''' <summary>
''' The kind of document a file holds; nothing sets one yet.
''' </summary>
Public Enum DocTypes
    None
End Enum
