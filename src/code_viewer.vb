''' <summary>
''' A document that shows a file's highlighted code. The first panel holds the file; the second,
''' shown by Split, another place of a repeated block.
''' </summary>
Public Class code_viewer
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Public FileName As String
    Friend WithEvents SplitContainer1 As New SplitContainer
    Friend WithEvents WebBrowser1 As WebBrowser = New EnginelessWebBrowser
    Friend WithEvents WebBrowser2 As WebBrowser = New EnginelessWebBrowser
    ''' <summary>
    ''' The page each browser was given last.
    ''' </summary>
    Friend ReadOnly Pages As New Dictionary(Of WebBrowser, String)

    Public Sub New()
        SplitContainer1.Dock = DockStyle.Fill
        SplitContainer1.Orientation = Orientation.Horizontal
        SplitContainer1.Panel2Collapsed = True
        For Each browser As WebBrowser In New WebBrowser() {WebBrowser1, WebBrowser2}
            browser.Dock = DockStyle.Fill
            browser.ObjectForScripting = New ScriptInterface
        Next
        SplitContainer1.Panel1.Controls.Add(WebBrowser1)
        SplitContainer1.Panel2.Controls.Add(WebBrowser2)
        Controls.Add(SplitContainer1)
    End Sub

    ''' <summary>
    ''' Shows the file's HTML lines as one page; the line, when given, is scrolled to once loaded.
    ''' </summary>
    Friend Sub ShowStream(ByVal browser As WebBrowser, ByVal StreamFile As ClsFiles, ByVal StrLine As String)
        Dim html As New System.Text.StringBuilder
        For Each line As String In StreamFile.HtmlStream
            html.Append(line)
        Next
        browser.Tag = StrLine
        Pages(browser) = html.ToString
        browser.DocumentText = Pages(browser)
    End Sub

    Private Sub Browser_DocumentCompleted(ByVal sender As Object, ByVal e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted, WebBrowser2.DocumentCompleted
        Dim browser As WebBrowser = CType(sender, WebBrowser)
        If CStr(browser.Tag) = "" OrElse browser.Document Is Nothing Then Exit Sub
        Dim anchor As HtmlElement = browser.Document.GetElementById(CStr(browser.Tag))
        If anchor IsNot Nothing Then anchor.ScrollIntoView(True)
    End Sub
End Class
