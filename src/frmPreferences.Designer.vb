<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPreferences
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.LblNumberOfLines = New System.Windows.Forms.Label()
        Me.CmboNLinesInBlockText = New System.Windows.Forms.ComboBox()
        Me.ChkMatchCase = New System.Windows.Forms.CheckBox()
        Me.ChkIncludeComments = New System.Windows.Forms.CheckBox()
        Me.ChkIncludeSubFolder = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtMaxNoOfFile = New System.Windows.Forms.TextBox()
        Me.ChkIncludeDesignerFile = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtFileExtensions = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.nmMin = New System.Windows.Forms.NumericUpDown()
        Me.rdbLMega = New System.Windows.Forms.RadioButton()
        Me.rdbLKilo = New System.Windows.Forms.RadioButton()
        Me.rdbLUnit = New System.Windows.Forms.RadioButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.nmMax = New System.Windows.Forms.NumericUpDown()
        Me.rdbMMega = New System.Windows.Forms.RadioButton()
        Me.rdbMKilo = New System.Windows.Forms.RadioButton()
        Me.rdbMUnit = New System.Windows.Forms.RadioButton()
        Me.txtExtension = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.ChkIncludeSubFolder_Diff = New System.Windows.Forms.CheckBox()
        Me.chkBinary = New System.Windows.Forms.CheckBox()
        Me.rbFast = New System.Windows.Forms.RadioButton()
        Me.rbMedium = New System.Windows.Forms.RadioButton()
        Me.rbSlow = New System.Windows.Forms.RadioButton()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.nmMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.nmMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(119, 289)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(84, 25)
        Me.CmdCancel.TabIndex = 7
        Me.CmdCancel.Text = "&Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = False
        '
        'CmdOK
        '
        Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOK.Location = New System.Drawing.Point(15, 289)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(84, 25)
        Me.CmdOK.TabIndex = 6
        Me.CmdOK.Text = "&Ok"
        Me.CmdOK.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(322, 267)
        Me.TabControl1.TabIndex = 16
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.LblNumberOfLines)
        Me.TabPage1.Controls.Add(Me.CmboNLinesInBlockText)
        Me.TabPage1.Controls.Add(Me.ChkMatchCase)
        Me.TabPage1.Controls.Add(Me.ChkIncludeComments)
        Me.TabPage1.Controls.Add(Me.ChkIncludeSubFolder)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TxtMaxNoOfFile)
        Me.TabPage1.Controls.Add(Me.ChkIncludeDesignerFile)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.TxtFileExtensions)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(314, 241)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Duplicate Code"
        '
        'LblNumberOfLines
        '
        Me.LblNumberOfLines.AutoSize = True
        Me.LblNumberOfLines.Location = New System.Drawing.Point(148, 74)
        Me.LblNumberOfLines.Name = "LblNumberOfLines"
        Me.LblNumberOfLines.Size = New System.Drawing.Size(129, 13)
        Me.LblNumberOfLines.TabIndex = 26
        Me.LblNumberOfLines.Text = "Number of Lines to Match"
        '
        'CmboNLinesInBlockText
        '
        Me.CmboNLinesInBlockText.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmboNLinesInBlockText.FormattingEnabled = True
        Me.CmboNLinesInBlockText.Items.AddRange(New Object() {"5", "10", "15", "20", "30", "40", "50", "100"})
        Me.CmboNLinesInBlockText.Location = New System.Drawing.Point(13, 71)
        Me.CmboNLinesInBlockText.Name = "CmboNLinesInBlockText"
        Me.CmboNLinesInBlockText.Size = New System.Drawing.Size(70, 21)
        Me.CmboNLinesInBlockText.TabIndex = 25
        '
        'ChkMatchCase
        '
        Me.ChkMatchCase.AutoSize = True
        Me.ChkMatchCase.Location = New System.Drawing.Point(13, 207)
        Me.ChkMatchCase.Name = "ChkMatchCase"
        Me.ChkMatchCase.Size = New System.Drawing.Size(82, 17)
        Me.ChkMatchCase.TabIndex = 24
        Me.ChkMatchCase.Text = "Match case"
        Me.ChkMatchCase.UseVisualStyleBackColor = True
        '
        'ChkIncludeComments
        '
        Me.ChkIncludeComments.AutoSize = True
        Me.ChkIncludeComments.Location = New System.Drawing.Point(13, 174)
        Me.ChkIncludeComments.Name = "ChkIncludeComments"
        Me.ChkIncludeComments.Size = New System.Drawing.Size(136, 17)
        Me.ChkIncludeComments.TabIndex = 23
        Me.ChkIncludeComments.Text = "Include Comment Lines"
        Me.ChkIncludeComments.UseVisualStyleBackColor = True
        '
        'ChkIncludeSubFolder
        '
        Me.ChkIncludeSubFolder.AutoSize = True
        Me.ChkIncludeSubFolder.Location = New System.Drawing.Point(13, 142)
        Me.ChkIncludeSubFolder.Name = "ChkIncludeSubFolder"
        Me.ChkIncludeSubFolder.Size = New System.Drawing.Size(249, 17)
        Me.ChkIncludeSubFolder.TabIndex = 22
        Me.ChkIncludeSubFolder.Text = "Include Subdirectories (When open Directories)"
        Me.ChkIncludeSubFolder.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(150, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(127, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Maximum Number of Files"
        '
        'TxtMaxNoOfFile
        '
        Me.TxtMaxNoOfFile.Location = New System.Drawing.Point(13, 45)
        Me.TxtMaxNoOfFile.Name = "TxtMaxNoOfFile"
        Me.TxtMaxNoOfFile.Size = New System.Drawing.Size(70, 20)
        Me.TxtMaxNoOfFile.TabIndex = 21
        Me.TxtMaxNoOfFile.Text = "200"
        '
        'ChkIncludeDesignerFile
        '
        Me.ChkIncludeDesignerFile.AutoSize = True
        Me.ChkIncludeDesignerFile.Location = New System.Drawing.Point(13, 110)
        Me.ChkIncludeDesignerFile.Name = "ChkIncludeDesignerFile"
        Me.ChkIncludeDesignerFile.Size = New System.Drawing.Size(273, 17)
        Me.ChkIncludeDesignerFile.TabIndex = 19
        Me.ChkIncludeDesignerFile.Text = "Include Designer Files (*.Designer.vb, *.Designer.vc)"
        Me.ChkIncludeDesignerFile.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(150, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "File Extensions"
        '
        'TxtFileExtensions
        '
        Me.TxtFileExtensions.Location = New System.Drawing.Point(13, 18)
        Me.TxtFileExtensions.Name = "TxtFileExtensions"
        Me.TxtFileExtensions.Size = New System.Drawing.Size(131, 20)
        Me.TxtFileExtensions.TabIndex = 18
        Me.TxtFileExtensions.Text = ".vb;.vc;.php;.bas;.ashx;.asax;.aspx;.aspx.cs;.aspx.vb;.html;.xml;.css;.hxx;.cxx;.h" & _
            ";"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Controls.Add(Me.txtExtension)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(314, 241)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Duplicate File"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(213, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "File Extensions"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.nmMin)
        Me.GroupBox6.Controls.Add(Me.rdbLMega)
        Me.GroupBox6.Controls.Add(Me.rdbLKilo)
        Me.GroupBox6.Controls.Add(Me.rdbLUnit)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 58)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(284, 52)
        Me.GroupBox6.TabIndex = 26
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Exclude Sizes Less Than"
        '
        'nmMin
        '
        Me.nmMin.Location = New System.Drawing.Point(11, 21)
        Me.nmMin.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.nmMin.Name = "nmMin"
        Me.nmMin.Size = New System.Drawing.Size(54, 20)
        Me.nmMin.TabIndex = 2
        '
        'rdbLMega
        '
        Me.rdbLMega.AutoSize = True
        Me.rdbLMega.Location = New System.Drawing.Point(225, 21)
        Me.rdbLMega.Name = "rdbLMega"
        Me.rdbLMega.Size = New System.Drawing.Size(41, 17)
        Me.rdbLMega.TabIndex = 1
        Me.rdbLMega.Text = "MB"
        Me.rdbLMega.UseVisualStyleBackColor = True
        '
        'rdbLKilo
        '
        Me.rdbLKilo.AutoSize = True
        Me.rdbLKilo.Location = New System.Drawing.Point(158, 23)
        Me.rdbLKilo.Name = "rdbLKilo"
        Me.rdbLKilo.Size = New System.Drawing.Size(39, 17)
        Me.rdbLKilo.TabIndex = 1
        Me.rdbLKilo.Text = "KB"
        Me.rdbLKilo.UseVisualStyleBackColor = True
        '
        'rdbLUnit
        '
        Me.rdbLUnit.AutoSize = True
        Me.rdbLUnit.Checked = True
        Me.rdbLUnit.Location = New System.Drawing.Point(87, 23)
        Me.rdbLUnit.Name = "rdbLUnit"
        Me.rdbLUnit.Size = New System.Drawing.Size(51, 17)
        Me.rdbLUnit.TabIndex = 1
        Me.rdbLUnit.TabStop = True
        Me.rdbLUnit.Text = "Bytes"
        Me.rdbLUnit.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.nmMax)
        Me.GroupBox7.Controls.Add(Me.rdbMMega)
        Me.GroupBox7.Controls.Add(Me.rdbMKilo)
        Me.GroupBox7.Controls.Add(Me.rdbMUnit)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 130)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(284, 52)
        Me.GroupBox7.TabIndex = 25
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Exclude Sizes More Than"
        '
        'nmMax
        '
        Me.nmMax.Location = New System.Drawing.Point(11, 19)
        Me.nmMax.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.nmMax.Name = "nmMax"
        Me.nmMax.Size = New System.Drawing.Size(54, 20)
        Me.nmMax.TabIndex = 2
        '
        'rdbMMega
        '
        Me.rdbMMega.AutoSize = True
        Me.rdbMMega.Location = New System.Drawing.Point(225, 18)
        Me.rdbMMega.Name = "rdbMMega"
        Me.rdbMMega.Size = New System.Drawing.Size(41, 17)
        Me.rdbMMega.TabIndex = 1
        Me.rdbMMega.Text = "MB"
        Me.rdbMMega.UseVisualStyleBackColor = True
        '
        'rdbMKilo
        '
        Me.rdbMKilo.AutoSize = True
        Me.rdbMKilo.Location = New System.Drawing.Point(158, 19)
        Me.rdbMKilo.Name = "rdbMKilo"
        Me.rdbMKilo.Size = New System.Drawing.Size(39, 17)
        Me.rdbMKilo.TabIndex = 1
        Me.rdbMKilo.Text = "KB"
        Me.rdbMKilo.UseVisualStyleBackColor = True
        '
        'rdbMUnit
        '
        Me.rdbMUnit.AutoSize = True
        Me.rdbMUnit.Checked = True
        Me.rdbMUnit.Location = New System.Drawing.Point(87, 19)
        Me.rdbMUnit.Name = "rdbMUnit"
        Me.rdbMUnit.Size = New System.Drawing.Size(51, 17)
        Me.rdbMUnit.TabIndex = 1
        Me.rdbMUnit.TabStop = True
        Me.rdbMUnit.Text = "Bytes"
        Me.rdbMUnit.UseVisualStyleBackColor = True
        '
        'txtExtension
        '
        Me.txtExtension.AutoCompleteCustomSource.AddRange(New String() {"*.*", "*.doc", "*.pdf", "*.exe", "*.rar;*.zip"})
        Me.txtExtension.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtExtension.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtExtension.Location = New System.Drawing.Point(9, 19)
        Me.txtExtension.MaxLength = 256
        Me.txtExtension.Name = "txtExtension"
        Me.txtExtension.Size = New System.Drawing.Size(190, 20)
        Me.txtExtension.TabIndex = 24
        Me.txtExtension.Text = "*.pdf;*.doc;*.html;*.jpg;*.png;*.bmp;"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.ChkIncludeSubFolder_Diff)
        Me.TabPage3.Controls.Add(Me.chkBinary)
        Me.TabPage3.Controls.Add(Me.rbFast)
        Me.TabPage3.Controls.Add(Me.rbMedium)
        Me.TabPage3.Controls.Add(Me.rbSlow)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(314, 241)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "File Comparison"
        '
        'ChkIncludeSubFolder_Diff
        '
        Me.ChkIncludeSubFolder_Diff.AutoSize = True
        Me.ChkIncludeSubFolder_Diff.Location = New System.Drawing.Point(15, 82)
        Me.ChkIncludeSubFolder_Diff.Name = "ChkIncludeSubFolder_Diff"
        Me.ChkIncludeSubFolder_Diff.Size = New System.Drawing.Size(264, 17)
        Me.ChkIncludeSubFolder_Diff.TabIndex = 22
        Me.ChkIncludeSubFolder_Diff.Text = "Include Subdirectories (When compare directories)"
        Me.ChkIncludeSubFolder_Diff.UseVisualStyleBackColor = True
        '
        'chkBinary
        '
        Me.chkBinary.Location = New System.Drawing.Point(15, 55)
        Me.chkBinary.Name = "chkBinary"
        Me.chkBinary.Size = New System.Drawing.Size(83, 16)
        Me.chkBinary.TabIndex = 21
        Me.chkBinary.Text = "Binary"
        '
        'rbFast
        '
        Me.rbFast.Checked = True
        Me.rbFast.Location = New System.Drawing.Point(15, 17)
        Me.rbFast.Name = "rbFast"
        Me.rbFast.Size = New System.Drawing.Size(45, 24)
        Me.rbFast.TabIndex = 18
        Me.rbFast.TabStop = True
        Me.rbFast.Text = "Fast"
        '
        'rbMedium
        '
        Me.rbMedium.Location = New System.Drawing.Point(79, 18)
        Me.rbMedium.Name = "rbMedium"
        Me.rbMedium.Size = New System.Drawing.Size(69, 24)
        Me.rbMedium.TabIndex = 19
        Me.rbMedium.Text = "Medium"
        '
        'rbSlow
        '
        Me.rbSlow.Location = New System.Drawing.Point(161, 17)
        Me.rbSlow.Name = "rbSlow"
        Me.rbSlow.Size = New System.Drawing.Size(83, 24)
        Me.rbSlow.TabIndex = 20
        Me.rbSlow.Text = "Slow/Best"
        '
        'frmPreferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(349, 325)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreferences"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferences"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.nmMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.nmMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents LblNumberOfLines As System.Windows.Forms.Label
    Friend WithEvents CmboNLinesInBlockText As System.Windows.Forms.ComboBox
    Friend WithEvents ChkMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIncludeComments As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIncludeSubFolder As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtMaxNoOfFile As System.Windows.Forms.TextBox
    Friend WithEvents ChkIncludeDesignerFile As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtFileExtensions As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents nmMin As System.Windows.Forms.NumericUpDown
    Private WithEvents rdbLMega As System.Windows.Forms.RadioButton
    Private WithEvents rdbLKilo As System.Windows.Forms.RadioButton
    Private WithEvents rdbLUnit As System.Windows.Forms.RadioButton
    Private WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents nmMax As System.Windows.Forms.NumericUpDown
    Private WithEvents rdbMMega As System.Windows.Forms.RadioButton
    Private WithEvents rdbMKilo As System.Windows.Forms.RadioButton
    Private WithEvents rdbMUnit As System.Windows.Forms.RadioButton
    Private WithEvents txtExtension As System.Windows.Forms.TextBox
    Friend WithEvents ChkIncludeSubFolder_Diff As System.Windows.Forms.CheckBox
    Private WithEvents chkBinary As System.Windows.Forms.CheckBox
    Private WithEvents rbFast As System.Windows.Forms.RadioButton
    Private WithEvents rbMedium As System.Windows.Forms.RadioButton
    Private WithEvents rbSlow As System.Windows.Forms.RadioButton
End Class
