Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' Starts the program as Program.Main does, but shows the main window instead of running a
''' message loop of its own; every test shares it.
''' </summary>
Public Class AppFixture
    Public Sub New()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        MDIJalribex = New MainJALRIBEX()
        MDIJalribex.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A new empty folder for a test's files.
    ''' </summary>
    Public Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "jalribex-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Public Shared Function Documents() As IDockContent()
        Return MDIJalribex.dockPanel.DocumentsToArray()
    End Function
End Class

<CollectionDefinition("App")>
Public Class AppCollection
    Implements ICollectionFixture(Of AppFixture)
End Class
