<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fm3Flow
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fm3Flow))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutToolStripMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.InsertRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.SetRowNumbersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InputBCFromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFlowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFlowAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.btHelp = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.btFinish = New System.Windows.Forms.Button
        Me.HelpPrvFlow = New System.Windows.Forms.HelpProvider
        Me.dgvFlow = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.dgvFlow, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InputBCFromFileToolStripMenuItem, Me.SaveFlowToolStripMenuItem, Me.SaveFlowAsToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'InputBCFromFileToolStripMenuItem
        '
        Me.InputBCFromFileToolStripMenuItem.Name = "InputBCFromFileToolStripMenuItem"
        Me.InputBCFromFileToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.InputBCFromFileToolStripMenuItem.Text = "Input Flow from File ..."
        '
        'SaveFlowToolStripMenuItem
        '
        Me.SaveFlowToolStripMenuItem.Enabled = False
        Me.SaveFlowToolStripMenuItem.Name = "SaveFlowToolStripMenuItem"
        Me.SaveFlowToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SaveFlowToolStripMenuItem.Text = "Save Flow"
        '
        'SaveFlowAsToolStripMenuItem
        '
        Me.SaveFlowAsToolStripMenuItem.Checked = True
        Me.SaveFlowAsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SaveFlowAsToolStripMenuItem.Name = "SaveFlowAsToolStripMenuItem"
        Me.SaveFlowAsToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SaveFlowAsToolStripMenuItem.Text = "Save Flow As"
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
        'HelpPrvFlow
        '
        Me.HelpPrvFlow.HelpNamespace = "Source\DORSANEX-Capacity_help.chm"
        '
        'dgvFlow
        '
        Me.dgvFlow.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFlow.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column12})
        Me.dgvFlow.ContextMenuStrip = Me.ContextMenuStrip1
        Me.HelpPrvFlow.SetHelpKeyword(Me.dgvFlow, "Flow")
        Me.HelpPrvFlow.SetHelpNavigator(Me.dgvFlow, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.HelpPrvFlow.SetHelpString(Me.dgvFlow, resources.GetString("dgvFlow.HelpString"))
        Me.dgvFlow.Location = New System.Drawing.Point(12, 27)
        Me.dgvFlow.Name = "dgvFlow"
        Me.HelpPrvFlow.SetShowHelp(Me.dgvFlow, True)
        Me.dgvFlow.Size = New System.Drawing.Size(757, 491)
        Me.dgvFlow.TabIndex = 25
        '
        'Column1
        '
        Me.Column1.HeaderText = "Description"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Total Discharge"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Main Discharge"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Velocity"
        Me.Column4.Name = "Column4"
        '
        'Column5
        '
        Me.Column5.HeaderText = "TopWidth"
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        Me.Column6.HeaderText = "Hyd. Rad."
        Me.Column6.Name = "Column6"
        '
        'Column7
        '
        Me.Column7.HeaderText = "fSlope"
        Me.Column7.Name = "Column7"
        '
        'Column8
        '
        Me.Column8.HeaderText = "Slope"
        Me.Column8.Name = "Column8"
        '
        'Column9
        '
        Me.Column9.HeaderText = "Temperature"
        Me.Column9.Name = "Column9"
        '
        'Column10
        '
        Me.Column10.HeaderText = "Coef0"
        Me.Column10.Name = "Column10"
        '
        'Column11
        '
        Me.Column11.HeaderText = "coef1"
        Me.Column11.Name = "Column11"
        '
        'Column12
        '
        Me.Column12.HeaderText = "IndexRiverReach"
        Me.Column12.Name = "Column12"
        '
        'fm3Flow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(827, 627)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btFinish)
        Me.Controls.Add(Me.dgvFlow)
        Me.Controls.Add(Me.MenuStrip1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fm3Flow"
        Me.Text = "Flow"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.dgvFlow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InputBCFromFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFlowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFlowAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btFinish As System.Windows.Forms.Button
    Friend WithEvents HelpPrvFlow As System.Windows.Forms.HelpProvider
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
    Public PRIN As Integer
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dgvFlow As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
