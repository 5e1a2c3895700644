' Stand-in for ColorCode 1.x's CodeColorizer, which no registry serves here. ColorCode.HTML 2.x's
' HtmlFormatter does the work; the result is given back in the 1.x form that the callers read.
Namespace ColorCode
    Public Class CodeColorizer
        Public Function Colorize(ByVal sourceCode As String, ByVal language As ILanguage) As String
            Dim html As String = New HtmlFormatter().GetHtmlString(sourceCode, language)
            html = html.Replace("color:#000000;", "color:Black;").Replace("background-color:#FFFFFF;", "background-color:White;")
            html = html.Replace("color:#008000;", "color:Green;")
            ' 1.x left apostrophes as they are, so a VB comment reads the same as in the source.
            html = html.Replace("&#39;", "'")
            Return html.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        End Function
    End Class
End Namespace
