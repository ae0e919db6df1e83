<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fm2Sediment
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetRowNumbersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InputSedimentFromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveSedimentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveSedimentAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btFinish = New System.Windows.Forms.Button()
        Me.HelpPrvSediment = New System.Windows.Forms.HelpProvider()
        Me.gbSize = New System.Windows.Forms.GroupBox()
        Me.dgvSize = New System.Windows.Forms.DataGridView()
        Me.gbBed = New System.Windows.Forms.GroupBox()
        Me.dgvBed = New System.Windows.Forms.DataGridView()
        Me.gbEquation = New System.Windows.Forms.GroupBox()
        Me.clbEquation = New System.Windows.Forms.CheckedListBox()
        Me.gbSensitivity = New System.Windows.Forms.GroupBox()
        Me.cbSensitivity = New System.Windows.Forms.CheckBox()
        Me.lbMinMaxNo = New System.Windows.Forms.Label()
        Me.lbCoef1 = New System.Windows.Forms.Label()
        Me.tbCoef1Min = New System.Windows.Forms.TextBox()
        Me.tbCoef1Max = New System.Windows.Forms.TextBox()
        Me.tbCoef1No = New System.Windows.Forms.TextBox()
        Me.lbCoef2 = New System.Windows.Forms.Label()
        Me.tbCoef2Min = New System.Windows.Forms.TextBox()
        Me.tbCoef2Max = New System.Windows.Forms.TextBox()
        Me.tbCoef2No = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.gbSize.SuspendLayout()
        CType(Me.dgvSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBed.SuspendLayout()
        CType(Me.dgvBed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbEquation.SuspendLayout()
        Me.gbSensitivity.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenu, Me.CopyToolStripMenu, Me.PasteToolStripMenu, Me.ToolStripSeparator1, Me.InsertRowsToolStripMenuItem, Me.DeleteRowsToolStripMenuItem, Me.ToolStripSeparator2, Me.ClearAllToolStripMenuItem, Me.ToolStripSeparator3, Me.SetRowNumbersToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(169, 176)
        '
        'CutToolStripMenu
        '
        Me.CutToolStripMenu.Name = "CutToolStripMenu"
        Me.CutToolStripMenu.Size = New System.Drawing.Size(168, 22)
        Me.CutToolStripMenu.Text = "Cut"
        '
        'CopyToolStripMenu
        '
        Me.CopyToolStripMenu.Name = "CopyToolStripMenu"
        Me.CopyToolStripMenu.Size = New System.Drawing.Size(168, 22)
        Me.CopyToolStripMenu.Text = "Copy"
        '
        'PasteToolStripMenu
        '
        Me.PasteToolStripMenu.Name = "PasteToolStripMenu"
        Me.PasteToolStripMenu.Size = New System.Drawing.Size(168, 22)
        Me.PasteToolStripMenu.Text = "Paste"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(165, 6)
        '
        'InsertRowsToolStripMenuItem
        '
        Me.InsertRowsToolStripMenuItem.Name = "InsertRowsToolStripMenuItem"
        Me.InsertRowsToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.InsertRowsToolStripMenuItem.Text = "Insert Rows"
        '
        'DeleteRowsToolStripMenuItem
        '
        Me.DeleteRowsToolStripMenuItem.Name = "DeleteRowsToolStripMenuItem"
        Me.DeleteRowsToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.DeleteRowsToolStripMenuItem.Text = "Delete Rows"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(165, 6)
        '
        'ClearAllToolStripMenuItem
        '
        Me.ClearAllToolStripMenuItem.Name = "ClearAllToolStripMenuItem"
        Me.ClearAllToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ClearAllToolStripMenuItem.Text = "Clear All"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(165, 6)
        '
        'SetRowNumbersToolStripMenuItem
        '
        Me.SetRowNumbersToolStripMenuItem.Name = "SetRowNumbersToolStripMenuItem"
        Me.SetRowNumbersToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.SetRowNumbersToolStripMenuItem.Text = "Set Row Numbers"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(827, 24)
        Me.MenuStrip1.TabIndex = 7
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InputSedimentFromFileToolStripMenuItem, Me.SaveSedimentToolStripMenuItem, Me.SaveSedimentAsToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'InputSedimentFromFileToolStripMenuItem
        '
        Me.InputSedimentFromFileToolStripMenuItem.Name = "InputSedimentFromFileToolStripMenuItem"
        Me.InputSedimentFromFileToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.InputSedimentFromFileToolStripMenuItem.Text = "Input Sediment from File ..."
        '
        'SaveSedimentToolStripMenuItem
        '
        Me.SaveSedimentToolStripMenuItem.Enabled = False
        Me.SaveSedimentToolStripMenuItem.Name = "SaveSedimentToolStripMenuItem"
        Me.SaveSedimentToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.SaveSedimentToolStripMenuItem.Text = "Save Sediment"
        '
        'SaveSedimentAsToolStripMenuItem
        '
        Me.SaveSedimentAsToolStripMenuItem.Name = "SaveSedimentAsToolStripMenuItem"
        Me.SaveSedimentAsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.SaveSedimentAsToolStripMenuItem.Text = "Save Sediment As"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator4})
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(100, 6)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btHelp
        '
        Me.btHelp.AutoSize = True
        Me.btHelp.Location = New System.Drawing.Point(691, 551)
        Me.btHelp.Name = "btHelp"
        Me.btHelp.Size = New System.Drawing.Size(75, 30)
        Me.btHelp.TabIndex = 24
        Me.btHelp.Text = "Help"
        '
        'btCancel
        '
        Me.btCancel.AutoSize = True
        Me.btCancel.Location = New System.Drawing.Point(583, 551)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(80, 30)
        Me.btCancel.TabIndex = 23
        Me.btCancel.Text = "Cancel"
        '
        'btFinish
        '
        Me.btFinish.AutoSize = True
        Me.btFinish.Location = New System.Drawing.Point(471, 551)
        Me.btFinish.Name = "btFinish"
        Me.btFinish.Size = New System.Drawing.Size(72, 30)
        Me.btFinish.TabIndex = 22
        Me.btFinish.Text = "Finish"
        '
        'HelpPrvSediment
        '
        Me.HelpPrvSediment.HelpNamespace = "Source\DORSANEX-Capacity_help.chm"
        '
        'gbSize
        '
        Me.gbSize.Controls.Add(Me.dgvSize)
        Me.gbSize.Location = New System.Drawing.Point(12, 27)
        Me.gbSize.Name = "gbSize"
        Me.gbSize.Size = New System.Drawing.Size(300, 240)
        Me.gbSize.TabIndex = 25
        Me.gbSize.TabStop = False
        Me.gbSize.Text = "Sediment size classes"
        '
        'dgvSize
        '
        Me.dgvSize.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSize.ContextMenuStrip = Me.ContextMenuStrip1
        Me.HelpPrvSediment.SetHelpString(Me.dgvSize, "One row per size class: lower and upper diameter (mm), in ascending order")
        Me.dgvSize.Location = New System.Drawing.Point(6, 19)
        Me.dgvSize.Name = "dgvSize"
        Me.HelpPrvSediment.SetShowHelp(Me.dgvSize, True)
        Me.dgvSize.Size = New System.Drawing.Size(288, 215)
        Me.dgvSize.TabIndex = 0
        '
        'gbBed
        '
        Me.gbBed.Controls.Add(Me.dgvBed)
        Me.gbBed.Location = New System.Drawing.Point(318, 27)
        Me.gbBed.Name = "gbBed"
        Me.gbBed.Size = New System.Drawing.Size(497, 240)
        Me.gbBed.TabIndex = 26
        Me.gbBed.TabStop = False
        Me.gbBed.Text = "Bed material fractions (one row per river reach)"
        '
        'dgvBed
        '
        Me.dgvBed.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBed.ContextMenuStrip = Me.ContextMenuStrip1
        Me.HelpPrvSediment.SetHelpString(Me.dgvBed, "One row per river reach, one fraction per size class; each row adds up to 1")
        Me.dgvBed.Location = New System.Drawing.Point(6, 19)
        Me.dgvBed.Name = "dgvBed"
        Me.HelpPrvSediment.SetShowHelp(Me.dgvBed, True)
        Me.dgvBed.Size = New System.Drawing.Size(485, 215)
        Me.dgvBed.TabIndex = 0
        '
        'gbEquation
        '
        Me.gbEquation.Controls.Add(Me.clbEquation)
        Me.gbEquation.Location = New System.Drawing.Point(12, 273)
        Me.gbEquation.Name = "gbEquation"
        Me.gbEquation.Size = New System.Drawing.Size(500, 268)
        Me.gbEquation.TabIndex = 27
        Me.gbEquation.TabStop = False
        Me.gbEquation.Text = "Sediment transport equations"
        '
        'clbEquation
        '
        Me.clbEquation.CheckOnClick = True
        Me.clbEquation.HorizontalScrollbar = True
        Me.clbEquation.Location = New System.Drawing.Point(6, 19)
        Me.clbEquation.Name = "clbEquation"
        Me.clbEquation.Size = New System.Drawing.Size(488, 244)
        Me.clbEquation.TabIndex = 0
        '
        'gbSensitivity
        '
        Me.gbSensitivity.Controls.Add(Me.cbSensitivity)
        Me.gbSensitivity.Controls.Add(Me.lbMinMaxNo)
        Me.gbSensitivity.Controls.Add(Me.lbCoef1)
        Me.gbSensitivity.Controls.Add(Me.tbCoef1Min)
        Me.gbSensitivity.Controls.Add(Me.tbCoef1Max)
        Me.gbSensitivity.Controls.Add(Me.tbCoef1No)
        Me.gbSensitivity.Controls.Add(Me.lbCoef2)
        Me.gbSensitivity.Controls.Add(Me.tbCoef2Min)
        Me.gbSensitivity.Controls.Add(Me.tbCoef2Max)
        Me.gbSensitivity.Controls.Add(Me.tbCoef2No)
        Me.HelpPrvSediment.SetHelpString(Me.gbSensitivity, "Coefficient ranges for the one selected equation 11 to 26")
        Me.gbSensitivity.Location = New System.Drawing.Point(518, 273)
        Me.gbSensitivity.Name = "gbSensitivity"
        Me.HelpPrvSediment.SetShowHelp(Me.gbSensitivity, True)
        Me.gbSensitivity.Size = New System.Drawing.Size(297, 130)
        Me.gbSensitivity.TabIndex = 28
        Me.gbSensitivity.TabStop = False
        Me.gbSensitivity.Text = "Sensitivity analysis"
        '
        'cbSensitivity
        '
        Me.cbSensitivity.Location = New System.Drawing.Point(10, 20)
        Me.cbSensitivity.Name = "cbSensitivity"
        Me.cbSensitivity.Size = New System.Drawing.Size(270, 24)
        Me.cbSensitivity.TabIndex = 0
        Me.cbSensitivity.Text = "Perform sensitivity analysis"
        '
        'lbMinMaxNo
        '
        Me.lbMinMaxNo.Location = New System.Drawing.Point(60, 48)
        Me.lbMinMaxNo.Name = "lbMinMaxNo"
        Me.lbMinMaxNo.Size = New System.Drawing.Size(230, 16)
        Me.lbMinMaxNo.Text = "Min                    Max                    No"
        '
        'lbCoef1
        '
        Me.lbCoef1.Location = New System.Drawing.Point(10, 70)
        Me.lbCoef1.Name = "lbCoef1"
        Me.lbCoef1.Size = New System.Drawing.Size(45, 20)
        Me.lbCoef1.Text = "coef1"
        '
        'tbCoef1Min
        '
        Me.tbCoef1Min.Location = New System.Drawing.Point(60, 67)
        Me.tbCoef1Min.Name = "tbCoef1Min"
        Me.tbCoef1Min.Size = New System.Drawing.Size(70, 20)
        Me.tbCoef1Min.TabIndex = 1
        '
        'tbCoef1Max
        '
        Me.tbCoef1Max.Location = New System.Drawing.Point(140, 67)
        Me.tbCoef1Max.Name = "tbCoef1Max"
        Me.tbCoef1Max.Size = New System.Drawing.Size(70, 20)
        Me.tbCoef1Max.TabIndex = 2
        '
        'tbCoef1No
        '
        Me.tbCoef1No.Location = New System.Drawing.Point(220, 67)
        Me.tbCoef1No.Name = "tbCoef1No"
        Me.tbCoef1No.Size = New System.Drawing.Size(60, 20)
        Me.tbCoef1No.TabIndex = 3
        '
        'lbCoef2
        '
        Me.lbCoef2.Location = New System.Drawing.Point(10, 99)
        Me.lbCoef2.Name = "lbCoef2"
        Me.lbCoef2.Size = New System.Drawing.Size(45, 20)
        Me.lbCoef2.Text = "coef2"
        '
        'tbCoef2Min
        '
        Me.tbCoef2Min.Location = New System.Drawing.Point(60, 96)
        Me.tbCoef2Min.Name = "tbCoef2Min"
        Me.tbCoef2Min.Size = New System.Drawing.Size(70, 20)
        Me.tbCoef2Min.TabIndex = 4
        '
        'tbCoef2Max
        '
        Me.tbCoef2Max.Location = New System.Drawing.Point(140, 96)
        Me.tbCoef2Max.Name = "tbCoef2Max"
        Me.tbCoef2Max.Size = New System.Drawing.Size(70, 20)
        Me.tbCoef2Max.TabIndex = 5
        '
        'tbCoef2No
        '
        Me.tbCoef2No.Location = New System.Drawing.Point(220, 96)
        Me.tbCoef2No.Name = "tbCoef2No"
        Me.tbCoef2No.Size = New System.Drawing.Size(60, 20)
        Me.tbCoef2No.TabIndex = 6
        '
        'fm2Sediment
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(827, 627)
        Me.Controls.Add(Me.gbSize)
        Me.Controls.Add(Me.gbBed)
        Me.Controls.Add(Me.gbEquation)
        Me.Controls.Add(Me.gbSensitivity)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btFinish)
        Me.Controls.Add(Me.MenuStrip1)
        Me.HelpButton = True
        Me.HelpPrvSediment.SetHelpString(Me, "Input sediment information")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fm2Sediment"
        Me.HelpPrvSediment.SetShowHelp(Me, True)
        Me.Text = "Sediment"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.gbSize.ResumeLayout(False)
        CType(Me.dgvSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBed.ResumeLayout(False)
        CType(Me.dgvBed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbEquation.ResumeLayout(False)
        Me.gbSensitivity.ResumeLayout(False)
        Me.gbSensitivity.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InputSedimentFromFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSedimentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSedimentAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btFinish As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InsertRowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteRowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetRowNumbersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpPrvSediment As System.Windows.Forms.HelpProvider
    Friend WithEvents gbSize As System.Windows.Forms.GroupBox
    Friend WithEvents dgvSize As System.Windows.Forms.DataGridView
    Friend WithEvents gbBed As System.Windows.Forms.GroupBox
    Friend WithEvents dgvBed As System.Windows.Forms.DataGridView
    Friend WithEvents gbEquation As System.Windows.Forms.GroupBox
    Friend WithEvents clbEquation As System.Windows.Forms.CheckedListBox
    Friend WithEvents gbSensitivity As System.Windows.Forms.GroupBox
    Friend WithEvents cbSensitivity As System.Windows.Forms.CheckBox
    Friend WithEvents lbMinMaxNo As System.Windows.Forms.Label
    Friend WithEvents lbCoef1 As System.Windows.Forms.Label
    Friend WithEvents tbCoef1Min As System.Windows.Forms.TextBox
    Friend WithEvents tbCoef1Max As System.Windows.Forms.TextBox
    Friend WithEvents tbCoef1No As System.Windows.Forms.TextBox
    Friend WithEvents lbCoef2 As System.Windows.Forms.Label
    Friend WithEvents tbCoef2Min As System.Windows.Forms.TextBox
    Friend WithEvents tbCoef2Max As System.Windows.Forms.TextBox
    Friend WithEvents tbCoef2No As System.Windows.Forms.TextBox
End Class
