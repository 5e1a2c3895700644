Imports WeifenLuo.WinFormsUI.Docking

<Collection("App")>
Public Class StartTests

    <Fact>
    Public Sub MainWindowStartsWithItsToolWindows()
        Assert.True(MDIJalribex.Visible)
        Assert.True(frmSplash.IsDisposed)
        Assert.StartsWith("Trial version, ", frmSplash.lblVersion.Text)
        Assert.False(ProfessionalEdition)
        Assert.Equal(DockState.DockRight, MDIJalribex.m_solutionExplorer.DockState)
        Assert.Equal(DockState.DockBottomAutoHide, MDIJalribex.m_outputWindow.DockState)
        Assert.Equal(DockState.DockBottom, MDIJalribex.m_taskList.DockState)
        Assert.NotNull(StreamFiles)
        Assert.False(MDIJalribex.MnuCancel.Visible)
    End Sub
End Class
