''' <summary>
''' Edit > Sediment, opened on the README example's sediment as the main window opens it.
''' </summary>
Public Class SedimentEditorTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from a freshly loaded copy
    ''' of the example.
    ''' </summary>
    Private mp As cs1ModelParameter, sed As cs2Sediment, flow As cs3Flow, hyd As cs4Hydrology

    Public Sub New()
        Load(Example, mp, sed, flow, hyd)
    End Sub

    <Fact>
    Public Sub Finish_KeepsTheEdits_AndEveryClassLayerAndEquation()
        Using form As New fm2Sediment With {.ModelParameter = mp, .Sediment = sed}
            form.Show()
            ' Four classes and two layers, each grid with its empty new row after them.
            Assert.Equal(5, form.dgvSize.RowCount)
            Assert.Equal(3, form.dgvBed.RowCount)
            ' The bed grid has 4 columns.
            Assert.Equal(4, form.dgvBed.ColumnCount)
            ' This sets the first fraction of layer 2 to 0.15.
            EditCell(form.dgvBed, 1, 0, "0.15")
            ' Item 9 of the list is seq(9), so the list is indexed like seq.
            form.clbEquation.SetItemChecked(9, False)
            form.btFinish.PerformClick()
        End Using
        ' The edited cell reaches the data; the other fractions stay as read.
        Assert.Equal(0.15, sed.fraction_BPL(1, 0))
        Assert.Equal(0.3, sed.fraction_BPL(1, 1))
        ' Unchecking one equation drops nSEQ from 3 to 2.
        Assert.Equal({4, 2, 2}, {sed.nYSG, sed.nBPL, sed.nSEQ})
        Assert.Equal(16.0, sed.dru(3))
        Assert.True(sed.seq(0) And sed.seq(16))
        Assert.False(sed.seq(9))
    End Sub

    <Fact>
    Public Sub Cancel_LeavesSedimentUnchanged()
        Dim before As New cs2Sediment
        ' A copy is taken so the whole object can be compared after Cancel.
        cs2Sediment.Copy(sed, before)
        Using form As New fm2Sediment With {.ModelParameter = mp, .Sediment = sed}
            form.Show()
            EditCell(form.dgvSize, 0, 1, "0.3")
            form.clbEquation.SetItemChecked(3, True)
            form.btCancel.PerformClick()
        End Using
        ' Cancel drops both the grid edit and the newly checked equation.
        Assert.True(cs2Sediment.Equal(before, sed))
    End Sub

    <Fact>
    Public Sub Undo_BringsTheOldValueBack()
        Using form As New fm2Sediment With {.ModelParameter = mp, .Sediment = sed}
            form.Show()
            Assert.False(form.UndoToolStripMenuItem.Enabled)
            ' This edits the upper bound of class 4, from the example's 16 to 32.
            EditCell(form.dgvSize, 3, 1, "32")
            Assert.True(form.UndoToolStripMenuItem.Enabled)
            form.UndoToolStripMenuItem.PerformClick()
            Assert.Equal(16.0, CDbl(form.dgvSize.Rows(3).Cells(1).Value))
            ' Redo puts the undone 32 back.
            form.RedoToolStripMenuItem.PerformClick()
            Assert.Equal(32.0, CDbl(form.dgvSize.Rows(3).Cells(1).Value))
        End Using
    End Sub

    <Fact>
    Public Sub SaveAs_ThenInputFromFile_GivesTheSameData()
        ' A sensitivity run, so the coefficient fields go through the file too.
        Load(TempFile(File.ReadAllText(Example).Replace("SEQ ENGELUND" & vbLf & "SEQ MEYER" & vbLf & "SEQ WILCOCK", _
                                                       "SEQ PARKER" & vbLf & "SEC 0.03 0.05 3 0.8 1.0 2")), mp, sed, flow, hyd)
        Dim saved = TempFile()
        Using form As New fm2Sediment With {.ModelParameter = mp, .Sediment = sed}
            form.Show()
            ' coef1No, 3 in the SEC record, is shown in its text box.
            Assert.Equal("3", form.tbCoef1No.Text)
            Using d As New Dialogs(saved)
                form.SaveSedimentAsToolStripMenuItem.PerformClick()
            End Using
            ' After Save As has a file name, Save is enabled.
            Assert.True(form.SaveSedimentToolStripMenuItem.Enabled)
        End Using

        ' An empty object is filled only by the input from file.
        Dim reread As New cs2Sediment
        Using form As New fm2Sediment With {.ModelParameter = mp, .Sediment = reread}
            form.Show()
            Using d As New Dialogs(saved)
                form.InputSedimentFromFileToolStripMenuItem.PerformClick()
            End Using
            form.btFinish.PerformClick()
        End Using
        ' The file name is copied over so that it cannot make the two copies differ.
        reread.FileName = sed.FileName
        Assert.True(reread.SensitivityAnalysis)
        Assert.True(cs2Sediment.Equal(sed, reread))
    End Sub

End Class
