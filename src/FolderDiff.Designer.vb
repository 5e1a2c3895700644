<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FolderDiff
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
    Private components As System.ComponentModel.Container = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.label1 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.cmdSource = New System.Windows.Forms.Button()
        Me.cmdDestination = New System.Windows.Forms.Button()
        Me.txtDestination = New System.Windows.Forms.TextBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.cmdCompare = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(11, 9)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(45, 15)
        Me.label1.TabIndex = 0
        Me.label1.Text = "Source:"
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(11, 58)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(85, 15)
        Me.label2.TabIndex = 3
        Me.label2.Text = "Destination:"
        '
        'txtSource
        '
        Me.txtSource.Location = New System.Drawing.Point(25, 29)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.ReadOnly = True
        Me.txtSource.Size = New System.Drawing.Size(273, 20)
        Me.txtSource.TabIndex = 1
        '
        'cmdSource
        '
        Me.cmdSource.Location = New System.Drawing.Point(299, 29)
        Me.cmdSource.Name = "cmdSource"
        Me.cmdSource.Size = New System.Drawing.Size(28, 20)
        Me.cmdSource.TabIndex = 2
        Me.cmdSource.Text = "..."
        '
        'cmdDestination
        '
        Me.cmdDestination.Location = New System.Drawing.Point(299, 78)
        Me.cmdDestination.Name = "cmdDestination"
        Me.cmdDestination.Size = New System.Drawing.Size(28, 20)
        Me.cmdDestination.TabIndex = 5
        Me.cmdDestination.Text = "..."
        '
        'txtDestination
        '
        Me.txtDestination.Location = New System.Drawing.Point(25, 79)
        Me.txtDestination.Name = "txtDestination"
        Me.txtDestination.ReadOnly = True
        Me.txtDestination.Size = New System.Drawing.Size(273, 20)
        Me.txtDestination.TabIndex = 4
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(124, 125)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(84, 25)
        Me.CmdCancel.TabIndex = 12
        Me.CmdCancel.Text = "&Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = False
        '
        'cmdCompare
        '
        Me.cmdCompare.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCompare.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCompare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCompare.Location = New System.Drawing.Point(14, 125)
        Me.cmdCompare.Name = "cmdCompare"
        Me.cmdCompare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCompare.Size = New System.Drawing.Size(84, 25)
        Me.cmdCompare.TabIndex = 11
        Me.cmdCompare.Text = "C&ompare"
        Me.cmdCompare.UseVisualStyleBackColor = False
        '
        'FolderDiff
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(343, 167)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.cmdCompare)
        Me.Controls.Add(Me.cmdDestination)
        Me.Controls.Add(Me.txtDestination)
        Me.Controls.Add(Me.txtSource)
        Me.Controls.Add(Me.cmdSource)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FolderDiff"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compare Directories"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private label1 As System.Windows.Forms.Label
    Private label2 As System.Windows.Forms.Label
    Private txtSource As System.Windows.Forms.TextBox
    Private WithEvents cmdSource As System.Windows.Forms.Button
    Private WithEvents cmdDestination As System.Windows.Forms.Button
    Private txtDestination As System.Windows.Forms.TextBox
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdCompare As System.Windows.Forms.Button
End Class
