<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmPlot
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
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.FormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.SetMinXCoordinateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.SetMaxXCoordinateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.SetMinYCoordinateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.SetMaxYCoordinateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.MenuXlog = New System.Windows.Forms.ToolStripMenuItem
		Me.MenuYlog = New System.Windows.Forms.ToolStripMenuItem
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
		Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.PageSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.PrintToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
		Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ExportFigureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.btList2 = New System.Windows.Forms.Button
		Me.clbList1 = New System.Windows.Forms.CheckedListBox
		Me.btList1 = New System.Windows.Forms.Button
		Me.clbList2 = New System.Windows.Forms.CheckedListBox
		Me.btList3 = New System.Windows.Forms.Button
		Me.clbList3 = New System.Windows.Forms.CheckedListBox
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
		Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
		Me.ZedGraphControl1 = New ZedGraph.ZedGraphControl
		Me.SetLineWidthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.SetSymbolSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.MenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'FormatToolStripMenuItem
		'
		Me.FormatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetMinXCoordinateToolStripMenuItem, Me.SetMaxXCoordinateToolStripMenuItem, Me.SetMinYCoordinateToolStripMenuItem, Me.SetMaxYCoordinateToolStripMenuItem, Me.MenuXlog, Me.MenuYlog, Me.SetLineWidthToolStripMenuItem, Me.SetSymbolSizeToolStripMenuItem})
		Me.FormatToolStripMenuItem.Name = "FormatToolStripMenuItem"
		Me.FormatToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
		Me.FormatToolStripMenuItem.Text = "Format"
		'
		'SetMinXCoordinateToolStripMenuItem
		'
		Me.SetMinXCoordinateToolStripMenuItem.Name = "SetMinXCoordinateToolStripMenuItem"
		Me.SetMinXCoordinateToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
		Me.SetMinXCoordinateToolStripMenuItem.Text = "Set Min X Coordinate"
		'
		'SetMaxXCoordinateToolStripMenuItem
		'
		Me.SetMaxXCoordinateToolStripMenuItem.Name = "SetMaxXCoordinateToolStripMenuItem"
		Me.SetMaxXCoordinateToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
		Me.SetMaxXCoordinateToolStripMenuItem.Text = "Set Max X Coordinate"
		'
		'SetMinYCoordinateToolStripMenuItem
		'
		Me.SetMinYCoordinateToolStripMenuItem.Name = "SetMinYCoordinateToolStripMenuItem"
		Me.SetMinYCoordinateToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
		Me.SetMinYCoordinateToolStripMenuItem.Text = "Set Min Y Coordinate"
		'
		'SetMaxYCoordinateToolStripMenuItem
		'
		Me.SetMaxYCoordinateToolStripMenuItem.Name = "SetMaxYCoordinateToolStripMenuItem"
		Me.SetMaxYCoordinateToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
		Me.SetMaxYCoordinateToolStripMenuItem.Text = "Set Max Y Coordinate"
		'
		'MenuXlog
		'
		Me.MenuXlog.Name = "MenuXlog"
		Me.MenuXlog.Size = New System.Drawing.Size(213, 22)
		Me.MenuXlog.Text = "Use Linear X"
		'
		'MenuYlog
		'
		Me.MenuYlog.Name = "MenuYlog"
		Me.MenuYlog.Size = New System.Drawing.Size(213, 22)
		Me.MenuYlog.Text = "Use Linear Y"
		'
		'MenuStrip1
		'
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintToolStripMenuItem, Me.FormatToolStripMenuItem, Me.ExportToolStripMenuItem})
		Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
		Me.MenuStrip1.Name = "MenuStrip1"
		Me.MenuStrip1.Size = New System.Drawing.Size(698, 24)
		Me.MenuStrip1.TabIndex = 0
		Me.MenuStrip1.Text = "MenuStrip1"
		'
		'PrintToolStripMenuItem
		'
		Me.PrintToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PageSetupToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintToolStripMenuItem1})
		Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
		Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
		Me.PrintToolStripMenuItem.Text = "Print"
		'
		'PageSetupToolStripMenuItem
		'
		Me.PageSetupToolStripMenuItem.Name = "PageSetupToolStripMenuItem"
		Me.PageSetupToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
		Me.PageSetupToolStripMenuItem.Text = "Page Setup"
		'
		'PrintPreviewToolStripMenuItem
		'
		Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
		Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
		Me.PrintPreviewToolStripMenuItem.Text = "Print Preview"
		'
		'PrintToolStripMenuItem1
		'
		Me.PrintToolStripMenuItem1.Name = "PrintToolStripMenuItem1"
		Me.PrintToolStripMenuItem1.Size = New System.Drawing.Size(164, 22)
		Me.PrintToolStripMenuItem1.Text = "Print"
		'
		'ExportToolStripMenuItem
		'
		Me.ExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportFigureToolStripMenuItem})
		Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
		Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
		Me.ExportToolStripMenuItem.Text = "Export"
		'
		'ExportFigureToolStripMenuItem
		'
		Me.ExportFigureToolStripMenuItem.Name = "ExportFigureToolStripMenuItem"
		Me.ExportFigureToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
		Me.ExportFigureToolStripMenuItem.Text = "Export Figure"
		'
		'btList2
		'
		Me.btList2.Location = New System.Drawing.Point(196, 27)
		Me.btList2.Name = "btList2"
		Me.btList2.Size = New System.Drawing.Size(125, 23)
		Me.btList2.TabIndex = 10
		Me.btList2.Text = "List 2 ..."
		Me.btList2.UseVisualStyleBackColor = True
		'
		'clbList1
		'
		Me.clbList1.FormattingEnabled = True
		Me.clbList1.Location = New System.Drawing.Point(12, 56)
		Me.clbList1.Name = "clbList1"
		Me.clbList1.Size = New System.Drawing.Size(178, 19)
		Me.clbList1.TabIndex = 8
		Me.clbList1.Visible = False
		'
		'btList1
		'
		Me.btList1.Location = New System.Drawing.Point(12, 27)
		Me.btList1.Name = "btList1"
		Me.btList1.Size = New System.Drawing.Size(178, 23)
		Me.btList1.TabIndex = 7
		Me.btList1.Text = "List 1..."
		Me.btList1.UseVisualStyleBackColor = True
		'
		'clbList2
		'
		Me.clbList2.FormattingEnabled = True
		Me.clbList2.Location = New System.Drawing.Point(196, 53)
		Me.clbList2.Name = "clbList2"
		Me.clbList2.Size = New System.Drawing.Size(109, 19)
		Me.clbList2.TabIndex = 12
		Me.clbList2.Visible = False
		'
		'btList3
		'
		Me.btList3.Location = New System.Drawing.Point(327, 27)
		Me.btList3.Name = "btList3"
		Me.btList3.Size = New System.Drawing.Size(125, 23)
		Me.btList3.TabIndex = 13
		Me.btList3.Text = "List 3 ..."
		Me.btList3.UseVisualStyleBackColor = True
		'
		'clbList3
		'
		Me.clbList3.FormattingEnabled = True
		Me.clbList3.Location = New System.Drawing.Point(327, 56)
		Me.clbList3.Name = "clbList3"
		Me.clbList3.Size = New System.Drawing.Size(125, 19)
		Me.clbList3.TabIndex = 14
		Me.clbList3.Visible = False
		'
		'PrintDocument1
		'
		'
		'ZedGraphControl1
		'
		Me.ZedGraphControl1.EditModifierKeys = System.Windows.Forms.Keys.None
		Me.ZedGraphControl1.Location = New System.Drawing.Point(0, 90)
		Me.ZedGraphControl1.Name = "ZedGraphControl1"
		Me.ZedGraphControl1.PanModifierKeys = System.Windows.Forms.Keys.None
		Me.ZedGraphControl1.ScrollGrace = 0
		Me.ZedGraphControl1.ScrollMaxX = 0
		Me.ZedGraphControl1.ScrollMaxY = 0
		Me.ZedGraphControl1.ScrollMaxY2 = 0
		Me.ZedGraphControl1.ScrollMinX = 0
		Me.ZedGraphControl1.ScrollMinY = 0
		Me.ZedGraphControl1.ScrollMinY2 = 0
		Me.ZedGraphControl1.Size = New System.Drawing.Size(686, 410)
		Me.ZedGraphControl1.TabIndex = 15
		'
		'SetLineWidthToolStripMenuItem
		'
		Me.SetLineWidthToolStripMenuItem.Name = "SetLineWidthToolStripMenuItem"
		Me.SetLineWidthToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
		Me.SetLineWidthToolStripMenuItem.Text = "Set Line Width"
		'
		'SetSymbolSizeToolStripMenuItem
		'
		Me.SetSymbolSizeToolStripMenuItem.Name = "SetSymbolSizeToolStripMenuItem"
		Me.SetSymbolSizeToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
		Me.SetSymbolSizeToolStripMenuItem.Text = "Set Symbol Size"
		'
		'fmPlot
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CausesValidation = False
		Me.ClientSize = New System.Drawing.Size(698, 591)
		Me.Controls.Add(Me.clbList1)
		Me.Controls.Add(Me.clbList2)
		Me.Controls.Add(Me.clbList3)
		Me.Controls.Add(Me.btList3)
		Me.Controls.Add(Me.btList2)
		Me.Controls.Add(Me.btList1)
		Me.Controls.Add(Me.MenuStrip1)
		Me.Controls.Add(Me.ZedGraphControl1)
		Me.MainMenuStrip = Me.MenuStrip1
		Me.Name = "fmPlot"
		Me.Text = "Plot"
		Me.MenuStrip1.ResumeLayout(False)
		Me.MenuStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents FormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SetMinXCoordinateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SetMaxXCoordinateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SetMinYCoordinateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SetMaxYCoordinateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents btList2 As System.Windows.Forms.Button
	Friend WithEvents clbList1 As System.Windows.Forms.CheckedListBox
	Friend WithEvents btList1 As System.Windows.Forms.Button
	Friend WithEvents clbList2 As System.Windows.Forms.CheckedListBox
	Friend WithEvents btList3 As System.Windows.Forms.Button
	Friend WithEvents clbList3 As System.Windows.Forms.CheckedListBox
	Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PrintToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PageSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ExportFigureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
	Friend WithEvents MenuXlog As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuYlog As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ZedGraphControl1 As ZedGraph.ZedGraphControl
	Friend WithEvents SetLineWidthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SetSymbolSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
End Class
