Partial Class fm0SRHMMainMenu

    ' Dispose of the form when it is closed.
    '
    ' Argument [disposing] indicates if we are disposing a resource.
    '
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub 'Dispose

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents menuRunSedimentCapacity As System.Windows.Forms.MenuItem
    Friend WithEvents menuExportResults As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuExport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDischarge As System.Windows.Forms.MenuItem
    Friend WithEvents menuExportCapacityTecplot As System.Windows.Forms.MenuItem
    Friend WithEvents menuHydrology As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRunHydrology As System.Windows.Forms.MenuItem
    Friend WithEvents MenuExportAnnualLoadTecplot As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents HelpPrvParameter As System.Windows.Forms.HelpProvider
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miFile As System.Windows.Forms.MenuItem
    Friend WithEvents miEdit As System.Windows.Forms.MenuItem
    Friend WithEvents miRun As System.Windows.Forms.MenuItem
    Friend WithEvents miPlot As System.Windows.Forms.MenuItem
    Friend WithEvents miOption As System.Windows.Forms.MenuItem
    Friend WithEvents menuNewProject As System.Windows.Forms.MenuItem
    Friend WithEvents menuOpenProject As System.Windows.Forms.MenuItem
    Friend WithEvents menuSaveProject As System.Windows.Forms.MenuItem
    Friend WithEvents menuSaveProjectAs As System.Windows.Forms.MenuItem
    Friend WithEvents menuDeleteProject As System.Windows.Forms.MenuItem
    Friend WithEvents menuExit As System.Windows.Forms.MenuItem
    Friend WithEvents menuModelParameters As System.Windows.Forms.MenuItem
    Friend WithEvents menuFlow As System.Windows.Forms.MenuItem
    Friend WithEvents menuSediment As System.Windows.Forms.MenuItem
    Friend WithEvents menuCheck As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents menuInput As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fm0SRHMMainMenu))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.miFile = New System.Windows.Forms.MenuItem()
        Me.menuNewProject = New System.Windows.Forms.MenuItem()
        Me.menuOpenProject = New System.Windows.Forms.MenuItem()
        Me.MenuItem27 = New System.Windows.Forms.MenuItem()
        Me.menuSaveProject = New System.Windows.Forms.MenuItem()
        Me.menuSaveProjectAs = New System.Windows.Forms.MenuItem()
        Me.menuDeleteProject = New System.Windows.Forms.MenuItem()
        Me.MenuItem29 = New System.Windows.Forms.MenuItem()
        Me.menuInput = New System.Windows.Forms.MenuItem()
        Me.MenuExport = New System.Windows.Forms.MenuItem()
        Me.MenuItem28 = New System.Windows.Forms.MenuItem()
        Me.menuExportResults = New System.Windows.Forms.MenuItem()
        Me.menuExportCapacityTecplot = New System.Windows.Forms.MenuItem()
        Me.MenuExportAnnualLoadTecplot = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.menuExit = New System.Windows.Forms.MenuItem()
        Me.miEdit = New System.Windows.Forms.MenuItem()
        Me.menuModelParameters = New System.Windows.Forms.MenuItem()
        Me.menuSediment = New System.Windows.Forms.MenuItem()
        Me.menuFlow = New System.Windows.Forms.MenuItem()
        Me.menuHydrology = New System.Windows.Forms.MenuItem()
        Me.miRun = New System.Windows.Forms.MenuItem()
        Me.menuCheck = New System.Windows.Forms.MenuItem()
        Me.menuRunSedimentCapacity = New System.Windows.Forms.MenuItem()
        Me.MenuRunHydrology = New System.Windows.Forms.MenuItem()
        Me.miPlot = New System.Windows.Forms.MenuItem()
        Me.MenuDischarge = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.miOption = New System.Windows.Forms.MenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HelpPrvParameter = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFile, Me.miEdit, Me.miRun, Me.miPlot, Me.miOption})
        '
        'miFile
        '
        Me.miFile.Index = 0
        Me.miFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuNewProject, Me.menuOpenProject, Me.MenuItem27, Me.menuSaveProject, Me.menuSaveProjectAs, Me.menuDeleteProject, Me.MenuItem29, Me.menuInput, Me.MenuExport, Me.MenuItem28, Me.menuExportResults, Me.menuExportCapacityTecplot, Me.MenuExportAnnualLoadTecplot, Me.MenuItem3, Me.menuExit})
        Me.miFile.Text = "File"
        '
        'menuNewProject
        '
        Me.menuNewProject.Index = 0
        Me.menuNewProject.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.menuNewProject.Text = "New Project"
        '
        'menuOpenProject
        '
        Me.menuOpenProject.Index = 1
        Me.menuOpenProject.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.menuOpenProject.Text = "Open Project"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 2
        Me.MenuItem27.Text = "-"
        '
        'menuSaveProject
        '
        Me.menuSaveProject.Index = 3
        Me.menuSaveProject.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.menuSaveProject.Text = "Save Project"
        '
        'menuSaveProjectAs
        '
        Me.menuSaveProjectAs.Index = 4
        Me.menuSaveProjectAs.Text = "Save Project As"
        '
        'menuDeleteProject
        '
        Me.menuDeleteProject.Index = 5
        Me.menuDeleteProject.Shortcut = System.Windows.Forms.Shortcut.CtrlDel
        Me.menuDeleteProject.Text = "Delete Project"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 6
        Me.MenuItem29.Text = "-"
        '
        'menuInput
        '
        Me.menuInput.Index = 7
        Me.menuInput.Text = "Import DORSANEX-Capacity Input File"
        '
        'MenuExport
        '
        Me.MenuExport.Index = 8
        Me.MenuExport.Text = "Export DORSANEX-Capacity Input File"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 9
        Me.MenuItem28.Text = "-"
        '
        'menuExportResults
        '
        Me.menuExportResults.Enabled = False
        Me.menuExportResults.Index = 10
        Me.menuExportResults.Text = "Export Sediment Capacity Results"
        '
        'menuExportCapacityTecplot
        '
        Me.menuExportCapacityTecplot.Enabled = False
        Me.menuExportCapacityTecplot.Index = 11
        Me.menuExportCapacityTecplot.Text = "Export Sediment Capacity to Tecplot Format"
        '
        'MenuExportAnnualLoadTecplot
        '
        Me.MenuExportAnnualLoadTecplot.Enabled = False
        Me.MenuExportAnnualLoadTecplot.Index = 12
        Me.MenuExportAnnualLoadTecplot.Text = "Export Annual Sediment Load to Tecplot Format"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 13
        Me.MenuItem3.Text = "-"
        '
        'menuExit
        '
        Me.menuExit.Index = 14
        Me.menuExit.Text = "Exit"
        '
        'miEdit
        '
        Me.miEdit.Index = 1
        Me.miEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuModelParameters, Me.menuSediment, Me.menuFlow, Me.menuHydrology})
        Me.miEdit.Text = "Edit"
        '
        'menuModelParameters
        '
        Me.menuModelParameters.Index = 0
        Me.menuModelParameters.Text = "Model Parameters"
        '
        'menuSediment
        '
        Me.menuSediment.Index = 1
        Me.menuSediment.Text = "Sediment"
        '
        'menuFlow
        '
        Me.menuFlow.Index = 2
        Me.menuFlow.Text = "Flow"
        '
        'menuHydrology
        '
        Me.menuHydrology.Index = 3
        Me.menuHydrology.Text = "Hydrology"
        '
        'miRun
        '
        Me.miRun.Index = 2
        Me.miRun.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuCheck, Me.menuRunSedimentCapacity, Me.MenuRunHydrology})
        Me.miRun.Text = "Run"
        '
        'menuCheck
        '
        Me.menuCheck.Index = 0
        Me.menuCheck.Text = "Check All Data"
        '
        'menuRunSedimentCapacity
        '
        Me.menuRunSedimentCapacity.Enabled = False
        Me.menuRunSedimentCapacity.Index = 1
        Me.menuRunSedimentCapacity.Text = "Run Sediment Capacity"
        '
        'MenuRunHydrology
        '
        Me.MenuRunHydrology.Enabled = False
        Me.MenuRunHydrology.Index = 2
        Me.MenuRunHydrology.Text = "Run Hydrology"
        '
        'miPlot
        '
        Me.miPlot.Enabled = False
        Me.miPlot.Index = 3
        Me.miPlot.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuDischarge, Me.MenuItem1})
        Me.miPlot.Text = "Plot"
        '
        'MenuDischarge
        '
        Me.MenuDischarge.Index = 0
        Me.MenuDischarge.Text = "Discharge VS Capacity"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "PlotTest"
        '
        'miOption
        '
        Me.miOption.Enabled = False
        Me.miOption.Index = 4
        Me.miOption.Text = "Options"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(769, 509)
        Me.WebBrowser1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label4.Location = New System.Drawing.Point(0, 432)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(770, 72)
        Me.Label4.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(221, 223)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(0, 0, 0, 20)
        Me.Label3.Size = New System.Drawing.Size(331, 116)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Flow Modeling Team" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Engineering Office" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Example Agency" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Anytown, ST 00000" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "October 2012" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(302, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(156, 37)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Version 2.0"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label2.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(194, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(379, 71)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "DORSANEX-Capacity"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.UseCompatibleTextRendering = True
        '
        'fm0SRHMMainMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(27, 61)
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(769, 509)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 40.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Red
        Me.Menu = Me.MainMenu1
        Me.Name = "fm0SRHMMainMenu"
        Me.Text = "DORSANEX-Capacity"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
