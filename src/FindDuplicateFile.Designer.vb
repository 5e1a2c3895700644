<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FindDuplicateFile
    Inherits Jalribex.UI.Docking.ToolWindow

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.TbrBnFindDuplicateFiles = New System.Windows.Forms.ToolStripButton
        Me.TreeViewExplorer1 = New Jalribex.TVExplorer.TreeViewExplorer
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrBnFindDuplicateFiles})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(282, 25)
        Me.ToolStrip1.TabIndex = 16
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TbrBnFindDuplicateFiles
        '
        Me.TbrBnFindDuplicateFiles.Image = Global.My.Resources.Resources.search_my_files_icon
        Me.TbrBnFindDuplicateFiles.ImageTransparentColor = System.Drawing.Color.White
        Me.TbrBnFindDuplicateFiles.Name = "TbrBnFindDuplicateFiles"
        Me.TbrBnFindDuplicateFiles.Size = New System.Drawing.Size(129, 22)
        Me.TbrBnFindDuplicateFiles.Text = "&Find Duplicate Files"
        '
        'TreeViewExplorer1
        '
        Me.TreeViewExplorer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TreeViewExplorer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewExplorer1.Location = New System.Drawing.Point(0, 25)
        Me.TreeViewExplorer1.Name = "TreeViewExplorer1"
        Me.TreeViewExplorer1.ShowRootLines = False
        Me.TreeViewExplorer1.Size = New System.Drawing.Size(282, 447)
        Me.TreeViewExplorer1.StartUpDirectory = Jalribex.TVExplorer.TreeViewExplorer.StartDir.None
        Me.TreeViewExplorer1.TabIndex = 17
        '
        'FindDuplicateFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(282, 472)
        Me.Controls.Add(Me.TreeViewExplorer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HideOnClose = True
        Me.Name = "FindDuplicateFile"
        Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TabText = "Duplicate Files Finder"
        Me.Text = "Duplicate Files Finder"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TbrBnFindDuplicateFiles As System.Windows.Forms.ToolStripButton
    Friend WithEvents TreeViewExplorer1 As Jalribex.TVExplorer.TreeViewExplorer
End Class
