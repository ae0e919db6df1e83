''' <summary>
''' Reads the README example through Load and checks the values it fills into the four data objects.
''' Edited copies of the example's text, written to temp files, test blank lines, a value followed
''' directly by a comment, an added SEC record and records out of order. WriteInputFile writes the
''' data back, and a second Load must return equal objects. Loads that can raise message boxes run
''' inside a Dialogs, so a modal box is answered instead of blocking the test.
''' </summary>
Public Class InputFileTests

    <Fact>
    Public Sub Import_FillsTheDataObjects()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Load(Example, mp, sed, flow, hyd)
        ' The title keeps the line break that ends its YTT record.
        Assert.Equal("Sample river reach" & vbCrLf, mp.Title)
        Assert.Equal(0, mp.iMetric)
        ' The example has 4 size classes, 2 bed layers and 3 equations.
        Assert.Equal({4, 2, 3}, {sed.nYSG, sed.nBPL, sed.nSEQ})
        Assert.Equal(16.0, sed.dru(3))
        ' The fraction is compared to 6 decimal places, not exactly.
        Assert.Equal(0.4, sed.fraction_BPL(1, 2), 6)
        ' seq is indexed by equation, not by reading order, so the three selected equations sit at
        ' 0, 9 and 16.
        Assert.True(sed.seq(0) And sed.seq(9) And sed.seq(16))
        Assert.False(sed.SensitivityAnalysis)
        Assert.Equal(5, flow.nXST)
        Assert.Equal("R2-high", flow.description(4))
        Assert.Equal(9000.0, flow.flow_chan(4))
        Assert.Equal(2, flow.indexRiverReach(4))
        Assert.Equal(6, hyd.nXHY)
        Assert.Equal(0.05, hyd.Probability(3))
    End Sub

    <Fact>
    Public Sub Import_SkipsBlankLines_AndReadsAValueWrittenRightBeforeAComment()
        ' The value is followed directly by "!" with no space, and a blank line is put before the
        ' bed records.
        Dim text = File.ReadAllText(Example).Replace("YMT 0", "YMT 1!metric" & vbLf).Replace("BP0", vbLf & "BP0")
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Using d As New Dialogs()
            Load(TempFile(text), mp, sed, flow, hyd)
        End Using
        ' A 1 here means the digit before "!" was read as the value.
        Assert.Equal(1, mp.iMetric)
        ' The blank line did not end the bed records early.
        Assert.Equal(2, sed.nBPL)
        Assert.Equal(6, hyd.nXHY)
    End Sub

    <Fact>
    Public Sub Import_ReadsASensitivityRecordBesideSeveralEquations_AndCheckReportsIt()
        ' An SEC record with two numbers is added after the example's three equations.
        Dim text = File.ReadAllText(Example).Replace("SEQ WILCOCK", "SEQ WILCOCK" & vbLf & "SEC 0.03 0.9")
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Using d As New Dialogs()
            Load(TempFile(text), mp, sed, flow, hyd)
        End Using
        Assert.True(sed.SensitivityAnalysis)
        ' The second number lands in coef2Min.
        Assert.Equal(0.9, sed.coefUsed.coef2Min)
        ' The records after SEC are still read.
        Assert.Equal(5, flow.nXST)
        Dim msg = ""
        checkInputData(mp, sed, flow, hyd, msg, 0)
        ' The reader accepts the combination, and only the check reports it.
        Assert.Equal("SEC: sensitivity analysis needs exactly one equation, 3 selected" & vbCrLf, msg)
    End Sub

    <Fact>
    Public Sub Import_RefusesARecordOutOfOrder()
        Dim lines = File.ReadAllLines(Example).ToList()
        ' All lines from the first XHY to the end of the file are moved.
        Dim steps = lines.FindIndex(Function(l) l.StartsWith("XHY"))
        ' The flow-duration steps come before the cross sections.
        Dim moved = lines.Skip(steps).ToList()
        lines.RemoveRange(steps, moved.Count)
        ' They are inserted before the first cross section, which the reader then refuses.
        lines.InsertRange(lines.FindIndex(Function(l) l.StartsWith("XST")), moved)
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Using d As New Dialogs()
            ' The reader throws, after showing both messages that are checked below.
            Assert.ThrowsAny(Of Exception)(Sub() Load(TempFile(String.Join(vbLf, lines)), mp, sed, flow, hyd))
            Assert.Contains("Expect record XST", d.AllText)
            Assert.Contains("Error in reading flow data", d.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub Export_WritesAFileThatImportsBackToTheSameData_WithOneOrTwoTitleLines()
        ' The title is split over two YTT records.
        Dim twoLines = TempFile(File.ReadAllText(Example).Replace("YTT Sample river reach", "YTT Sample river" & vbLf & "YTT second line"))
        Assert.Contains("YTT second line", File.ReadAllLines(twoLines))
        For Each given In {Example, twoLines}
            Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
            Load(given, mp, sed, flow, hyd)
            Dim written = TempFile()
            WriteInputFile(written, mp, sed, flow, hyd, 0)

            Dim mp2 As cs1ModelParameter = Nothing, sed2 As cs2Sediment = Nothing, flow2 As cs3Flow = Nothing, hyd2 As cs4Hydrology = Nothing
            Load(written, mp2, sed2, flow2, hyd2)
            ' The whole title is compared, line breaks included, so two title lines must come back
            ' as two.
            Assert.Equal(mp.Title, mp2.Title)
            Assert.Equal(mp.iMetric, mp2.iMetric)
            Assert.True(cs2Sediment.Equal(sed, sed2))
            Assert.True(cs3Flow.Equal(flow, flow2))
            Assert.True(cs4Hydrology.Equal(hyd, hyd2))
        Next
    End Sub

End Class
