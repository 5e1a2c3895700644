<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainJALRIBEX
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem("&File")
        Me.mnuOpenSolution = New System.Windows.Forms.ToolStripMenuItem("&Open Solution...", Global.My.Resources.Resources.openproject)
        Me.mnuOpenDirectory = New System.Windows.Forms.ToolStripMenuItem("Open &Directory...", Global.My.Resources.Resources.openwebfolder)
        Me.mnuAddProject = New System.Windows.Forms.ToolStripMenuItem("Add &Project...", Global.My.Resources.Resources.projectexplorer)
        Me.mnuAddFolder = New System.Windows.Forms.ToolStripMenuItem("Add F&older...", Global.My.Resources.Resources.folder_page)
        Me.MnuAddFile = New System.Windows.Forms.ToolStripMenuItem("Add F&ile...", Global.My.Resources.Resources.openfile)
        Me.mnuCloseSolution = New System.Windows.Forms.ToolStripMenuItem("&Close Solution", Global.My.Resources.Resources.closeproject)
        Me._MnuRecentFile_0 = New System.Windows.Forms.ToolStripSeparator()
        Me._MnuRecentFile_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._MnuRecentFile_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._MnuRecentFile_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._MnuRecentFile_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem("E&xit")
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem("&View")
        Me.mnuViewSolutionExplorer = New System.Windows.Forms.ToolStripMenuItem("&Solution Explorer", Global.My.Resources.Resources.projectexplorer)
        Me.mnuViewOutput = New System.Windows.Forms.ToolStripMenuItem("&Output", Global.My.Resources.Resources.output)
        Me.mnuViewTaskList = New System.Windows.Forms.ToolStripMenuItem("&Task List", Global.My.Resources.Resources.tasklist)
        Me.mnuViewDuplicateFilesFinder = New System.Windows.Forms.ToolStripMenuItem("&Duplicate Files Finder", Global.My.Resources.Resources.search_my_files_icon)
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem("&Tools")
        Me.MnuFindDuplicateCode = New System.Windows.Forms.ToolStripMenuItem("Find &Duplicate Code", Global.My.Resources.Resources.codefinder)
        Me.MnuFileList = New System.Windows.Forms.ToolStripMenuItem("File &List...", Global.My.Resources.Resources.filelist)
        Me.mnuCompareDirectories = New System.Windows.Forms.ToolStripMenuItem("&Compare Directories...", Global.My.Resources.Resources.page_content)
        Me.MnuCancel = New System.Windows.Forms.ToolStripMenuItem("C&ancel", Global.My.Resources.Resources.cancel)
        Me.mnuPreferences = New System.Windows.Forms.ToolStripMenuItem("&Preferences...")
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem("&Window")
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem("&Close")
        Me.mnuCloseAll = New System.Windows.Forms.ToolStripMenuItem("Close &All", Global.My.Resources.Resources.closeall)
        Me.mnuCloseAllButThisOne = New System.Windows.Forms.ToolStripMenuItem("Close All &But This One")
        Me.MnuWindowTileHorizontally = New System.Windows.Forms.ToolStripMenuItem("Tile &Horizontally", Global.My.Resources.Resources.horizontal)
        Me.MnuWindowTileVertically = New System.Windows.Forms.ToolStripMenuItem("Tile &Vertically", Global.My.Resources.Resources.vertical)
        Me.MnuSplit = New System.Windows.Forms.ToolStripMenuItem("&Split", Global.My.Resources.Resources.split)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tbrBtnFindDuplicatedCode = New System.Windows.Forms.ToolStripButton("Find Duplicate Code", Global.My.Resources.Resources.codefinder)
        Me.tbrBtnFileList = New System.Windows.Forms.ToolStripButton("File List", Global.My.Resources.Resources.filelist)
        Me.tbrBtnCloseSolution = New System.Windows.Forms.ToolStripButton("Close Solution", Global.My.Resources.Resources.closeproject)
        Me.tbrBtnCloseAll = New System.Windows.Forms.ToolStripButton("Close All", Global.My.Resources.Resources.closeall)
        Me.tbrBtnWindowTileHorizontally = New System.Windows.Forms.ToolStripButton("Tile Horizontally", Global.My.Resources.Resources.horizontal)
        Me.tbrBtnWindowTileVertically = New System.Windows.Forms.ToolStripButton("Tile Vertically", Global.My.Resources.Resources.vertical)
        Me.tbrBtnSplit = New System.Windows.Forms.ToolStripButton("Split", Global.My.Resources.Resources.split)
        Me.TbrBtnCancel = New System.Windows.Forms.ToolStripButton("Cancel", Global.My.Resources.Resources.cancel)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.dockPanel = New WeifenLuo.WinFormsUI.Docking.DockPanel()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.MnuRecentFile = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenSolution, Me.mnuOpenDirectory, New System.Windows.Forms.ToolStripSeparator(), Me.mnuAddProject, Me.mnuAddFolder, Me.MnuAddFile, New System.Windows.Forms.ToolStripSeparator(), Me.mnuCloseSolution, Me._MnuRecentFile_0, Me._MnuRecentFile_1, Me._MnuRecentFile_2, Me._MnuRecentFile_3, Me._MnuRecentFile_4, New System.Windows.Forms.ToolStripSeparator(), Me.mnuExit})
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewSolutionExplorer, Me.mnuViewOutput, Me.mnuViewTaskList, Me.mnuViewDuplicateFilesFinder})
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuFindDuplicateCode, Me.MnuFileList, Me.mnuCompareDirectories, Me.MnuCancel, New System.Windows.Forms.ToolStripSeparator(), Me.mnuPreferences})
        Me.mnuWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileClose, Me.mnuCloseAll, Me.mnuCloseAllButThisOne, New System.Windows.Forms.ToolStripSeparator(), Me.MnuWindowTileHorizontally, Me.MnuWindowTileVertically, Me.MnuSplit})
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuTools, Me.mnuWindow})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MnuRecentFile.SetIndex(Me._MnuRecentFile_1, CType(1, Short))
        Me.MnuRecentFile.SetIndex(Me._MnuRecentFile_2, CType(2, Short))
        Me.MnuRecentFile.SetIndex(Me._MnuRecentFile_3, CType(3, Short))
        Me.MnuRecentFile.SetIndex(Me._MnuRecentFile_4, CType(4, Short))
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrBtnFindDuplicatedCode, Me.tbrBtnFileList, Me.tbrBtnCloseSolution, New System.Windows.Forms.ToolStripSeparator(), Me.tbrBtnCloseAll, Me.tbrBtnWindowTileHorizontally, Me.tbrBtnWindowTileVertically, Me.tbrBtnSplit, New System.Windows.Forms.ToolStripSeparator(), Me.TbrBtnCancel})
        Me.ToolStrip1.Name = "ToolStrip1"
        For Each button As System.Windows.Forms.ToolStripItem In Me.ToolStrip1.Items
            button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Next
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripProgressBar1.Visible = False
        '
        'dockPanel
        '
        Me.dockPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dockPanel.DocumentStyle = WeifenLuo.WinFormsUI.Docking.DocumentStyle.DockingWindow
        Me.dockPanel.Name = "dockPanel"
        Me.dockPanel.Theme = New Jalribex.UI.Docking.PlainTheme()
        '
        'MainJALRIBEX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.dockPanel)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = Global.My.Resources.Resources.duplicate_code
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainJALRIBEX"
        Me.Text = "Jalribex"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenSolution As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenDirectory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuAddFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseSolution As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MnuRecentFile_0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _MnuRecentFile_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MnuRecentFile_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MnuRecentFile_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MnuRecentFile_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuRecentFile As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSolutionExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewTaskList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewDuplicateFilesFinder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFindDuplicateCode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFileList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCompareDirectories As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseAllButThisOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuWindowTileHorizontally As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuWindowTileVertically As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSplit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbrBtnFindDuplicatedCode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrBtnFileList As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrBtnCloseSolution As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrBtnCloseAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrBtnWindowTileHorizontally As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrBtnWindowTileVertically As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrBtnSplit As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrBtnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents dockPanel As WeifenLuo.WinFormsUI.Docking.DockPanel
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
