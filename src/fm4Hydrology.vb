''' <summary>
''' Edits a table of hydrology entries, each with a description, discharge, probability and reach
''' index, in a grid. The edits go to a working copy, HydrologyLocal, and not to the caller's
''' Hydrology, which changes only on Save, Save As and Finish. HydrologyArray keeps an undo history
''' of snapshot copies, and current is the index of the shown snapshot. Each finished cell edit
''' reads the grid back through SaveVariables and, if the data changed, drops any redo entries and
''' appends a copy. Undo and Redo move current, rebuild HydrologyLocal from that snapshot and refill
''' the grid. A file read replaces the whole history with the loaded data.
''' </summary>
Public Class fm4Hydrology
    ''' <summary>
    ''' Only iMetric is read here, to pick the discharge unit label: 0 gives cfs and any other value
    ''' gives cms.
    ''' </summary>
    Public ModelParameter As New cs1ModelParameter
    ''' <summary>
    ''' The caller's data. Cancel closes without copying into it, so only Save, Save As and Finish
    ''' change it.
    ''' </summary>
    Public Hydrology As New cs4Hydrology
    ''' <summary>
    ''' Each time this object is put into the history, updatefm4Hydrology at once replaces it with a
    ''' fresh copy, so grid edits never change a stored snapshot.
    ''' </summary>
    Public HydrologyLocal As New cs4Hydrology
    ''' <summary>
    ''' Snapshots of the data: entry 0 is the state at load or after a file read, and current points
    ''' at the one shown.
    ''' </summary>
    Dim HydrologyArray As New ArrayList
    Public sourceSelected As Integer
    Private Sub fm4Hydrology_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The history starts with one entry, so there is nothing to undo or redo.
        current = 0
        UndoToolStripMenuItem.Enabled = False
        RedoToolStripMenuItem.Enabled = False
        HydrologyLocal = New cs4Hydrology
        cs4Hydrology.Copy(Hydrology, HydrologyLocal)
        HydrologyArray.Add(HydrologyLocal)
        updatefm4Hydrology()
        updatedgvHydrology()
    End Sub
    Private Sub updatefm4Hydrology()
        ' A new object is made on every reload so that editing it cannot alter the snapshot it was
        ' copied from.
        HydrologyLocal = New cs4Hydrology
        cs4Hydrology.Copy(HydrologyArray.Item(current), HydrologyLocal)
        ' Save needs a known file name. This only disables the item, and only Save As enables it
        ' again.
        If HydrologyLocal.FileName = "" Then
            SaveHydrologyToolStripMenuItem.Enabled = False
        End If
        ' PRIN is passed to ReadHydrology and WriteHydrology and is reset to 0 on every reload of
        ' the working copy.
        PRIN = 0
    End Sub
    Private Sub dgvHydrology_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvHydrology.Enter
        ' Refilling on focus shows HydrologyLocal again, so grid contents not yet read back by
        ' SaveVariables are replaced.
        updatedgvHydrology()
    End Sub
    Private Sub updatedgvHydrology()
        ' Always shows at least two rows, so an empty data set (nXHY = 0) still gives editable
        ' rows. The grid's empty new row follows the nXHY data rows.
        dgvHydrology.RowCount = Math.Max(2, HydrologyLocal.nXHY + 1)
        dgvHydrology.ColumnCount = 4
        For i = 0 To HydrologyLocal.nXHY - 1
            dgvHydrology.Rows(i).HeaderCell.Value = CStr(i + 1)
            dgvHydrology.Rows(i).Cells(0).Value = HydrologyLocal.description(i)
            dgvHydrology.Rows(i).Cells(1).Value = HydrologyLocal.discharge(i)
            dgvHydrology.Rows(i).Cells(2).Value = HydrologyLocal.Probability(i)
            dgvHydrology.Rows(i).Cells(3).Value = HydrologyLocal.indexRiverReach(i)
        Next
        ' Rows past the data, before the new row, are blanked so that none keeps earlier values.
        For i = HydrologyLocal.nXHY To dgvHydrology.RowCount - 2
            ' With nXHY = 0 the grid has 2 rows and only row 0 is blanked. With nXHY = 3 it has 4
            ' rows and this loop does not run.
            dgvHydrology.Rows(i).SetValues(New Object(dgvHydrology.ColumnCount - 1) {})
        Next


        With dgvHydrology
            .RowHeadersWidth = 90
            .Columns(0).Width = 90
            .Columns(1).Width = 90
            .Columns(2).Width = 90
            .Columns(3).Width = 90
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(0).HeaderText = "description"
            .Columns(2).HeaderText = "Probability"
            .Columns(3).HeaderText = "indexRiverReach"
            If ModelParameter.iMetric = 0 Then
                .Columns(1).HeaderText = "discharge (cfs)"
            Else
                .Columns(1).HeaderText = "discharge (cms)"
            End If
        End With
    End Sub
    Private Sub InputHydrologyFromFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputHydrologyFromFileToolStripMenuItem.Click


        Dim j As Integer = 0 ' Number of lines in the input file
        Dim i As Integer = 0
        Dim line As String

        OpenFileDialog1.Filter = "Hydrology files (*.DAT)|*.dat"
        Dim CFilename As String = ""
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                MsgBox(OpenFileDialog1.FileName)
                CFilename = OpenFileDialog1.FileName
                ' File number 1 is used for both passes, so it must be closed before the second
                ' open.
                FileOpen(1, CFilename, OpenMode.Input)
            Catch ex As Exception
                MsgBox("error opening file.")
                Exit Sub
            Finally
            End Try
        Else
            Exit Sub
        End If
        ' Reset only once the file is open, so a cancelled or failed open keeps the data.
        HydrologyLocal.nXHY = 0

        'counts the number of XHY lines in input file
        While Not EOF(1)
            line = LineInput(1)
            j = j + 1
            ' A line starting with a space or tab is reported with its 1-based number j, but it is
            ' still counted and read, and reading goes on.
            If line.StartsWith(" ") Or line.StartsWith(vbTab) Then
                MsgBox("Error in reading input file at line: " & j)
                MsgBox("Empty line.")
            End If
            ' nXHY holds the count of lines beginning with XHY when ReadHydrology runs.
            If line.StartsWith("XHY") Then
                HydrologyLocal.nXHY = HydrologyLocal.nXHY + 1
            End If

        End While
        FileClose(1)

        ' The array is 1-based: lines(0) stays unused and lines(1) to lines(j) hold the file
        ' lines in order.
        Dim lines(0 To j) As String
        FileOpen(1, CFilename, OpenMode.Input)
        ' The second pass reads exactly the j lines counted in the first pass.
        For i = 1 To j
            lines(i) = LineInput(1)
        Next i
        Dim k As Integer
        k = 0
        Try
            MsgBox(OpenFileDialog1.FileName)
            Call ReadHydrology(k, lines, HydrologyLocal, PRIN)
        Catch ex As Exception
            MsgBox("error opening file.")
            ' The history keeps what it held, and the form shows its current entry again.
            updatefm4Hydrology()
            updatedgvHydrology()
            Exit Sub
        Finally
            FileClose(1)
        End Try

        current = 0
        ' With current set to 0 this removes every entry, so the loaded data becomes the only
        ' snapshot and undo cannot go back past a file read.
        For ii As Integer = HydrologyArray.Count - 1 To current Step -1
            HydrologyArray.RemoveAt(ii)
        Next

        HydrologyArray.Add(HydrologyLocal)
        UndoToolStripMenuItem.Enabled = False
        RedoToolStripMenuItem.Enabled = False

        updatefm4Hydrology()
        updatedgvHydrology()
    End Sub

    Private Sub SaveHydrologyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveHydrologyToolStripMenuItem.Click
        ' save current hydrology to existing file
        If HydrologyLocal.FileName <> "" Then
            Try
                Dim file As System.IO.StreamWriter
                file = System.IO.File.CreateText(HydrologyLocal.FileName)
                MsgBox("Output File name:" & HydrologyLocal.FileName)
                Call WriteHydrology(file, HydrologyLocal, PRIN)
                file.Close()
            Catch ex As Exception
                MsgBox("error opening file.")
            Finally


            End Try
        End If


        ' This runs even when writing failed, so after Save Hydrology always matches the working
        ' copy.
        cs4Hydrology.Copy(HydrologyLocal, Hydrology)

    End Sub

    Private Sub SaveHydrologyAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveHydrologyAsToolStripMenuItem.Click
        SaveFileDialog1.Filter = "Hydrology files (*.DAT)|*.dat"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' The name is stored before the file is created, so Save uses it later even if
                ' this write fails.
                HydrologyLocal.FileName = SaveFileDialog1.FileName
                Dim file As System.IO.StreamWriter
                file = System.IO.File.CreateText(HydrologyLocal.FileName)
                MsgBox("Output File name:" & HydrologyLocal.FileName)
                Call WriteHydrology(file, HydrologyLocal, PRIN)
                file.Close()
            Catch ex As Exception
                MsgBox("error opening file.")
            Finally
                ' Enabled in Finally, whether or not the write worked, because FileName has been
                ' set.
                SaveHydrologyToolStripMenuItem.Enabled = True
            End Try
        End If
        ' This also runs when the dialog is cancelled.
        cs4Hydrology.Copy(HydrologyLocal, Hydrology)
    End Sub

    Private Sub btFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFinish.Click

        ' The grid is read into HydrologyLocal first, so Hydrology gets what the grid shows.
        SaveVariables()
        cs4Hydrology.Copy(HydrologyLocal, Hydrology)

        ' unhide main menu after this form is set
        Me.Close()
        ' After new hydrology is set, the main menu enables menuCheck and disables both run items
        ' and the three export items.
        With fm0SRHMMainMenu
            .menuCheck.Enabled = True
            .menuRunSedimentCapacity.Enabled = False
            .MenuRunHydrology.Enabled = False

            .menuExportResults.Enabled = False
            .menuExportCapacityTecplot.Enabled = False
            .MenuExportAnnualLoadTecplot.Enabled = False
        End With

    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' Nothing is copied back, so Hydrology keeps what it held before the form opened or at the
        ' last Save or Save As.
        Me.Close()
    End Sub


    Private Sub undoPrepare() Handles dgvHydrology.CellEndEdit
        SaveVariables()
        ' No snapshot is added when the edit left the data equal to the shown entry, so each undo
        ' step is a real change.
        If cs4Hydrology.Equal(HydrologyLocal, HydrologyArray.Item(current)) Then
        Else
            Dim theHydrology As cs4Hydrology

            ' Entries after current are the redo branch, and a new change discards them. Example:
            ' with entries 0 to 3 and current 1, entries 3 and 2 are removed, the copy becomes
            ' entry 2 and current becomes 2.
            For ii As Integer = HydrologyArray.Count - 1 To current + 1 Step -1
                HydrologyArray.RemoveAt(ii)
            Next
            theHydrology = New cs4Hydrology
            ' A separate copy is stored, so later edits to HydrologyLocal leave this snapshot as
            ' it is.
            cs4Hydrology.Copy(HydrologyLocal, theHydrology)

            current = current + 1
            HydrologyArray.Add(theHydrology)
            UndoToolStripMenuItem.Enabled = True
            RedoToolStripMenuItem.Enabled = False
        End If


    End Sub
    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        ' Undo is enabled only while current is above 0, so current never goes below 0.
        current = current - 1
        updatefm4Hydrology()
        updatedgvHydrology()
        If current <= 0 Then
            UndoToolStripMenuItem.Enabled = False
        End If
        RedoToolStripMenuItem.Enabled = True
    End Sub
    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        current = current + 1
        updatefm4Hydrology()
        updatedgvHydrology()
        ' At the last entry there is nothing to redo. undoPrepare also disables Redo whenever it
        ' appends.
        If current >= HydrologyArray.Count - 1 Then
            RedoToolStripMenuItem.Enabled = False
        End If
        UndoToolStripMenuItem.Enabled = True
    End Sub
    Private Sub SaveVariables()
        Dim ir As Integer
        ' This starts from the full row count, including the new row. The loop lowers nXHY to the
        ' index of the first row with an empty description or discharge. Example: rows 0 and 1
        ' filled and row 2 new gives RowCount 3, and row 2 is empty, so nXHY becomes 2.
        HydrologyLocal.nXHY = dgvHydrology.RowCount

        ' The arrays only grow, to nXHY + 1 elements. ReDim drops old values, but every row kept
        ' below is written again.
        If HydrologyLocal.discharge.Length < HydrologyLocal.nXHY Then
            ReDim HydrologyLocal.description(HydrologyLocal.nXHY)
            ReDim HydrologyLocal.discharge(HydrologyLocal.nXHY)
            ReDim HydrologyLocal.Probability(HydrologyLocal.nXHY)
            ReDim HydrologyLocal.indexRiverReach(HydrologyLocal.nXHY)


        End If
        For i = 0 To HydrologyLocal.nXHY - 1
            If dgvHydrology.Rows(i).Cells(0) Is Nothing Or dgvHydrology.Rows(i).Cells(1) Is Nothing Then
                HydrologyLocal.nXHY = i
                Exit For
            End If

            ' The first row with an empty description or discharge ends the table, and rows below
            ' it are ignored even if filled.
            If dgvHydrology.Rows(i).Cells(0).Value = "" Or CStr(dgvHydrology.Rows(i).Cells(1).Value) = "" Then
                HydrologyLocal.nXHY = i
                Exit For
            End If

            HydrologyLocal.description(i) = dgvHydrology.Rows(i).Cells(0).Value
            HydrologyLocal.description(i) = replaceWhitespace(HydrologyLocal.description(i))
            ' Val reads the leading number of the text and gives 0 when there is none, so a bad
            ' discharge, probability or reach index becomes 0 rather than an error.
            HydrologyLocal.discharge(i) = Val(dgvHydrology.Rows(i).Cells(1).Value)
            HydrologyLocal.Probability(i) = Val(dgvHydrology.Rows(i).Cells(2).Value)
            HydrologyLocal.indexRiverReach(i) = Val(dgvHydrology.Rows(i).Cells(3).Value)

        Next
    End Sub

    Private Sub PlotUSBCToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fmPlot1 As New fmPlot
        With fmPlot1
            .xAxesTitle = dgvHydrology.Columns(0).HeaderText
            .yAxesTitle = dgvHydrology.Columns(2).HeaderText
            .Text = "Upstream Boundary Condition"
            ' Length starts at RowCount and is cut to the index of the first row whose description
            ' or discharge is empty.
            .Length(0, 0) = dgvHydrology.RowCount
            ReDim .xValue(0, 0, dgvHydrology.RowCount - 1)
            ReDim .yValue(0, 0, dgvHydrology.RowCount - 1)
            For i = 0 To .Length(0, 0)
                If dgvHydrology.Rows(i).Cells(0) Is Nothing Or dgvHydrology.Rows(i).Cells(1) Is Nothing Then
                    .Length(0, 0) = i
                    Exit For
                End If
                If dgvHydrology.Rows(i).Cells(0).Value = "" Or dgvHydrology.Rows(i).Cells(1).Value = "" Then
                    .Length(0, 0) = i
                    Exit For
                End If
                ' x is Val of the description column and y comes from the probability column,
                ' which matches the axis titles set above.
                .xValue(0, 0, i) = Val(dgvHydrology.Rows(i).Cells(0).Value)
                .yValue(0, 0, i) = Val(dgvHydrology.Rows(i).Cells(2).Value)

            Next

            .Show()
        End With
    End Sub

    Private Sub dgvHydrology_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvHydrology.KeyDown
        ' Cut
        If e.Control And e.KeyCode = Keys.X Or e.KeyCode = Keys.Delete Then
            ' And binds tighter than Or, so the test reads as (Ctrl and X) or Delete, and Delete
            ' alone also cuts.
            cutCells(dgvHydrology)

            ' Copy
        ElseIf e.Control And e.KeyCode = Keys.C Then
            CopyToClipboard(dgvHydrology)

            ' Paste
        ElseIf e.Control And e.KeyCode = Keys.V Then
            PasteClipboardValue(dgvHydrology)

        End If
    End Sub
    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked

        Dim selectedName As String
        ' Dispatch is by the visible item text, not the control name, so changing the menu text
        ' breaks these branches.
        selectedName = e.ClickedItem.ToString()
        If selectedName = "Cut" Then
            cutCells(dgvHydrology)

        ElseIf selectedName = "Copy" Then
            CopyToClipboard(dgvHydrology)


        ElseIf selectedName = "Paste" Then
            PasteClipboardValue(dgvHydrology)


        ElseIf selectedName = "Insert Rows" Then
            insertRows(dgvHydrology)

        ElseIf selectedName = "Delete Rows" Then
            deleteRows(dgvHydrology)

        ElseIf selectedName = "Clear All" Then
            clearAllCells(dgvHydrology)

        ElseIf selectedName = "Set Row Numbers" Then
            setRowNumber(dgvHydrology)


        End If
    End Sub
    Private Sub fm4Hydrology_resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The three buttons sit 100 pixels apart along the bottom edge, and the grid fills the
        ' rest, less 30 in width and 110 in height.
        btFinish.Location = New Point(Me.Width - 300, Me.Height - 70)
        btCancel.Location = New Point(Me.Width - 200, Me.Height - 70)
        btHelp.Location = New Point(Me.Width - 100, Me.Height - 70)
        dgvHydrology.Size = New Size(Me.Width - 30, Me.Height - 110)
    End Sub
    Private Sub me_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Help.ShowHelp(Me, "Source\DORSANEX-Capacity_help.chm", HelpNavigator.TableOfContents, "Hydrology")
    End Sub
    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        ' The button opens the same help topic as the title bar help button.
        Help.ShowHelp(Me, "Source\DORSANEX-Capacity_help.chm", HelpNavigator.TableOfContents, "Hydrology")
    End Sub
    ''' <summary>
    ''' Reset to 0 by updatefm4Hydrology and passed to both file routines.
    ''' </summary>
    Public PRIN As Integer

    ''' <summary>
    ''' Index into HydrologyArray of the shown snapshot. Enabling and disabling the Undo and Redo
    ''' items keeps it between 0 and Count - 1.
    ''' </summary>
    Private current As Integer
End Class
