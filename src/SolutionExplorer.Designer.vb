Imports Jalribex.UI.Docking
Imports System.Windows.Forms.DockStyle
Partial Class SolutionExplorer
    Inherits ToolWindow
    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer = Nothing

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim treeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Solution 'Jalribex.UI' (2 projects)")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SolutionExplorer))
        Me.treeView1 = New System.Windows.Forms.TreeView()
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        ' 
        ' treeView1
        ' 
        Me.treeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeView1.ImageIndex = 0
        Me.treeView1.ImageList = Me.imageList1
        Me.treeView1.Indent = 19
        Me.treeView1.Location = New System.Drawing.Point(0, 24)
        Me.treeView1.Name = "treeView1"
        treeNode1.Name = ""
        treeNode1.Text = "Solution 'Jalribex.UI' (2 projects)"
        Me.treeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {treeNode1})
        Me.treeView1.SelectedImageIndex = 0
        Me.treeView1.Size = New System.Drawing.Size(245, 297)
        Me.treeView1.TabIndex = 0
        ' 
        ' imageList1
        ' 
        Me.imageList1.ImageStream = DirectCast(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.imageList1.Images.SetKeyName(0, "")
        Me.imageList1.Images.SetKeyName(1, "projectgeneral.png")
        Me.imageList1.Images.SetKeyName(2, "filelist.png")
        Me.imageList1.Images.SetKeyName(3, "blankfile.png")
        ' 
        ' SolutionExplorer
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        Me.ClientSize = New System.Drawing.Size(245, 322)
        Me.Controls.Add(Me.treeView1)
        Me.DockAreas = (CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom), WeifenLuo.WinFormsUI.Docking.DockAreas))
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HideOnClose = True
        Me.Icon = DirectCast(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SolutionExplorer"
        Me.Padding = New System.Windows.Forms.Padding(0, 24, 0, 1)
        Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
        Me.TabText = "Solution Explorer"
        Me.Text = "Solution Explorer"
        Me.ResumeLayout(False)

    End Sub
    Private imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents treeView1 As System.Windows.Forms.TreeView
End Class
