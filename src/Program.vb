Friend NotInheritable Class Program
    Private Sub New()
    End Sub

    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        ' Assigned before Run because the solution loading code writes status text through
        ' MDIJalribex.
        MDIJalribex = New MainJALRIBEX()
        Application.Run(MDIJalribex)
    End Sub
End Class
