<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fm1ModelParameters
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents rbMetric As System.Windows.Forms.RadioButton
    Friend WithEvents rbEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents btFinish As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents rtbProjectTitle As System.Windows.Forms.RichTextBox
    Friend WithEvents lbProjectTitle As System.Windows.Forms.Label
    Friend WithEvents grpmetricOption As System.Windows.Forms.GroupBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InputModelParameterFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveModelParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveModelParametersAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rtbProjectTitle = New System.Windows.Forms.RichTextBox
        Me.lbProjectTitle = New System.Windows.Forms.Label
        Me.btFinish = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.btHelp = New System.Windows.Forms.Button
        Me.grpmetricOption = New System.Windows.Forms.GroupBox
        Me.rbMetric = New System.Windows.Forms.RadioButton
        Me.rbEnglish = New System.Windows.Forms.RadioButton
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InputModelParameterFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveModelParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveModelParametersAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.HelpPrvParameter = New System.Windows.Forms.HelpProvider
        Me.grpmetricOption.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpPrvParameter
        '
        Me.HelpPrvParameter.SetHelpString(Me.rtbProjectTitle, "Project descriptions")
        '
        'rtbProjectTitle
        '
        Me.rtbProjectTitle.Location = New System.Drawing.Point(24, 52)
        Me.rtbProjectTitle.Name = "rtbProjectTitle"
        Me.HelpPrvParameter.SetShowHelp(Me.rtbProjectTitle, True)
        Me.rtbProjectTitle.Size = New System.Drawing.Size(464, 88)
        Me.rtbProjectTitle.TabIndex = 1
        Me.rtbProjectTitle.Text = "RichTextBox1"
        '
        'lbProjectTitle
        '
        Me.lbProjectTitle.Location = New System.Drawing.Point(24, 28)
        Me.lbProjectTitle.Name = "lbProjectTitle"
        Me.lbProjectTitle.Size = New System.Drawing.Size(100, 23)
        Me.lbProjectTitle.TabIndex = 0
        Me.lbProjectTitle.Text = "Project Title"
        '
        'btFinish
        '
        Me.btFinish.AutoSize = True
        Me.btFinish.Location = New System.Drawing.Point(240, 460)
        Me.btFinish.Name = "btFinish"
        Me.btFinish.Size = New System.Drawing.Size(72, 30)
        Me.btFinish.TabIndex = 19
        Me.btFinish.Text = "Finish"
        '
        'btCancel
        '
        Me.btCancel.AutoSize = True
        Me.btCancel.Location = New System.Drawing.Point(352, 460)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(80, 30)
        Me.btCancel.TabIndex = 20
        Me.btCancel.Text = "Cancel"
        '
        'btHelp
        '
        Me.btHelp.AutoSize = True
        Me.btHelp.Location = New System.Drawing.Point(460, 460)
        Me.btHelp.Name = "btHelp"
        Me.btHelp.Size = New System.Drawing.Size(75, 30)
        Me.btHelp.TabIndex = 21
        Me.btHelp.Text = "Help"
        '
        'grpmetricOption
        '
        Me.grpmetricOption.Controls.Add(Me.rbMetric)
        Me.grpmetricOption.Controls.Add(Me.rbEnglish)
        Me.grpmetricOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpmetricOption.Location = New System.Drawing.Point(24, 156)
        Me.grpmetricOption.Name = "grpmetricOption"
        Me.grpmetricOption.Size = New System.Drawing.Size(144, 80)
        Me.grpmetricOption.TabIndex = 0
        Me.grpmetricOption.TabStop = False
        Me.grpmetricOption.Text = "Metric Option"
        '
        'rbMetric
        '
        Me.rbMetric.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMetric.Location = New System.Drawing.Point(12, 52)
        Me.rbMetric.Name = "rbMetric"
        Me.rbMetric.Size = New System.Drawing.Size(104, 24)
        Me.rbMetric.TabIndex = 6
        Me.rbMetric.Text = "Metric"
        '
        'rbEnglish
        '
        Me.rbEnglish.Checked = True
        Me.rbEnglish.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpPrvParameter.SetHelpString(Me.rbEnglish, "Select the metric option")
        Me.rbEnglish.Location = New System.Drawing.Point(12, 28)
        Me.rbEnglish.Name = "rbEnglish"
        Me.HelpPrvParameter.SetShowHelp(Me.rbEnglish, True)
        Me.rbEnglish.Size = New System.Drawing.Size(104, 24)
        Me.rbEnglish.TabIndex = 5
        Me.rbEnglish.TabStop = True
        Me.rbEnglish.Text = "English"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(576, 24)
        Me.MenuStrip1.TabIndex = 29
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InputModelParameterFileToolStripMenuItem, Me.SaveModelParametersToolStripMenuItem, Me.SaveModelParametersAsToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'InputModelParameterFileToolStripMenuItem
        '
        Me.InputModelParameterFileToolStripMenuItem.Name = "InputModelParameterFileToolStripMenuItem"
        Me.InputModelParameterFileToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.InputModelParameterFileToolStripMenuItem.Text = "Input Model Parameter File"
        '
        'SaveModelParametersToolStripMenuItem
        '
        Me.SaveModelParametersToolStripMenuItem.Enabled = False
        Me.SaveModelParametersToolStripMenuItem.Name = "SaveModelParametersToolStripMenuItem"
        Me.SaveModelParametersToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SaveModelParametersToolStripMenuItem.Text = "Save Model Parameters"
        '
        'SaveModelParametersAsToolStripMenuItem
        '
        Me.SaveModelParametersAsToolStripMenuItem.Name = "SaveModelParametersAsToolStripMenuItem"
        Me.SaveModelParametersAsToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SaveModelParametersAsToolStripMenuItem.Text = "Save Model Parameters As"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.UndoToolStripMenuItem.Text = "Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.RedoToolStripMenuItem.Text = "Redo"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'HelpPrvParameter
        '
        Me.HelpPrvParameter.HelpNamespace = "Source\DORSANEX-Capacity_help.chm"
        '
        'fm1ModelParameters
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.ClientSize = New System.Drawing.Size(576, 494)
        Me.Controls.Add(Me.grpmetricOption)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btFinish)
        Me.Controls.Add(Me.lbProjectTitle)
        Me.Controls.Add(Me.rtbProjectTitle)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.HelpPrvParameter.SetHelpKeyword(Me, "parameters")
        Me.HelpPrvParameter.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.HelpPrvParameter.SetHelpString(Me, "Enter model parameters")
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fm1ModelParameters"
        Me.HelpPrvParameter.SetShowHelp(Me, True)
        Me.Text = "Model Parameters"
        Me.grpmetricOption.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpPrvParameter As System.Windows.Forms.HelpProvider

End Class
