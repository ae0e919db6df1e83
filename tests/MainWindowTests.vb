''' <summary>
''' The jobs of the main window, run from its menus on its default instance as the program starts it.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindow_LoadsItsResources()
        Using main As New fm0SRHMMainMenu
            Assert.NotNull(main.Label4.Image)
            Assert.Equal("DORSANEX-Capacity", main.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Menus_ImportCheckRunHydrologyExportsAndPlot()
        Dim main = DalroVo.My.MyProject.Forms.fm0SRHMMainMenu
        main.Show()
        Dim results = TempFile(), capacity = TempFile(), annual = TempFile()
        Using d As New Dialogs(Example)
            main.menuInput.PerformClick()
            Assert.False(main.menuRunSedimentCapacity.Enabled)
            main.menuCheck.PerformClick()
            Assert.Contains("Check finished, no error found", d.AllText)
            Assert.True(main.menuRunSedimentCapacity.Enabled)
            main.menuRunSedimentCapacity.PerformClick()
            Assert.True(main.MenuRunHydrology.Enabled And main.miPlot.Enabled And main.menuExportResults.Enabled)
            main.MenuRunHydrology.PerformClick()
            Assert.Contains("Calculation of Hydrology Finished successfully.", d.AllText)
        End Using
        Using d As New Dialogs(results, capacity, annual)
            main.menuExportResults.PerformClick()
            main.menuExportCapacityTecplot.PerformClick()
            main.MenuExportAnnualLoadTecplot.PerformClick()
        End Using
        For Each f In {results, capacity, annual}
            Dim text = File.ReadAllText(f)
            Assert.Contains("WILCOCK", text)
            Assert.DoesNotContain("NaN", text)
            Assert.DoesNotContain("Infinity", text)
        Next

        main.MenuDischarge.PerformClick()
        Dim plot = Application.OpenForms.OfType(Of fmPlot)().Last()
        Assert.Equal(3, plot.ZedGraphControl1.GraphPane.CurveList.Count)
        plot.Close()
        main.Hide()
    End Sub

End Class
