Imports WeifenLuo.WinFormsUI.Docking

<Collection("App")>
Public Class StartTests

    <Fact>
    Public Sub MainWindowStartsWithItsToolWindows()
        ' By the time a test runs, the main window is visible and the splash form is disposed.
        Assert.True(MDIJalribex.Visible)
        Assert.True(frmSplash.IsDisposed)
        Assert.StartsWith("Trial version, ", frmSplash.lblVersion.Text)
        Assert.False(ProfessionalEdition)
        ' Each tool window has its own dock state: the solution explorer on the right, output
        ' auto-hidden at the bottom, the task list at the bottom.
        Assert.Equal(DockState.DockRight, MDIJalribex.m_solutionExplorer.DockState)
        Assert.Equal(DockState.DockBottomAutoHide, MDIJalribex.m_outputWindow.DockState)
        Assert.Equal(DockState.DockBottom, MDIJalribex.m_taskList.DockState)
        Assert.NotNull(StreamFiles)
        Assert.False(MDIJalribex.MnuCancel.Visible)
    End Sub

    ''' <summary>
    ''' Opens Preferences on the current values and presses OK, as a user would.
    ''' </summary>
    Private Shared Sub SavePreferences(ByVal change As Action(Of frmPreferences))
        Using frm As New frmPreferences
            ' Showing first lets the form fill its controls from the current globals, so change
            ' edits those values and not blank ones. Using disposes the form after OK.
            frm.Show()
            change(frm)
            frm.CmdOK.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub PreferencesSavedWithOkAreReadBackAtTheNextStart()
        Init_Preference()
        ' Set to a nonzero value so that a Long.MaxValue read back can only come from the 0 saved
        ' below.
        maxFileSize = 5
        Dim before() As Object = {NLinesInBlockText, BlnIncludeComments, NMaxNoOfFile, tDifflevel, BlnBinary, minFileSize, minFileSizeUnit}
        SavePreferences(Sub(frm)
                            frm.CmboNLinesInBlockText.Text = "12"
                            frm.ChkIncludeComments.Checked = Not BlnIncludeComments
                            frm.TxtMaxNoOfFile.Text = "77"
                            ' These controls are looked up by name, searching nested containers.
                            CType(frm.Controls.Find("rbMedium", True)(0), RadioButton).Checked = True
                            CType(frm.Controls.Find("chkBinary", True)(0), CheckBox).Checked = True
                            CType(frm.Controls.Find("nmMin", True)(0), NumericUpDown).Value = 3
                            ' The kilobyte option is read back as a unit of 1024.
                            CType(frm.Controls.Find("rdbLKilo", True)(0), RadioButton).Checked = True
                            ' A maximum of 0 is read back as Long.MaxValue.
                            CType(frm.Controls.Find("nmMax", True)(0), NumericUpDown).Value = 0
                        End Sub)
        ' Zeroing the globals means the values after Init_Preference can only come from what was
        ' saved.
        NLinesInBlockText = 0 : NMaxNoOfFile = 0 : tDifflevel = 0 : BlnBinary = False : minFileSize = 0 : minFileSizeUnit = 0 : maxFileSize = 0
        Init_Preference()
        Dim after() As Object = {NLinesInBlockText, BlnIncludeComments, NMaxNoOfFile, tDifflevel, BlnBinary, minFileSize, minFileSizeUnit, maxFileSize}
        Assert.Equal(New Object() {12, Not CBool(before(1)), 77, Jalribex.DifferenceEngine.DiffEngineLevel.Medium, True, 3L, 1024, Long.MaxValue}, after)

        ' Preferences opened on the earlier values and saved put them back.
        NLinesInBlockText = CInt(before(0)) : BlnIncludeComments = CBool(before(1)) : NMaxNoOfFile = CInt(before(2))
        tDifflevel = CType(before(3), Jalribex.DifferenceEngine.DiffEngineLevel) : BlnBinary = CBool(before(4)) : minFileSize = CLng(before(5)) : minFileSizeUnit = CInt(before(6))
        ' An empty change presses OK on the restored values, so later tests start from the earlier
        ' preferences.
        SavePreferences(Sub(frm)
                        End Sub)
    End Sub

    <Fact>
    Public Sub WindowCommandsTileAndCloseTheDocuments()
        DuplicateCodeTests.Defaults()
        MDIJalribex.ReadSolution(DuplicateCodeTests.MakeSolution())
        For Each file1 As ClsFiles In StreamFiles
            ' Each of the three files is opened in its own viewer document.
            MDIJalribex.ShowContentForStream(file1.Name, "", True)
        Next
        Assert.Equal(3, AppFixture.Documents().Length)
        ' At first all documents share a single pane.
        Assert.Single(AppFixture.Documents().Select(Function(d) d.DockHandler.Pane).Distinct())

        MDIJalribex.MnuWindowTileHorizontally.PerformClick()
        Dim panes() As DockPane = AppFixture.Documents().Select(Function(d) d.DockHandler.Pane).ToArray()
        Assert.Equal(3, panes.Distinct().Count())
        ' Tiling horizontally gives each document its own pane, stacked top to bottom with the
        ' same left edge.
        Assert.True(panes(0).Top < panes(1).Top AndAlso panes(1).Top < panes(2).Top AndAlso panes(0).Left = panes(2).Left)

        MDIJalribex.MnuWindowTileVertically.PerformClick()
        panes = AppFixture.Documents().Select(Function(d) d.DockHandler.Pane).ToArray()
        Assert.True(panes(0).Left < panes(1).Left AndAlso panes(1).Left < panes(2).Left AndAlso panes(0).Top = panes(2).Top)

        ' The active document is the one kept by Close All But This One.
        Dim kept As IDockContent = MDIJalribex.dockPanel.ActiveDocument
        Assert.NotNull(kept)
        MDIJalribex.mnuCloseAllButThisOne.PerformClick()
        Assert.Equal({kept}, AppFixture.Documents())
        MDIJalribex.mnuFileClose.PerformClick()
        Assert.Empty(AppFixture.Documents())
        ' With no documents left, Close All is disabled.
        Assert.False(MDIJalribex.mnuCloseAll.Enabled)
    End Sub
End Class
