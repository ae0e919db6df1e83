''' <summary>
''' xUnit tests that build small input files, load them into fresh model objects and run the
''' capacity, incipient motion, hydrology and export routines, comparing the results with values
''' worked by hand or with a second run. CalcuCapacity always runs first when a test needs cases,
''' because it sets NoCase and QsPotential, which CalcuCapacityD50 and IncipientMotion read.
''' </summary>
Public Class CapacityTests

    ''' <summary>
    ''' Writes a temporary file with a title record, then YMT 1, which the first test shows gives
    ''' metric units, then the sediment, cross section and optional hydrology records, one per line.
    ''' </summary>
    Private Shared Function Input(ByVal sediment As String, ByVal sections As String, Optional ByVal steps As String = "") As String
        Return TempFile("YTT check" & vbLf & "YMT 1" & vbLf & sediment & vbLf & sections & vbLf & steps)
    End Function

    <Fact>
    Public Sub Meyer_OneClassOneSection_MatchesTheFormulaByHand()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Dim result As cs5Result = Nothing
        ' One 1–4 mm class, one layer wholly made of it and only the Meyer equation give one case,
        ' so the potential, the total and the median-size capacity must all agree.
        Load(Input("YSG 1.0 4.0" & vbLf & "BP0" & vbLf & "BPL 1.0" & vbLf & "SEQ MEYER", _
                   "XST one 10 10 1.0 10 1.0 0.001 0.001 20 1"), mp, sed, flow, hyd)
        CalcuCapacity(mp, sed, flow, result, 0)
        CalcuCapacityD50(mp, sed, flow, result, 0)

        ' Meyer-Peter and Muller: d = sqrt(1 mm * 4 mm) = 0.002 m, hr * sf = 0.001, 10 m wide, 10 cms,
        ' then tonnes/day = concentration * Q * 2.65 * 1000 kg/m3 * 86400 s / 1000 kg.
        Dim perWidth = (3.97 * (0.001 / (1.65 * 0.002) - 0.0495)) ^ 1.5 * Math.Sqrt(1.65 * 9.8 * 0.002 ^ 3)
        ' The per-width rate times the 10 m width, divided by Q = 10, is the concentration.
        ' Multiplying it back by Q and by 2.65 * 1000 * 86400 / 1000 = 228960 gives tonnes/day, as
        ' SedimentFactor does.
        Dim expected = perWidth * 10 / 10 * 10 * 2.65 * 1000 * 86400 / 1000
        Assert.Equal(expected, result.QsPotential(0, 0, 0), 6)
        Assert.Equal(expected, result.QsCapacityTotal(0, 0), 6)
        Assert.Equal(expected, result.QsD50(0, 0), 6)
        Assert.Equal(1, result.NoCase)
        Assert.Equal(9, result.Caseised(0))
        Assert.Equal("cms", result.UnitFlow)
        Assert.Equal(2.0, sed.xx50(0), 6)
    End Sub

    <Fact>
    Public Sub Sensitivity_GivesOneCasePerCoefficientPairRowByRow()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Dim result As cs5Result = Nothing
        Load(Input("YSG 1.0 4.0" & vbLf & "YSG 4.0 16.0" & vbLf & "BP0" & vbLf & "BPL 0.5 0.5" & vbLf & "SEQ PARKER" & vbLf & "SEC 0.03 0.05 3 0.8 1.0 2", _
                   "XST one 50 50 2.0 20 1.5 0.002 0.002 20 1"), mp, sed, flow, hyd)
        CalcuCapacity(mp, sed, flow, result, 0)

        ' SEC asks for coef1 from 0.03 to 0.05 in 3 steps and coef2 from 0.8 to 1.0 in 2 steps,
        ' giving 6 cases. Case i * 2 + j takes step i of coef1 and step j of coef2, so case 4
        ' holds 0.05 and 0.8.
        Assert.Equal(6, result.NoCase)
        Assert.Equal({11, 11, 11, 11, 11, 11}, result.Caseised)
        Assert.Equal({0.03, 0.03, 0.04, 0.04, 0.05, 0.05}, result.CaseCoef0.Select(Function(c) Math.Round(c, 9)))
        Assert.Equal({0.8, 1.0, 0.8, 1.0, 0.8, 1.0}, result.CaseCoef1.Select(Function(c) Math.Round(c, 9)))
        Assert.Equal(6, result.QsCapacityTotal.GetLength(0))
        ' A larger reference Shields stress leaves less to move.
        Assert.True(result.QsCapacityTotal(0, 0) > result.QsCapacityTotal(4, 0))
    End Sub

    <Fact>
    Public Sub Laursen_WithSandAndA10mmClass_GivesAFiniteCapacity()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Dim result As cs5Result = Nothing
        ' The second class has a geometric mean of exactly 10 mm, the top of the fall velocity table.
        Load(Input("YSG 0.25 1.0" & vbLf & "YSG 5.0 20.0" & vbLf & "BP0" & vbLf & "BPL 0.5 0.5" & vbLf & "SEQ LAURSEN", _
                   "XST one 50 50 1.0 20 1.5 0.002 0.002 20 1"), mp, sed, flow, hyd)
        CalcuCapacity(mp, sed, flow, result, 0)

        Assert.False(Double.IsNaN(result.QsCapacityTotal(0, 0)) Or Double.IsInfinity(result.QsCapacityTotal(0, 0)))
        Assert.True(result.QsCapacity(0, 0, 0) > 0.0)
    End Sub

    <Fact>
    Public Sub Gaeuman3_WithoutCoefficients_TakesTheDefaultsOfItsGroup()
        Dim totals As New List(Of Double)
        ' The first run gives no coefficients, and the second passes 0.03 and 0.3 just before the
        ' final field, so equal totals show that these values are used when none are given.
        For Each coefficients In {"", " 0.03 0.3"}
            Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
            Dim result As cs5Result = Nothing
            Load(Input("YSG 1.0 4.0" & vbLf & "YSG 4.0 16.0" & vbLf & "BP0" & vbLf & "BPL 0.5 0.5" & vbLf & "SEQ GAEUMAN3", _
                       "XST one 50 50 2.0 20 1.5 0.002 0.002 20" & coefficients & " 1"), mp, sed, flow, hyd)
            CalcuCapacity(mp, sed, flow, result, 0)
            totals.Add(result.QsCapacityTotal(0, 0))
        Next
        Assert.True(totals(1) > 0.0)
        Assert.Equal(totals(1), totals(0), 9)
    End Sub

    <Fact>
    Public Sub EnglishUnits_TreatAClassJustAbove2mmAsGravel_AsMetricDoes()
        ' The same river in both unit systems (3.28 ft per m, 68 F = 20 C): the concentrations agree.
        Dim metric(0), english(0), fv(0) As Double, ct As Double
        ' The arguments follow the order SectionCapacity uses: one 2.0–2.2 mm class wholly in the
        ' bed, flow 50, hydraulic radius 1.5, velocity 2.0, area 25 (50 / 2.0), width 12, both
        ' slopes and the temperature.
        transport_capacity("PARKER2", 1, 2, Nothing, {1.0}, {2.2}, {2.0}, 50, 1.5, 2.0, 25, 12, 0.002, 0.002, 20, 0, True, 0, fv, metric, ct)
        ' Each quantity is converted by its dimension: the flow by 3.28 cubed, the area by 3.28
        ' squared, and lengths and velocity by 3.28. The slopes are ratios and stay the same.
        transport_capacity("PARKER2", 1, 2, Nothing, {1.0}, {2.2}, {2.0}, 50 * 3.28 ^ 3, 1.5 * 3.28, 2.0 * 3.28, 25 * 3.28 ^ 2, 12 * 3.28, _
                           0.002, 0.002, 68, 0, False, 0, fv, english, ct)
        Assert.True(metric(0) > 0.0)
        Assert.Equal(1.0, english(0) / metric(0), 1)
    End Sub

    ''' <summary>
    ''' With equal weights and log2 deviations of -2 and 2, the standard deviation is sqrt(0.5 * 4 +
    ''' 0.5 * 4) = 2.
    ''' </summary>
    <Fact>
    Public Sub BedSorting_IsTheStandardDeviationInLog2Units()
        ' Half at a quarter and half at four times the mean: log2 ratios of -2 and 2.
        Assert.Equal(2.0, find_sig_g(2, {0.25, 4.0}, {0.5, 0.5}, 1.0), 9)
    End Sub

    <Fact>
    Public Sub Exports_TakeMoreThan27Cases()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Dim result As cs5Result = Nothing
        Load(Input("YSG 1.0 4.0" & vbLf & "YSG 4.0 16.0" & vbLf & "BP0" & vbLf & "BPL 0.5 0.5" & vbLf & "SEQ PARKER" & vbLf & "SEC 0.03 0.05 6 0.8 1.0 5", _
                   "XST one 50 50 2.0 20 1.5 0.002 0.002 20 1", "XHY mid 50 1.0 1"), mp, sed, flow, hyd)
        CalcuCapacity(mp, sed, flow, result, 0)
        CalcuHydrology(mp, sed, flow, hyd, result, 0)
        Dim capacity = TempFile(), annual = TempFile()
        Using d As New Dialogs()
            exportResultTecplot(capacity, mp, sed, flow, result, 0)
            exportAnnualLoadResultTecplot(annual, mp, sed, flow, result, 0)
        End Using

        ' 6 * 5 = 30 sensitivity cases give one ZONE line per case in the capacity file. In the
        ' annual file, ZONE lines that contain qdq= are left out of the count.
        Assert.Equal(30, File.ReadAllLines(capacity).Count(Function(l) l.StartsWith("ZONE")))
        Assert.Equal(30, File.ReadAllLines(annual).Count(Function(l) l.StartsWith("ZONE") And Not l.Contains("qdq=")))
    End Sub

    <Fact>
    Public Sub IncipientMotion_IsTheSmallestDischargeThatMovesTheSize_OrZero()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Dim result As cs5Result = Nothing
        Load(Input("YSG 1.0 4.0" & vbLf & "YSG 64 256" & vbLf & "BP0" & vbLf & "BPL 0.5 0.5" & vbLf & "SEQ MEYER", _
                   "XST b 20 20 1.0 20 1.0 0.001 0.001 20 1" & vbLf & "XST a 10 10 1.0 10 1.0 0.001 0.001 20 1"), mp, sed, flow, hyd)
        CalcuCapacity(mp, sed, flow, result, 0)
        IncipientMotion(mp, sed, flow, result, 0)

        ' Both sections are in reach 1 and both move the 1–4 mm class, so the smaller total
        ' discharge is kept: 10, from the second row. No section moves the 64–256 mm class, which
        ' leaves 0.
        Assert.Equal(10.0, result.QIncipition(0, 0, 0))
        Assert.Equal(0.0, result.QIncipition(0, 0, 1))
    End Sub

    <Fact>
    Public Sub RunHydrology_InterpolatesCapacityAndWeightsItByProbability()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Load(Input("YSG 1.0 4.0" & vbLf & "BP0" & vbLf & "BPL 1.0" & vbLf & "SEQ MEYER", _
                   "XST high 300 300 1.0 10 1.0 0.001 0.001 20 1" & vbLf & "XST low 100 100 1.0 10 1.0 0.001 0.001 20 1", _
                   "XHY mid 200 0.5 1" & vbLf & "XHY low 50 0.5 1"), mp, sed, flow, hyd)
        ' Sections come in descending order, so the hydrology must sort them.
        Dim result As New cs5Result With {.NoCase = 1}
        ' The result is filled in by hand instead of by CalcuCapacity, with one case and one
        ' class: a total capacity of 50 at the 300 section and 10 at the 100 section.
        result.QsCapacityTotal = New Double(0, 1) {{50, 10}}
        result.QsCapacity = New Double(0, 1, 0) {{{50}, {10}}}
        CalcuHydrology(mp, sed, flow, hyd, result, 0)

        ' 200 cfs lies halfway from 100 (10) to 300 (50): 30; 50 cfs is half the lowest: 5.
        Assert.Equal((0.5 * 30 + 0.5 * 5) * 365.25, result.QsAnnualTotal(0, 0), 6)
        ' With a single class, the per-class annual load must equal the total, (0.5 * 30 + 0.5 *
        ' 5) * 365.25 = 6391.875.
        Assert.Equal((0.5 * 30 + 0.5 * 5) * 365.25, result.QsAnnual(0, 0, 0), 6)
    End Sub

End Class
