<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fm4Hydrology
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
        Me.InputHydrologyFromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveHydrologyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveHydrologyAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btFinish = New System.Windows.Forms.Button()
        Me.HelpPrvHydrology = New System.Windows.Forms.HelpProvider()
        Me.dgvHydrology = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.dgvHydrology, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InputHydrologyFromFileToolStripMenuItem, Me.SaveHydrologyToolStripMenuItem, Me.SaveHydrologyAsToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'InputHydrologyFromFileToolStripMenuItem
        '
        Me.InputHydrologyFromFileToolStripMenuItem.Name = "InputHydrologyFromFileToolStripMenuItem"
        Me.InputHydrologyFromFileToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.InputHydrologyFromFileToolStripMenuItem.Text = "Input Hydrology from File ..."
        '
        'SaveHydrologyToolStripMenuItem
        '
        Me.SaveHydrologyToolStripMenuItem.Enabled = False
        Me.SaveHydrologyToolStripMenuItem.Name = "SaveHydrologyToolStripMenuItem"
        Me.SaveHydrologyToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.SaveHydrologyToolStripMenuItem.Text = "Save Hydrology"
        '
        'SaveHydrologyAsToolStripMenuItem
        '
        Me.SaveHydrologyAsToolStripMenuItem.Checked = True
        Me.SaveHydrologyAsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SaveHydrologyAsToolStripMenuItem.Name = "SaveHydrologyAsToolStripMenuItem"
        Me.SaveHydrologyAsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.SaveHydrologyAsToolStripMenuItem.Text = "Save Hydrology As"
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
        'HelpPrvHydrology
        '
        Me.HelpPrvHydrology.HelpNamespace = "Source\DORSANEX-Capacity_help.chm"
        '
        'dgvHydrology
        '
        Me.dgvHydrology.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHydrology.ContextMenuStrip = Me.ContextMenuStrip1
        Me.HelpPrvHydrology.SetHelpNavigator(Me.dgvHydrology, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.HelpPrvHydrology.SetHelpString(Me.dgvHydrology, "This is optional")
        Me.dgvHydrology.Location = New System.Drawing.Point(12, 27)
        Me.dgvHydrology.Name = "dgvHydrology"
        Me.dgvHydrology.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpPrvHydrology.SetShowHelp(Me.dgvHydrology, True)
        Me.dgvHydrology.Size = New System.Drawing.Size(794, 508)
        Me.dgvHydrology.TabIndex = 25
        '
        'fm4Hydrology
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(827, 627)
        Me.Controls.Add(Me.dgvHydrology)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btFinish)
        Me.Controls.Add(Me.MenuStrip1)
        Me.HelpButton = True
        Me.HelpPrvHydrology.SetHelpString(Me, "Input hydrology infomation")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fm4Hydrology"
        Me.HelpPrvHydrology.SetShowHelp(Me, True)
        Me.Text = "Hydrology"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.dgvHydrology, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InputHydrologyFromFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveHydrologyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveHydrologyAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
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
    Friend WithEvents HelpPrvHydrology As System.Windows.Forms.HelpProvider
    Friend WithEvents dgvHydrology As System.Windows.Forms.DataGridView
End Class
