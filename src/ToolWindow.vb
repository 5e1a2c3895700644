Imports WeifenLuo.WinFormsUI.Docking

Namespace Jalribex.UI.Docking
    ''' <summary>
    ''' Base form of the docked tool windows: Solution Explorer, Output, Task List and the
    ''' Duplicate Files Finder.
    ''' </summary>
    Public Class ToolWindow
        Inherits DockContent
    End Class
End Namespace
