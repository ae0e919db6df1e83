''' <summary>
''' The jobs of the main window, run from its menus on its default instance as the program starts it.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindow_LoadsItsResources()
        ' This is a new instance, not the default one, so only its resources and caption are
        ' checked.
        Using main As New fm0SRHMMainMenu
            Assert.NotNull(main.Label4.Image)
            Assert.Equal("DORSANEX-Capacity", main.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Menus_ImportCheckRunHydrologyExportsAndPlot()
        ' The menus run on the default instance, as the program starts it.
        Dim main = DalroVo.My.MyProject.Forms.fm0SRHMMainMenu
        main.Show()
        Dim results = TempFile(), capacity = TempFile(), annual = TempFile()
        ' The example answers the import dialog. The message boxes from check and run are pressed,
        ' and their texts are collected in d.
        Using d As New Dialogs(Example)
            main.menuInput.PerformClick()
            ' Run stays disabled after an import until a check finds no error.
            Assert.False(main.menuRunSedimentCapacity.Enabled)
            main.menuCheck.PerformClick()
            Assert.Contains("Check finished, no error found", d.AllText)
            Assert.True(main.menuRunSedimentCapacity.Enabled)
            main.menuRunSedimentCapacity.PerformClick()
            Assert.True(main.MenuRunHydrology.Enabled And main.miPlot.Enabled And main.menuExportResults.Enabled)
            main.MenuRunHydrology.PerformClick()
            Assert.Contains("Calculation of Hydrology Finished successfully.", d.AllText)
        End Using
        ' The three paths answer the three export dialogs in the order of the clicks.
        Using d As New Dialogs(results, capacity, annual)
            main.menuExportResults.PerformClick()
            main.menuExportCapacityTecplot.PerformClick()
            main.MenuExportAnnualLoadTecplot.PerformClick()
        End Using
        ' Each export must name WILCOCK, one of the example's equations, and hold no NaN or
        ' Infinity.
        For Each f In {results, capacity, annual}
            Dim text = File.ReadAllText(f)
            Assert.Contains("WILCOCK", text)
            Assert.DoesNotContain("NaN", text)
            Assert.DoesNotContain("Infinity", text)
        Next

        main.MenuDischarge.PerformClick()
        ' The Discharge plot is taken as the last fmPlot opened.
        Dim plot = Application.OpenForms.OfType(Of fmPlot)().Last()
        Assert.Equal(3, plot.ZedGraphControl1.GraphPane.CurveList.Count)
        ' The .bmp extension is used for the exported figure.
        Dim figure = Path.ChangeExtension(TempFile(), ".bmp")
        Using d As New Dialogs(figure)
            plot.ExportFigureToolStripMenuItem.PerformClick()
        End Using
        Assert.True(New FileInfo(figure).Length > 0)
        ' An export cancelled after that writes nothing.
        File.Delete(figure)
        Using d As New Dialogs()
            plot.ExportFigureToolStripMenuItem.PerformClick()
        End Using
        Assert.False(File.Exists(figure))
        plot.Close()

        ' A new import closes Plot until the next run.
        Using d As New Dialogs(Example)
            main.menuInput.PerformClick()
        End Using
        Assert.False(main.miPlot.Enabled)
        main.Hide()
    End Sub

    <Fact>
    Public Sub Check_ListsTheBadCrossSection_AndRunStaysDisabled()
        ' Setting velocity to 0 in the second cross section, R1-mid, breaks the velocity rule.
        Dim input = TempFile(File.ReadAllText(Example).Replace("R1-mid 2000 2000 4.17", "R1-mid 2000 2000 0"))
        Dim main = DalroVo.My.MyProject.Forms.fm0SRHMMainMenu
        main.Show()
        Using d As New Dialogs(input)
            main.menuInput.PerformClick()
            main.menuCheck.PerformClick()
            ' The row's message comes first, then the closing line.
            Assert.Contains("XST row 2 (R1-mid): velocity must be above 0" & vbCrLf & "Check done with errors", d.AllText)
        End Using
        ' A failed check leaves Run disabled.
        Assert.False(main.menuRunSedimentCapacity.Enabled)
        main.Hide()
    End Sub

    <Fact>
    Public Sub Projects_SaveAsOpenAndSave()
        ' The data file is written beside the project under the same name, with .dat.
        Dim project = Path.ChangeExtension(TempFile(), ".prj")
        Dim data = Path.ChangeExtension(project, ".dat")
        Dim main = DalroVo.My.MyProject.Forms.fm0SRHMMainMenu
        main.Show()
        ' The paths answer the import, then Save As, then Open.
        Using d As New Dialogs(Example, project, project)
            main.menuInput.PerformClick()
            main.menuSaveProjectAs.PerformClick()
            Assert.Contains("R2-high", File.ReadAllText(data))
            Assert.Contains("Output File name:" & data, d.AllText)
            ' The project records the data file written beside it.
            main.menuOpenProject.PerformClick()
            Assert.Contains("Input File name:" & data, d.AllText)
        End Using
        ' The data file is deleted so that Save must write it again.
        File.Delete(data)
        Assert.True(main.menuSaveProject.Enabled)
        ' No path is queued: a dialog would be cancelled and nothing written.
        Using d As New Dialogs()
            main.menuSaveProject.PerformClick()
        End Using
        ' The project's first line holds the data file's path.
        Assert.Equal(data, File.ReadAllLines(project)(0))
        Assert.Contains("R2-high", File.ReadAllText(data))
        main.Hide()
    End Sub

End Class
