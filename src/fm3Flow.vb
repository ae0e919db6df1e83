''' <summary>
''' A dialog for editing a flow table of cross-section rows in a grid, with undo and redo, loading
''' from a .dat file and saving to one. Flow is the caller's object and is written only by Save,
''' Save As and Finish. FlowLocal is the working copy that the grid is read into and filled from,
''' and FlowArray holds snapshot copies with current pointing at the one shown. Grid edits reach
''' FlowLocal only through SaveVariables, so that call must come before any comparison, write or
''' commit. Showing an entry always runs updatefm3Flow (history entry to a fresh FlowLocal) and then
''' updatedgvFlow (FlowLocal to grid).
''' </summary>
Public Class fm3Flow
    Public ModelParameter As New cs1ModelParameter            'object of cs1ModelParameter
    ''' <summary>
    ''' Receives FlowLocal's contents through cs3Flow.Copy on save or Finish, so Cancel leaves it
    ''' untouched.
    ''' </summary>
    Public Flow As New cs3Flow
    ''' <summary>
    ''' The working copy bound to the grid; it is replaced by a new object on every history move.
    ''' </summary>
    Public FlowLocal As New cs3Flow
    ''' <summary>
    ''' Undo history of cs3Flow snapshots; entries after current are dropped when a new edit is
    ''' recorded.
    ''' </summary>
    Private FlowArray As New ArrayList
    Public sourceSelected As Integer
    ''' <summary>
    ''' Index into FlowArray of the entry now shown; it ranges from 0 to FlowArray.Count - 1.
    ''' </summary>
    Dim current As Integer

#Region "Form functions"


    Private Sub fm3Flow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' History starts with a single entry at index 0, so there is nothing to undo or redo yet.
        Me.current = 0
        UndoToolStripMenuItem.Enabled = False
        RedoToolStripMenuItem.Enabled = False

        'create a local copy of flow
        FlowLocal = New cs3Flow
        cs3Flow.Copy(Flow, FlowLocal)

        ' FlowLocal itself is stored as history entry 0 here. The updatefm3Flow call that follows
        ' replaces FlowLocal with a new object, so later grid edits never write into the stored
        ' entry. Keep that call after the Add.
        Me.FlowArray.Add(FlowLocal)

        Call updatefm3Flow()
        Call updatedgvFlow()

    End Sub
    ''' <summary>
    ''' Rebuilds FlowLocal as a new copy of FlowArray(current), so edits to the working copy never
    ''' change the stored snapshot.
    ''' </summary>
    Private Sub updatefm3Flow()
        FlowLocal = New cs3Flow
        cs3Flow.Copy(Me.FlowArray(current), FlowLocal)
        With Me.FlowLocal
            'if the save flow as meny is not clicked
            'disable the save option
            If .FileName = "" Then SaveFlowToolStripMenuItem.Enabled = False
        End With

        ' PRIN is reset to 0 on every reload; it is passed on to ReadFlow and WriteFlow.
        Me.PRIN = 0
    End Sub

    ''' <summary>
    ''' Re-renders the grid from FlowLocal whenever the grid gains focus.
    ''' </summary>
    Private Sub dgvFlow_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvFlow.Enter
        Call updatedgvFlow()
    End Sub
    ''' <summary>
    ''' Pushes FlowLocal into the grid, then sets column widths, sorting and headers. For example,
    ''' nXST = 5 gives 6 rows: rows 0 to 4 hold data and row 5 is the new row.
    ''' </summary>
    Private Sub updatedgvFlow()
        With Me.FlowLocal
            Me.dgvFlow.RowHeadersWidth = 90
            ' At least two rows are shown even when there are no cross-sections. Only rows below
            ' nXST are filled, and the grid's empty new row follows them.
            Me.dgvFlow.RowCount = Math.Max(2, .nXST + 1)
            Me.dgvFlow.ColumnCount = 12
            For i = 0 To .nXST - 1
                Me.dgvFlow.Rows(i).HeaderCell.Value = CStr(i + 1)
                Me.dgvFlow.Rows(i).Cells(0).Value = .description(i)
                Me.dgvFlow.Rows(i).Cells(1).Value = .flow_tot(i)
                Me.dgvFlow.Rows(i).Cells(2).Value = .flow_chan(i)
                Me.dgvFlow.Rows(i).Cells(3).Value = .velocity(i)
                Me.dgvFlow.Rows(i).Cells(4).Value = .width(i)
                Me.dgvFlow.Rows(i).Cells(5).Value = .hydraulicRadius(i)
                Me.dgvFlow.Rows(i).Cells(6).Value = .fSlope(i)
                Me.dgvFlow.Rows(i).Cells(7).Value = .slope(i)
                Me.dgvFlow.Rows(i).Cells(8).Value = .temperature(i)
                Me.dgvFlow.Rows(i).Cells(9).Value = .coef1(i)
                Me.dgvFlow.Rows(i).Cells(10).Value = .coef2(i)
                Me.dgvFlow.Rows(i).Cells(11).Value = .indexRiverReach(i)
            Next
            ' Rows past the data, before the new row, are blanked so that none keeps earlier values.
            For i = .nXST To Me.dgvFlow.RowCount - 2
                Me.dgvFlow.Rows(i).SetValues(New Object(Me.dgvFlow.ColumnCount - 1) {})
            Next
        End With
        With Me.dgvFlow
            .RowHeadersWidth = 100
            Dim i As Integer
            For i = 0 To 11
                .Columns(i).Width = 90
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' The two coefficient columns are hidden but are still read back by SaveVariables.
            .Columns(9).Visible = False
            .Columns(10).Visible = False
            .Columns(0).HeaderText = "description"
            ' iMetric = 0 selects the foot and cfs labels; any other value selects metre and cms
            ' labels. Only the headers change, not the stored numbers.
            If ModelParameter.iMetric = 0 Then
                .Columns(1).HeaderText = "flow_tot (cfs)"
                .Columns(2).HeaderText = "flow_chan (cfs)"
                .Columns(3).HeaderText = "Velocity (ft/s)"
                .Columns(4).HeaderText = "TopWidth (ft)"
                .Columns(5).HeaderText = "Hyd. Rad. (ft)"
                .Columns(6).HeaderText = "fSlope (ft/ft)"
                .Columns(7).HeaderText = "Slope (ft/ft)"
                .Columns(8).HeaderText = "Temperature (F)"
                .Columns(9).HeaderText = "coef0"
                .Columns(10).HeaderText = "coef1"
                .Columns(11).HeaderText = "indexRiverReach"
            Else
                .Columns(1).HeaderText = "flow_tot (cms)"
                .Columns(2).HeaderText = "flow_chan (cms)"
                .Columns(3).HeaderText = "Velocity (m/s)"
                .Columns(4).HeaderText = "TopWidth (m)"
                .Columns(5).HeaderText = "Hyd. Rad. (m)"
                .Columns(6).HeaderText = "fSlope (m/m)"
                .Columns(7).HeaderText = "Slope (m/m)"
                .Columns(8).HeaderText = "Temperature (C)"
                .Columns(9).HeaderText = "coef0"
                .Columns(10).HeaderText = "coef1"
                .Columns(11).HeaderText = "indexRiverReach"

            End If
        End With

    End Sub
#End Region

#Region "File menu"
    ''' <summary>
    ''' Loads a flow file in two passes: the first counts lines and XST records, and the second
    ''' reads every line into an array that ReadFlow parses into FlowLocal. On success the undo
    ''' history is reset to the loaded data alone.
    ''' </summary>
    Private Sub InputBCFromFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputBCFromFileToolStripMenuItem.Click
        Dim nCount As Integer
        Dim fileLocation As String
        Dim j As Integer
        Dim i As Integer = 0
        Dim RowCount As Integer = 0
        Dim line() As String
        Dim InputLine As String

        Me.OpenFileDialog1.Filter = "Flow files (*.DAT)|*.dat"
        fileLocation = ""
        If (Me.OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Try
                MsgBox(OpenFileDialog1.FileName)
                fileLocation = Me.OpenFileDialog1.FileName
                FileOpen(1, fileLocation, OpenMode.Input)
            Catch ex As Exception
                MsgBox("error opening file.")
                Exit Sub
            Finally
            End Try
        Else
            Exit Sub
        End If
        With Me.FlowLocal
            ' nXST is reset only once the file is open, so a cancelled or failed open keeps it.
            .nXST = 0
        End With

        'get number of lines
        Do Until (EOF(1))                         'read all the input
            InputLine = LineInput(1)
            i += 1
            ' A line beginning with a space or tab is only reported; counting and reading go on.
            If InputLine.StartsWith(" ") Or InputLine.StartsWith(vbTab) Then
                MsgBox("Error in reading input file at line: " & i)
                MsgBox("Empty line.")
            End If

            With Me.FlowLocal
                ' Each line beginning with XST adds one cross-section to nXST before ReadFlow
                ' runs.
                If InputLine.StartsWith("XST") Then .nXST += 1
            End With
        Loop
        'close the input file
        FileClose(1)

        ' The array is 1-based: line(1) to line(i) hold the file's lines and line(0) stays unused.
        ReDim line(i)

        'open to read
        FileOpen(1, fileLocation, OpenMode.Input)
        For j = 1 To i                    'read all the input
            line(j) = LineInput(1)
        Next j
        RowCount = 0
        Try
            MsgBox(OpenFileDialog1.FileName)
            ' RowCount starts at 0 and is passed with the line array, FlowLocal and PRIN to
            ' ReadFlow.
            Call ReadFlow(RowCount, line, FlowLocal, PRIN)
        Catch ex As Exception
            MsgBox("error opening file.")
            ' The history keeps what it held, and the form shows its current entry again.
            Call updatefm3Flow()
            Call updatedgvFlow()
            Exit Sub
        Finally
            'close the input file
            FileClose(1)
        End Try

        ' Removing from the last index down to 0 empties the history. For example, Count = 3
        ' removes indexes 2, 1 and 0, and the loaded data then becomes entry 0.
        Me.current = 0
        nCount = Me.FlowArray.Count
        For j = nCount - 1 To Me.current Step -1
            Me.FlowArray.RemoveAt(j)
        Next j
        Me.FlowArray.Add(FlowLocal)
        UndoToolStripMenuItem.Enabled = False
        RedoToolStripMenuItem.Enabled = False

        Call updatefm3Flow()
        Call updatedgvFlow()
    End Sub
    ''' <summary>
    ''' Reads the grid into FlowLocal, writes it to its current FileName if one is set, then commits
    ''' it to Flow.
    ''' </summary>
    Private Sub SaveFlowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFlowToolStripMenuItem.Click
        Dim sw As System.IO.StreamWriter
        Call SaveVariables()

        ' With no file name the write is skipped, but the copy into Flow below still happens.
        If Me.FlowLocal.FileName <> "" Then
            Try
                sw = System.IO.File.CreateText(Me.FlowLocal.FileName)
                MsgBox("Output File name:" & Me.FlowLocal.FileName)
                Call WriteFlow(sw, FlowLocal, PRIN)
                sw.Close()
            Catch ex As Exception
                MsgBox("error opening file.")
            Finally
            End Try
        End If
        ' Flow is updated even when writing failed, because this line runs after the Try block.
        cs3Flow.Copy(Me.FlowLocal, Me.Flow)

    End Sub
    ''' <summary>
    ''' Asks for a file name, stores it on FlowLocal and writes the data there; Flow is updated
    ''' whether or not the dialog was accepted.
    ''' </summary>
    Private Sub SaveFlowAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFlowAsToolStripMenuItem.Click
        Dim sw As System.IO.StreamWriter
        Call SaveVariables()
        Me.SaveFileDialog1.Filter = "Flow files (*.DAT)|*.dat"
        If (Me.SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then

            Try
                ' The name is stored before the file is created, so it stays on FlowLocal even if
                ' creating or writing the file fails.
                Me.FlowLocal.FileName = Me.SaveFileDialog1.FileName
                sw = System.IO.File.CreateText(Me.FlowLocal.FileName)
                MsgBox("Output File name:" & Me.FlowLocal.FileName)
                Call WriteFlow(sw, FlowLocal, PRIN)
                sw.Close()
            Catch ex As Exception
                MsgBox("error opening file.")
            Finally
                'write a variable value in the save file menu items variable 
                'to enable it so that in futrure file can be saved directly
                SaveFlowToolStripMenuItem.Enabled = True
            End Try
        End If
        cs3Flow.Copy(Me.FlowLocal, Me.Flow)
    End Sub
#End Region

#Region "Finish, Undo, Redo"
    ''' <summary>
    ''' Commits the grid's contents to Flow, closes the form and updates the main menu.
    ''' </summary>
    Private Sub btFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFinish.Click
        Call SaveVariables()

        cs3Flow.Copy(Me.FlowLocal, Me.Flow)

        Me.Close()
        ' New flow data enables the check step and disables the run, export and plot items on the
        ' main menu.
        With fm0SRHMMainMenu
            .menuCheck.Enabled = True
            .menuRunSedimentCapacity.Enabled = False
            .MenuRunHydrology.Enabled = False
            .menuExportResults.Enabled = False
            .menuExportCapacityTecplot.Enabled = False
            .MenuExportAnnualLoadTecplot.Enabled = False
            .miPlot.Enabled = False
        End With
    End Sub
    ''' <summary>
    ''' Closes without copying FlowLocal back, so Flow keeps its values from before the form opened.
    ''' </summary>
    Private Sub btCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub
#Region "Undo Redo"
    ''' <summary>
    ''' Runs after each finished cell edit and records a new history entry only when the grid data
    ''' differs from FlowArray(current).
    ''' </summary>
    Private Sub undoPrepare() Handles dgvFlow.CellEndEdit
        Call SaveVariables()
        'test if there was a change in Flow, if not exit
        If cs3Flow.Equal(FlowLocal, Me.FlowArray(current)) = True Then
            Exit Sub
        Else
            Dim i As Integer
            With Me.FlowArray
                ' Drops the redo branch. For example, with Count = 4 and current = 1, indexes 3
                ' and 2 are removed; the Add below then makes Count 3 and current 2.
                For i = .Count - 1 To current + 1 Step -1
                    .RemoveAt(i)
                Next
            End With
            'create a temporary copy of projet that is a copy of the current active project
            Dim FlowTemp As New cs3Flow

            ' A separate copy is stored so that later edits to FlowLocal do not reach the history
            ' entry.
            cs3Flow.Copy(FlowLocal, FlowTemp)

            current += 1
            Me.FlowArray.Add(FlowTemp)
            Me.UndoToolStripMenuItem.Enabled = True
            Me.RedoToolStripMenuItem.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Steps back one entry and redraws; Undo stays enabled only while current is above 0.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        Me.current -= 1
        Call updatefm3Flow()
        Call updatedgvFlow()
        If Me.current <= 0 Then
            Me.UndoToolStripMenuItem.Enabled = False
        End If
        Me.RedoToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Steps forward one entry and redraws. For example, with Count = 3, moving current from 1 to 2
    ''' reaches Count - 1 and disables Redo.
    ''' </summary>
    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        Me.current += 1
        Call updatefm3Flow()
        Call updatedgvFlow()
        If Me.current >= Me.FlowArray.Count - 1 Then
            Me.RedoToolStripMenuItem.Enabled = False
        End If
        Me.UndoToolStripMenuItem.Enabled = True
    End Sub
#End Region

    ''' <summary>
    ''' Copies grid rows into FlowLocal's arrays and sets nXST to the number of leading rows that
    ''' have both a description and a total flow.
    ''' </summary>
    Private Sub SaveVariables()
        With Me.FlowLocal
            Dim iRowCount As Integer = Me.dgvFlow.RowCount
            ' This is an upper bound; the loop lowers it at the first incomplete row.
            .nXST = iRowCount
            ' The arrays only grow, to iRowCount + 1 elements, and ReDim clears them. The loop
            ' refills every row below nXST, and only those first nXST entries count as data.
            If .flow_chan.Length < iRowCount Then
                ReDim .description(iRowCount)
                ReDim .flow_tot(iRowCount)
                ReDim .flow_chan(iRowCount)
                ReDim .velocity(iRowCount)
                ReDim .width(iRowCount)
                ReDim .hydraulicRadius(iRowCount)
                ReDim .fSlope(iRowCount)
                ReDim .slope(iRowCount)
                ReDim .temperature(iRowCount)
                ReDim .coef1(iRowCount)
                ReDim .coef2(iRowCount)
                ReDim .indexRiverReach(iRowCount)
            End If
            Dim maxrow As Integer = iRowCount - 1
            For i = 0 To maxrow
                If Me.dgvFlow.Rows(i).Cells(0) Is Nothing Or Me.dgvFlow.Rows(i).Cells(1) Is Nothing Then
                    .nXST = i
                    Exit For
                End If
                ' A cell whose Value is Nothing compares equal to "" in VB, so a blank cell ends
                ' the table. The grid's empty new row therefore always stops the loop. For
                ' example, 3 filled rows plus the new row give nXST = 3.
                If Me.dgvFlow.Rows(i).Cells(0).Value = "" Or CStr(Me.dgvFlow.Rows(i).Cells(1).Value) = "" Then
                    .nXST = i
                    Exit For
                End If
                .description(i) = Me.dgvFlow.Rows(i).Cells(0).Value
                .description(i) = replaceWhitespace(.description(i))
                ' Val reads the leading number and gives 0 for blank or non-numeric text, so bad
                ' numeric input turns into 0 instead of raising an error.
                .flow_tot(i) = Val(Me.dgvFlow.Rows(i).Cells(1).Value)
                .flow_chan(i) = Val(Me.dgvFlow.Rows(i).Cells(2).Value)
                .velocity(i) = Val(Me.dgvFlow.Rows(i).Cells(3).Value)
                .width(i) = Val(Me.dgvFlow.Rows(i).Cells(4).Value)
                .hydraulicRadius(i) = Val(Me.dgvFlow.Rows(i).Cells(5).Value)
                .fSlope(i) = Val(Me.dgvFlow.Rows(i).Cells(6).Value)
                .slope(i) = Val(Me.dgvFlow.Rows(i).Cells(7).Value)
                .temperature(i) = Val(Me.dgvFlow.Rows(i).Cells(8).Value)
                .coef1(i) = Val(Me.dgvFlow.Rows(i).Cells(9).Value)
                .coef2(i) = Val(Me.dgvFlow.Rows(i).Cells(10).Value)
                .indexRiverReach(i) = Val(Me.dgvFlow.Rows(i).Cells(11).Value)
            Next i
        End With
    End Sub
#End Region

#Region "Plot Menu"
    ''' <summary>
    ''' Builds a single-series plot with x taken from column 0 through Val and y from the channel
    ''' flow in column 2, stopping at the first row missing a description or total flow.
    ''' </summary>
    Private Sub PlotUSBCToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fm3PlotUSBC As New fmPlot
        With fm3PlotUSBC
            .xAxesTitle = dgvFlow.Columns(0).HeaderText
            .yAxesTitle = dgvFlow.Columns(2).HeaderText

            .Text = "Upstream Boundary Condition"

            ' Length starts at the grid's row count and is cut to the index of the first
            ' incomplete row.
            .Length(0, 0) = dgvFlow.RowCount
            ReDim .xValue(0, 0, dgvFlow.RowCount - 1)
            ReDim .yValue(0, 0, dgvFlow.RowCount - 1)
            Dim i As Integer
            For i = 0 To .Length(0, 0)
                If dgvFlow.Rows(i).Cells(0) Is Nothing Or dgvFlow.Rows(i).Cells(1) Is Nothing Then
                    .Length(0, 0) = i
                    Exit For
                End If
                If dgvFlow.Rows(i).Cells(0).Value = "" Or dgvFlow.Rows(i).Cells(1).Value = "" Then
                    .Length(0, 0) = i
                    Exit For
                End If
                .xValue(0, 0, i) = Val(dgvFlow.Rows(i).Cells(0).Value)
                .yValue(0, 0, i) = Val(dgvFlow.Rows(i).Cells(2).Value)
            Next i
            .Show()

        End With
    End Sub
#End Region

#Region "flow datagridview"
    ''' <summary>
    ''' Keyboard cut, copy, paste and Delete are passed to the shared grid helpers.
    ''' </summary>
    Private Sub dgvFlow_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvFlow.KeyDown

        'Allowing clipboard operation such as copy, Cut, Paste 
        If e.Control And e.KeyCode = Keys.X Or e.KeyCode = Keys.Delete Then
            Call cutCells(Me.dgvFlow)
        ElseIf e.Control And e.KeyCode = Keys.C Then
            Call CopyToClipboard(Me.dgvFlow)
        ElseIf e.Control And e.KeyCode = Keys.V Then
            Call PasteClipboardValue(Me.dgvFlow)
        End If

    End Sub
    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked


        ' The action is chosen by the item's display text, not by its name. Changing a Text in the
        ' designer breaks the match here.
        Dim c As String = (e.ClickedItem.ToString)

        If c = "Cut" Then
            Call cutCells(Me.dgvFlow)
        ElseIf c = "Copy" Then
            Call CopyToClipboard(Me.dgvFlow)
        ElseIf c = "Paste" Then
            Call PasteClipboardValue(Me.dgvFlow)
        ElseIf c = "Insert Rows" Then
            Call insertRows(Me.dgvFlow)
        ElseIf c = "Delete Rows" Then
            Call deleteRows(Me.dgvFlow)
        ElseIf c = "Clear All" Then
            Call clearAllCells(Me.dgvFlow)
        ElseIf c = "Set Row Numbers" Then
            Call setRowNumber(Me.dgvFlow)
        End If

    End Sub
#End Region

#Region "Resize"
    ''' <summary>
    ''' Keeps the three buttons 70 pixels above the bottom edge and 100 pixels apart from the right.
    ''' For example, a width of 800 puts Finish at x = 500, Cancel at 600 and Help at 700, while the
    ''' grid fills the rest.
    ''' </summary>
    Private Sub fm3flow_resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.btFinish.Location = New System.Drawing.Point(Me.Width - 300, Me.Height - 70)
        Me.btCancel.Location = New System.Drawing.Point(Me.Width - 200, Me.Height - 70)
        Me.btHelp.Location = New System.Drawing.Point(Me.Width - 100, Me.Height - 70)
        Me.dgvFlow.Size = New System.Drawing.Size(Me.Width - 30, Me.Height - 110)
    End Sub
#End Region

#Region "Help"
    Private Sub me_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' The title-bar help button and btHelp open the same help file at the same topic.
        System.Windows.Forms.Help.ShowHelp(Me, "Source\DORSANEX-Capacity_help.chm", System.Windows.Forms.HelpNavigator.TableOfContents, "Flow")
    End Sub
    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btHelp.Click
        System.Windows.Forms.Help.ShowHelp(Me, "Source\DORSANEX-Capacity_help.chm", System.Windows.Forms.HelpNavigator.TableOfContents, "Flow")
    End Sub
#End Region

End Class
