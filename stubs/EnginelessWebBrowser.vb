' Stand-in for the browser engine that Mono lacks here (a renderer host): a WebBrowser whose
' Refresh only repaints. Mono refreshes every control of a window that is enabled or disabled, as
' each modal dialog does, and its engine-less WebBrowser reloads there through a navigation that
' it loses once any browser is disposed. With no engine there is no page to reload.
Public Class EnginelessWebBrowser
    Inherits WebBrowser

    Public Overrides Sub Refresh()
        If IsHandleCreated AndAlso Visible Then
            Invalidate(True)
            Update()
        End If
    End Sub
End Class
