Partial Class TaskList
    Inherits Jalribex.UI.Docking.ToolWindow

    'Descrizione: Overload del metodo Dispose utilizzato per la pulizia del componente.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    'Non eliminare
    Private components As System.ComponentModel.IContainer

    'Descrizione: Metodo generato da Progettazione Windows Form per supportare
    'la modifica utilizzando l'Editor di codice.
    'Non eliminare o modificare esternamente il metodo utilizzando l'Editor di codice.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaskList))
        Me.myListView = New System.Windows.Forms.ListView
        Me.clnFileName = New System.Windows.Forms.ColumnHeader
        Me.clnCodeLine = New System.Windows.Forms.ColumnHeader
        Me.clnToLine = New System.Windows.Forms.ColumnHeader
        Me.clnBlockId = New System.Windows.Forms.ColumnHeader
        Me.clnFolder = New System.Windows.Forms.ColumnHeader
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ctxListView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenFileWithDefaultProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.openContainingFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteGroupCheckedFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.deleteSelectedFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxListView.SuspendLayout()
        Me.SuspendLayout()
        '
        'myListView
        '
        Me.myListView.Location = New System.Drawing.Point(0, 0)
        Me.myListView.Name = "myListView"
        Me.myListView.Size = New System.Drawing.Size(121, 97)
        Me.myListView.TabIndex = 0
        Me.myListView.UseCompatibleStateImageBehavior = False
        '
        'clnFileName
        '
        Me.clnFileName.Text = "File Name"
        Me.clnFileName.Width = 200
        '
        'clnCodeLine
        '
        Me.clnCodeLine.Text = "Code Line"
        Me.clnCodeLine.Width = 80
        '
        'clnToLine
        '
        Me.clnToLine.Text = "To"
        '
        'clnBlockId
        '
        Me.clnBlockId.Text = "ID #"
        Me.clnBlockId.Width = 80
        '
        'clnFolder
        '
        Me.clnFolder.Text = "Location"
        Me.clnFolder.Width = 337
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnFileName, Me.clnCodeLine, Me.clnToLine, Me.clnBlockId, Me.clnFolder})
        Me.ListView1.ContextMenuStrip = Me.ctxListView
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.Location = New System.Drawing.Point(0, 3)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(1133, 395)
        Me.ListView1.TabIndex = 4
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ctxListView
        '
        Me.ctxListView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenFileWithDefaultProgramToolStripMenuItem, Me.openContainingFolderToolStripMenuItem, Me.ToolStripSeparator1, Me.DeleteGroupCheckedFilesToolStripMenuItem, Me.deleteSelectedFileToolStripMenuItem})
        Me.ctxListView.Name = "ctxListView"
        Me.ctxListView.Size = New System.Drawing.Size(241, 98)
        '
        'OpenFileWithDefaultProgramToolStripMenuItem
        '
        Me.OpenFileWithDefaultProgramToolStripMenuItem.Name = "OpenFileWithDefaultProgramToolStripMenuItem"
        Me.OpenFileWithDefaultProgramToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.OpenFileWithDefaultProgramToolStripMenuItem.Text = "Open File with Default Program"
        '
        'openContainingFolderToolStripMenuItem
        '
        Me.openContainingFolderToolStripMenuItem.Name = "openContainingFolderToolStripMenuItem"
        Me.openContainingFolderToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.openContainingFolderToolStripMenuItem.Text = "Open Containing Folder"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(237, 6)
        '
        'DeleteGroupCheckedFilesToolStripMenuItem
        '
        Me.DeleteGroupCheckedFilesToolStripMenuItem.Name = "DeleteGroupCheckedFilesToolStripMenuItem"
        Me.DeleteGroupCheckedFilesToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.DeleteGroupCheckedFilesToolStripMenuItem.Text = "Delete Group Checked Files"
        '
        'deleteSelectedFileToolStripMenuItem
        '
        Me.deleteSelectedFileToolStripMenuItem.Name = "deleteSelectedFileToolStripMenuItem"
        Me.deleteSelectedFileToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.deleteSelectedFileToolStripMenuItem.Text = "Delete All Checked Files"
        '
        'TaskList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1133, 401)
        Me.Controls.Add(Me.ListView1)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HideOnClose = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TaskList"
        Me.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockBottom
        Me.TabText = "Task List"
        Me.Text = "Task List"
        Me.ctxListView.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents myListView As System.Windows.Forms.ListView
    Private WithEvents clnFileName As System.Windows.Forms.ColumnHeader
    Private WithEvents clnCodeLine As System.Windows.Forms.ColumnHeader
    Private WithEvents clnToLine As System.Windows.Forms.ColumnHeader
    Private WithEvents clnBlockId As System.Windows.Forms.ColumnHeader
    Private WithEvents clnFolder As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Private WithEvents ctxListView As System.Windows.Forms.ContextMenuStrip
    Private WithEvents deleteSelectedFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents openContainingFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileWithDefaultProgramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteGroupCheckedFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
