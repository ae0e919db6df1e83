''' <summary>
''' Editor for the sediment data: size classes, bed material per river reach, transport equations
''' and sensitivity coefficients. Sediment is the caller's object, SedimentLocal the working copy,
''' and SedimentArray together with current holds the undo history.
''' </summary>
Public Class fm2Sediment
    Public ModelParameter As New cs1ModelParameter
    Public Sediment As New cs2Sediment
    Public SedimentLocal As New cs2Sediment
    Private SedimentArray As New ArrayList
    Public PRIN As Integer
    Private current As Integer

#Region "Form functions"
    Private Sub fm2Sediment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        current = 0
        UndoToolStripMenuItem.Enabled = False
        RedoToolStripMenuItem.Enabled = False

        SedimentLocal = New cs2Sediment
        cs2Sediment.Copy(Sediment, SedimentLocal)
        SedimentArray.Add(SedimentLocal)

        For ised As Integer = 0 To cs2Sediment.MaxSEQ - 1
            clbEquation.Items.Add(cs2Sediment.isedToFullName(ised))
        Next

        Call updatefm2Sediment()
        Call updateControls()
    End Sub

    ''' <summary>
    ''' Copies the history entry at current into a new SedimentLocal, so edits never change a
    ''' snapshot.
    ''' </summary>
    Private Sub updatefm2Sediment()
        SedimentLocal = New cs2Sediment
        cs2Sediment.Copy(SedimentArray(current), SedimentLocal)
        If SedimentLocal.FileName = "" Then SaveSedimentToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' The grids are redrawn from SedimentLocal each time one gains focus, so the bed material grid
    ''' follows the number of size classes.
    ''' </summary>
    Private Sub dgvSediment_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvSize.Enter, dgvBed.Enter
        Call updatedgvSediment()
    End Sub

    Private Sub updatedgvSediment()
        Dim i, j As Integer
        With SedimentLocal
            ' One row more than the data, for the grid's empty new row.
            dgvSize.ColumnCount = 3
            dgvSize.RowCount = .nYSG + 1
            dgvSize.Columns(0).HeaderText = "drl (mm)"
            dgvSize.Columns(1).HeaderText = "dru (mm)"
            dgvSize.Columns(2).HeaderText = "bdin"
            For i = 0 To .nYSG - 1
                dgvSize.Rows(i).HeaderCell.Value = CStr(i + 1)
                dgvSize.Rows(i).Cells(0).Value = .drl(i)
                dgvSize.Rows(i).Cells(1).Value = .dru(i)
                dgvSize.Rows(i).Cells(2).Value = .bdin(i)
            Next

            dgvBed.ColumnCount = Math.Max(1, .nYSG)
            dgvBed.RowCount = .nBPL + 1
            For j = 0 To dgvBed.ColumnCount - 1
                dgvBed.Columns(j).HeaderText = "Size " & CStr(j + 1)
                dgvBed.Columns(j).Width = 70
            Next
            For i = 0 To .nBPL - 1
                dgvBed.Rows(i).HeaderCell.Value = CStr(i + 1)
                For j = 0 To .nYSG - 1
                    dgvBed.Rows(i).Cells(j).Value = .fraction_BPL(i, j)
                Next
            Next
        End With
        For Each dgv As DataGridView In New DataGridView() {dgvSize, dgvBed}
            For Each column As DataGridViewColumn In dgv.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Next
    End Sub

    Private Sub updateControls()
        Call updatedgvSediment()
        With SedimentLocal
            For ised As Integer = 0 To cs2Sediment.MaxSEQ - 1
                clbEquation.SetItemChecked(ised, .seq(ised))
            Next
            cbSensitivity.Checked = .SensitivityAnalysis
            tbCoef1Min.Text = CStr(.coefUsed.coef1Min)
            tbCoef1Max.Text = CStr(.coefUsed.coef1Max)
            tbCoef1No.Text = CStr(.coefUsed.coef1No)
            tbCoef2Min.Text = CStr(.coefUsed.coef2Min)
            tbCoef2Max.Text = CStr(.coefUsed.coef2Max)
            tbCoef2No.Text = CStr(.coefUsed.coef2No)
        End With
    End Sub
#End Region

#Region "File menu"
    Private Sub InputSedimentFromFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputSedimentFromFileToolStripMenuItem.Click
        OpenFileDialog1.Filter = "Sediment files (*.DAT)|*.dat"
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Call InputSediment(OpenFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Counts the sediment records, loads the lines and reads them with ReadSediment. What was read
    ''' becomes the only history entry; after a failed read the form shows the entry it had.
    ''' </summary>
    Private Sub InputSediment(ByVal fileLocation As String)
        With SedimentLocal
            .nYSG = 0 : .nBPL = 0 : .nSEQ = 0 : .nSEC = 0
        End With
        Try
            Dim line As New List(Of String)(System.IO.File.ReadAllLines(fileLocation))
            ' Index 0 stays unused, because the readers advance before they read a line.
            line.Insert(0, "")
            For Each s As String In line
                If s.StartsWith("YSG") Then SedimentLocal.nYSG += 1
                If s.StartsWith("BPL") Then SedimentLocal.nBPL += 1
                If s.StartsWith("SEQ") Then SedimentLocal.nSEQ += 1
                If s.StartsWith("SEC") Then SedimentLocal.nSEC += 1
            Next
            Call ReadSediment(0, line.ToArray(), SedimentLocal, PRIN)

            current = 0
            SedimentArray.Clear()
            SedimentArray.Add(SedimentLocal)
            UndoToolStripMenuItem.Enabled = False
            RedoToolStripMenuItem.Enabled = False
        Catch ex As Exception
            MsgBox("error opening file.")
        End Try
        Call updatefm2Sediment()
        Call updateControls()
    End Sub

    Private Sub SaveSedimentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSedimentToolStripMenuItem.Click
        If SedimentLocal.FileName <> "" Then Call SaveSediment(SedimentLocal.FileName)
    End Sub

    Private Sub SaveSedimentAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSedimentAsToolStripMenuItem.Click
        SaveFileDialog1.Filter = "Sediment files (*.DAT)|*.dat"
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Call SaveSediment(SaveFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Writes the form's data with WriteSediment and, as in the flow editor, also hands it to
    ''' Sediment.
    ''' </summary>
    Private Sub SaveSediment(ByVal fileLocation As String)
        Dim sw As System.IO.StreamWriter
        Call SaveVariables()
        Try
            SedimentLocal.FileName = fileLocation
            sw = System.IO.File.CreateText(fileLocation)
            Call WriteSediment(sw, SedimentLocal, PRIN)
            sw.Close()
        Catch ex As Exception
            MsgBox("error opening file.")
        Finally
            SaveSedimentToolStripMenuItem.Enabled = True
        End Try
        cs2Sediment.Copy(SedimentLocal, Sediment)
    End Sub
#End Region

#Region "Finish, Undo, Redo"
    Private Sub btFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFinish.Click
        Call SaveVariables()

        cs2Sediment.Copy(SedimentLocal, Sediment)

        Me.Close()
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

    Private Sub btCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Records the form's data as a new history entry when it differs from the entry at current,
    ''' after dropping the entries past current.
    ''' </summary>
    Private Sub undoPrepare() Handles dgvSize.CellEndEdit, dgvBed.CellEndEdit, clbEquation.Leave, cbSensitivity.Leave, _
            tbCoef1Min.Leave, tbCoef1Max.Leave, tbCoef1No.Leave, tbCoef2Min.Leave, tbCoef2Max.Leave, tbCoef2No.Leave
        Call SaveVariables()
        If cs2Sediment.Equal(SedimentLocal, SedimentArray(current)) Then Exit Sub

        For i As Integer = SedimentArray.Count - 1 To current + 1 Step -1
            SedimentArray.RemoveAt(i)
        Next
        Dim SedimentTemp As New cs2Sediment
        cs2Sediment.Copy(SedimentLocal, SedimentTemp)
        current += 1
        SedimentArray.Add(SedimentTemp)
        UndoToolStripMenuItem.Enabled = True
        RedoToolStripMenuItem.Enabled = False
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        current -= 1
        Call updatefm2Sediment()
        Call updateControls()
        If current <= 0 Then UndoToolStripMenuItem.Enabled = False
        RedoToolStripMenuItem.Enabled = True
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        current += 1
        Call updatefm2Sediment()
        Call updateControls()
        If current >= SedimentArray.Count - 1 Then RedoToolStripMenuItem.Enabled = False
        UndoToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Moves the form's data into SedimentLocal. As in the flow editor, grid rows are taken down to
    ''' the first one with an empty key cell, which the grid's new row is at the latest.
    ''' </summary>
    Private Sub SaveVariables()
        Dim i, j As Integer
        With SedimentLocal
            .nYSG = RowsFilled(dgvSize, 2)
            ReDim .drl(.nYSG - 1), .dru(.nYSG - 1), .bdin(.nYSG - 1)
            For i = 0 To .nYSG - 1
                .drl(i) = Val(dgvSize.Rows(i).Cells(0).Value)
                .dru(i) = Val(dgvSize.Rows(i).Cells(1).Value)
                .bdin(i) = Val(dgvSize.Rows(i).Cells(2).Value)
            Next

            .nBPL = RowsFilled(dgvBed, 1)
            ReDim .fraction_BPL(.nBPL - 1, .nYSG - 1)
            For i = 0 To .nBPL - 1
                For j = 0 To Math.Min(.nYSG, dgvBed.ColumnCount) - 1
                    .fraction_BPL(i, j) = Val(dgvBed.Rows(i).Cells(j).Value)
                Next
            Next

            For i = 0 To cs2Sediment.MaxSEQ - 1
                .seq(i) = False
            Next
            For Each item As Object In clbEquation.CheckedItems
                .seq(cs2Sediment.FullNameToised(CStr(item))) = True
            Next
            .nSEQ = clbEquation.CheckedItems.Count

            .SensitivityAnalysis = cbSensitivity.Checked
            .coefUsed.coef1Min = Val(tbCoef1Min.Text)
            .coefUsed.coef1Max = Val(tbCoef1Max.Text)
            .coefUsed.coef1No = CInt(Val(tbCoef1No.Text))
            .coefUsed.coef2Min = Val(tbCoef2Min.Text)
            .coefUsed.coef2Max = Val(tbCoef2Max.Text)
            .coefUsed.coef2No = CInt(Val(tbCoef2No.Text))
        End With
    End Sub

    Private Function RowsFilled(ByVal dgv As DataGridView, ByVal nKey As Integer) As Integer
        For i As Integer = 0 To dgv.RowCount - 1
            For j As Integer = 0 To nKey - 1
                If CStr(dgv.Rows(i).Cells(j).Value) = "" Then Return i
            Next
        Next
        Return dgv.RowCount
    End Function
#End Region

#Region "sediment datagridviews"
    Private Sub dgvSediment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvSize.KeyDown, dgvBed.KeyDown
        'Allowing clipboard operation such as copy, Cut, Paste 
        If e.Control And e.KeyCode = Keys.X Or e.KeyCode = Keys.Delete Then
            Call cutCells(sender)
        ElseIf e.Control And e.KeyCode = Keys.C Then
            Call CopyToClipboard(sender)
        ElseIf e.Control And e.KeyCode = Keys.V Then
            Call PasteClipboardValue(sender)
        End If
    End Sub

    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        ' Both grids share the menu; it acts on the one it was opened on. As in the flow editor, the
        ' action is chosen by the item's display text.
        Dim dgv As DataGridView = ContextMenuStrip1.SourceControl
        Dim c As String = (e.ClickedItem.ToString)

        If c = "Cut" Then
            Call cutCells(dgv)
        ElseIf c = "Copy" Then
            Call CopyToClipboard(dgv)
        ElseIf c = "Paste" Then
            Call PasteClipboardValue(dgv)
        ElseIf c = "Insert Rows" Then
            Call insertRows(dgv)
        ElseIf c = "Delete Rows" Then
            Call deleteRows(dgv)
        ElseIf c = "Clear All" Then
            Call clearAllCells(dgv)
        ElseIf c = "Set Row Numbers" Then
            Call setRowNumber(dgv)
        End If
    End Sub
#End Region

#Region "Help"
    Private Sub me_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        System.Windows.Forms.Help.ShowHelp(Me, "Source\DORSANEX-Capacity_help.chm", System.Windows.Forms.HelpNavigator.TableOfContents, "Sediment")
    End Sub
    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btHelp.Click
        System.Windows.Forms.Help.ShowHelp(Me, "Source\DORSANEX-Capacity_help.chm", System.Windows.Forms.HelpNavigator.TableOfContents, "Sediment")
    End Sub
#End Region

End Class
