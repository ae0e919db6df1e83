''' <summary>
''' The Model Parameters, Flow and Hydrology editors, opened on the README example as the main
''' window opens them, and used through their menus and grids.
''' </summary>
Public Class EditorTests

    <Fact>
    Public Sub ModelParameters_InputFile_ShowsItsTitleAndUnit_SaveAsWritesThem_AndUndoGoesBack()
        ' The title and unit start different from the file's values, so the undo can be seen to
        ' restore both; iMetric 0 shows as rbEnglish.
        Dim mp As New cs1ModelParameter With {.Title = "Old title", .iMetric = 0}
        ' The Dialogs paths are used in the order of the clicks: this file answers the open
        ' dialog, and the next path answers Save As.
        Dim parameters = TempFile("YTT Sample river reach" & vbLf & "***        METRIC" & vbLf & "YMT 1")
        Dim saved = TempFile()
        Using form As New fm1ModelParameters With {.ModelParameter = mp}
            form.Show()
            Using d As New Dialogs(parameters, saved)
                form.InputModelParameterFileToolStripMenuItem.PerformClick()
                form.SaveModelParametersAsToolStripMenuItem.PerformClick()
            End Using
            ' TrimEnd is needed because a title read from a file keeps its trailing line break.
            Assert.Equal("Sample river reach", form.rtbProjectTitle.Text.TrimEnd())
            Assert.True(form.rbMetric.Checked)
            Dim lines = File.ReadAllLines(saved)
            Assert.Equal("YTT Sample river reach", lines(0))
            ' The unit is right-aligned in a 15-character field: "YMT", then 14 spaces, then 1.
            Assert.Equal("YMT" & "1".PadLeft(15), lines.Last())
            ' One undo takes back the whole file load, both the title and the unit.
            Assert.True(form.UndoToolStripMenuItem.Enabled)
            form.UndoToolStripMenuItem.PerformClick()
            Assert.Equal("Old title", form.rtbProjectTitle.Text)
            Assert.True(form.rbEnglish.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ModelParameters_TypedTitle_ReachesExportWhole()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Load(Example, mp, sed, flow, hyd)
        Using form As New fm1ModelParameters With {.ModelParameter = mp}
            form.Show()
            form.rtbProjectTitle.Text = "Creek edited title"
            ' Finish copies the typed title into mp, which WriteInputFile then writes as one YTT
            ' line.
            form.btFinish.PerformClick()
        End Using
        Dim written = TempFile()
        WriteInputFile(written, mp, sed, flow, hyd, 0)
        Assert.Contains("YTT Creek edited title", File.ReadAllLines(written))
    End Sub

    <Fact>
    Public Sub Flow_OpensEditsUndoesAndFinishesWithEverySection()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Load(Example, mp, sed, flow, hyd)
        Using form As New fm3Flow With {.ModelParameter = mp, .Flow = flow}
            form.Show()
            ' Five sections, then the grid's empty new row.
            Assert.Equal(6, form.dgvFlow.RowCount)
            ' Row 5, column 3 is velocity(4). Undo must return it to the example's 6.43, and
            ' Finish keeps that value, as the asserts below show.
            EditCell(form.dgvFlow, 4, 3, "7.5")
            Assert.True(form.UndoToolStripMenuItem.Enabled)
            form.UndoToolStripMenuItem.PerformClick()
            Assert.Equal(6.43, CDbl(form.dgvFlow.Rows(4).Cells(3).Value))
            form.btFinish.PerformClick()
        End Using
        ' The count shows that Finish wrote back every section, not only the edited row.
        Assert.Equal(5, flow.nXST)
        Assert.Equal(6.43, flow.velocity(4))
    End Sub

    <Fact>
    Public Sub Flow_LoadKeepsTheTableWhenCancelled_ReadsBlankLines_AndTakesABlankDescription()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Load(Example, mp, sed, flow, hyd)
        ' These are the example's first two cross-section records.
        Dim sections = File.ReadAllLines(Example).Where(Function(l) l.StartsWith("XST")).Take(2)
        Using form As New fm3Flow With {.ModelParameter = mp, .Flow = flow}
            form.Show()
            ' With no path queued, the open dialog is cancelled; FlowLocal, the editor's working
            ' table, must keep all 5 sections.
            Using d As New Dialogs()
                form.InputBCFromFileToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal(5, form.FlowLocal.nXST)
            ' The two records are joined with a blank line between them, which the reader must
            ' skip.
            Using d As New Dialogs(TempFile(String.Join(vbLf & vbLf, sections)))
                form.InputBCFromFileToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal(2, form.FlowLocal.nXST)
            ' The grid shows 2 sections plus its empty new row.
            Assert.Equal(3, form.dgvFlow.RowCount)
            ' A description of spaces only is stored as Nothing, not as the spaces.
            EditCell(form.dgvFlow, 1, 0, "   ")
            Assert.Null(form.FlowLocal.description(1))
        End Using
    End Sub

    <Fact>
    Public Sub Hydrology_LoadKeepsTheTableWhenCancelledOrFailing_ReadsBlankLines_AndClearsOldRows()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Load(Example, mp, sed, flow, hyd)
        Using form As New fm4Hydrology With {.ModelParameter = mp, .Hydrology = hyd}
            form.Show()
            ' Cancelled, then a step with a value missing: the table stays as it was.
            Using d As New Dialogs()
                form.InputHydrologyFromFileToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal(6, form.HydrologyLocal.nXHY)
            ' The second step has three values where the first has four.
            Using d As New Dialogs(TempFile("XHY low 300 0.5 1" & vbLf & "XHY mid 1500 0.3"))
                form.InputHydrologyFromFileToolStripMenuItem.PerformClick()
                Assert.Contains("error opening file.", d.AllText)
            End Using
            Assert.Equal(6, form.HydrologyLocal.nXHY)
            ' The grid also keeps its 6 steps plus the new row.
            Assert.Equal(7, form.dgvHydrology.RowCount)

            ' There is a blank line between the two steps; both steps are read.
            Using d As New Dialogs(TempFile("XHY a 100 0.5 1" & vbLf & vbLf & "XHY b 200 0.5 1"))
                form.InputHydrologyFromFileToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal(2, form.HydrologyLocal.nXHY)
            ' A file with no step leaves no row of the steps shown before.
            Using d As New Dialogs(TempFile("*** no steps"))
                form.InputHydrologyFromFileToolStripMenuItem.PerformClick()
            End Using
            ' Finish writes the empty table back, so hyd ends with 0 steps.
            form.btFinish.PerformClick()
        End Using
        Assert.Equal(0, hyd.nXHY)
    End Sub

    <Fact>
    Public Sub Hydrology_EditsUndoesSavesAsAndFinishesWithEveryStep()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Load(Example, mp, sed, flow, hyd)
        Dim saved = TempFile()
        Using form As New fm4Hydrology With {.ModelParameter = mp, .Hydrology = hyd}
            form.Show()
            ' The grid shows six steps plus its empty new row.
            Assert.Equal(7, form.dgvHydrology.RowCount)
            ' Save starts disabled, while Save As is enabled.
            Assert.False(form.SaveHydrologyToolStripMenuItem.Enabled)
            ' Row 6, column 2 is Probability(5). Undo brings back 0.4, and Finish keeps that
            ' value.
            EditCell(form.dgvHydrology, 5, 2, "0.3")
            Assert.True(form.UndoToolStripMenuItem.Enabled)
            form.UndoToolStripMenuItem.PerformClick()
            Assert.Equal(0.4, CDbl(form.dgvHydrology.Rows(5).Cells(2).Value))
            Assert.True(form.SaveHydrologyAsToolStripMenuItem.Enabled)
            Using d As New Dialogs(saved)
                form.SaveHydrologyAsToolStripMenuItem.PerformClick()
            End Using
            ' The saved file holds one XHY line per step.
            Assert.Equal(6, File.ReadAllLines(saved).Count(Function(l) l.StartsWith("XHY")))
            form.btFinish.PerformClick()
        End Using
        Assert.Equal(6, hyd.nXHY)
        Assert.Equal(0.4, hyd.Probability(5))
    End Sub

End Class
