Partial Class OutputWindow
    Inherits Jalribex.UI.Docking.ToolWindow

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OutputWindow))
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Column1 = New System.Windows.Forms.ColumnHeader
        Me.Column2 = New System.Windows.Forms.ColumnHeader
        Me.Column3 = New System.Windows.Forms.ColumnHeader
        Me.Column4 = New System.Windows.Forms.ColumnHeader
        Me.Column5 = New System.Windows.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(0, 2)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(973, 287)
        Me.ListView1.TabIndex = 4
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Column1
        '
        Me.Column1.Text = "File"
        Me.Column1.Width = 200
        '
        'Column2
        '
        Me.Column2.Text = "No. of Text lines"
        Me.Column2.Width = 120
        '
        'Column3
        '
        Me.Column3.Name = "Column3"
        Me.Column3.Text = "No. of Code lines"
        Me.Column3.Width = 120
        '
        'Column4
        '
        Me.Column4.Text = "No. of Repeated Code"
        Me.Column4.Width = 127
        '
        'Column5
        '
        Me.Column5.Text = "% Repeated Code"
        Me.Column5.Width = 120
        '
        'OutputWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(973, 291)
        Me.Controls.Add(Me.ListView1)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
                        Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
                        Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HideOnClose = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "OutputWindow"
        Me.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockBottomAutoHide
        Me.TabText = "Output"
        Me.Text = "Output"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Column1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Column2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Column3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Column4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Column5 As System.Windows.Forms.ColumnHeader
End Class
