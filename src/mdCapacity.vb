''' <summary>
''' Capacity runs behind Run > Run Sediment Capacity. Each case is one transport equation, or one
''' coefficient pair of the single equation in a sensitivity run. Capacities are in tons/day and are
''' indexed (case, cross section, size class); incipient-motion discharges are indexed (case, bed
''' material layer, size class).
''' </summary>
Module mdCapacity

    ''' <summary>
    ''' Creates a new result with its units, the representative sizes of each bed material layer,
    ''' the list of cases and the capacity of every case, cross section and size class.
    ''' </summary>
    Friend Sub CalcuCapacity(ByVal ModelParameter As cs1ModelParameter, ByVal Sediment As cs2Sediment, _
                             ByVal Flow As cs3Flow, ByRef result As cs5Result, ByRef PRIN As Integer)
        Dim b As Integer, c As Integer, k As Integer, i As Integer
        Dim nYSG As Integer = Sediment.nYSG
        Dim ct As Double, factor As Double
        Dim pp() As Double, fv(nYSG - 1) As Double, cti(nYSG - 1) As Double

        result = New cs5Result
        With result
            ' The labels are those the flow editor shows for the same unit system.
            If ModelParameter.iMetric = 1 Then
                .UnitFlow = "cms" : .UnitVelocity = "m/s" : .UnitLength = "m"
                .UnitSlope = "m/m" : .UnitTemperature = "C" : .UnitShearStress = "N/m2"
            Else
                .UnitFlow = "cfs" : .UnitVelocity = "ft/s" : .UnitLength = "ft"
                .UnitSlope = "ft/ft" : .UnitTemperature = "F" : .UnitShearStress = "lb/ft2"
            End If
            .UnitSediment = "tons/day"
        End With

        With Sediment
            ReDim .xx16(.nBPL - 1), .xx50(.nBPL - 1), .xx65(.nBPL - 1)
            ReDim .xx84(.nBPL - 1), .xx90(.nBPL - 1), .xx100(.nBPL - 1)
            For b = 0 To .nBPL - 1
                pp = BedFractions(Sediment, b)
                .xx16(b) = diam(nYSG, pp, 0.16, .dru, .drl)
                .xx50(b) = diam(nYSG, pp, 0.5, .dru, .drl)
                .xx65(b) = diam(nYSG, pp, 0.65, .dru, .drl)
                .xx84(b) = diam(nYSG, pp, 0.84, .dru, .drl)
                .xx90(b) = diam(nYSG, pp, 0.9, .dru, .drl)
                ' Classes are in ascending order, so the last class present gives the largest size.
                .xx100(b) = 0.0
                For i = 0 To nYSG - 1
                    If pp(i) > 0.0 Then .xx100(b) = .dru(i)
                Next i
            Next b
        End With

        Call SetCases(Sediment, result)

        factor = SedimentFactor(ModelParameter)
        With result
            ReDim .QsPotential(.NoCase - 1, Flow.nXST - 1, nYSG - 1)
            ReDim .QsCapacity(.NoCase - 1, Flow.nXST - 1, nYSG - 1)
            ReDim .QsCapacityTotal(.NoCase - 1, Flow.nXST - 1)
            ReDim .QsPotentialTotal(.NoCase - 1, Flow.nXST - 1)
            For c = 0 To .NoCase - 1
                For k = 0 To Flow.nXST - 1
                    pp = BedFractions(Sediment, Flow.indexRiverReach(k) - 1)
                    ' cti is the volumetric concentration of each class as if the whole bed were
                    ' that size; weighted by the bed fractions it gives the capacity.
                    ct = SectionCapacity(ModelParameter, Sediment, Flow, result, c, k, nYSG, pp, _
                                         Sediment.dru, Sediment.drl, fv, cti, PRIN)
                    .QsCapacityTotal(c, k) = 0.0
                    For i = 0 To nYSG - 1
                        .QsPotential(c, k, i) = cti(i) * Flow.flow_chan(k) * factor
                        .QsCapacity(c, k, i) = pp(i) * .QsPotential(c, k, i)
                        .QsCapacityTotal(c, k) += .QsCapacity(c, k, i)
                    Next i
                    .QsPotentialTotal(c, k) = ct * Flow.flow_chan(k) * factor
                Next k
            Next c
        End With
    End Sub

    ''' <summary>
    ''' Capacity of every case and cross section for a bed made of its median size alone.
    ''' </summary>
    Friend Sub CalcuCapacityD50(ByVal ModelParameter As cs1ModelParameter, ByVal Sediment As cs2Sediment, _
                                ByVal Flow As cs3Flow, ByRef result As cs5Result, ByRef PRIN As Integer)
        Dim c As Integer, k As Integer
        Dim pp() As Double, d50(0) As Double, one() As Double = {1.0}
        Dim fv(0) As Double, cti(0) As Double
        Dim factor As Double = SedimentFactor(ModelParameter)

        With result
            ReDim .QsD50(.NoCase - 1, Flow.nXST - 1)
            For c = 0 To .NoCase - 1
                For k = 0 To Flow.nXST - 1
                    pp = BedFractions(Sediment, Flow.indexRiverReach(k) - 1)
                    d50(0) = diam(Sediment.nYSG, pp, 0.5, Sediment.dru, Sediment.drl)
                    .QsD50(c, k) = SectionCapacity(ModelParameter, Sediment, Flow, result, c, k, 1, one, _
                                                   d50, d50, fv, cti, PRIN) * Flow.flow_chan(k) * factor
                Next k
            Next c
        End With
    End Sub

    ''' <summary>
    ''' For each case, bed material layer and size class: the smallest total discharge among the
    ''' layer's cross sections that moves that size, or 0 when none does.
    ''' </summary>
    Friend Sub IncipientMotion(ByVal ModelParameter As cs1ModelParameter, ByVal Sediment As cs2Sediment, _
                               ByVal Flow As cs3Flow, ByRef result As cs5Result, ByRef PRIN As Integer)
        Dim c As Integer, b As Integer, i As Integer, k As Integer
        With result
            ReDim .QIncipition(.NoCase - 1, Sediment.nBPL - 1, Sediment.nYSG - 1)
            For c = 0 To .NoCase - 1
                For b = 0 To Sediment.nBPL - 1
                    For i = 0 To Sediment.nYSG - 1
                        .QIncipition(c, b, i) = 0.0
                        For k = 0 To Flow.nXST - 1
                            If Flow.indexRiverReach(k) = b + 1 And .QsPotential(c, k, i) > 0.0 Then
                                If .QIncipition(c, b, i) = 0.0 Or Flow.flow_tot(k) < .QIncipition(c, b, i) Then
                                    .QIncipition(c, b, i) = Flow.flow_tot(k)
                                End If
                            End If
                        Next k
                    Next i
                Next b
            Next c
        End With
    End Sub

    ''' <summary>
    ''' Same as IncipientMotion for the median size, from QsD50.
    ''' </summary>
    Friend Sub IncipientMotionD50(ByVal ModelParameter As cs1ModelParameter, ByVal Sediment As cs2Sediment, _
                                  ByVal Flow As cs3Flow, ByRef result As cs5Result, ByRef PRIN As Integer)
        Dim c As Integer, b As Integer, k As Integer
        With result
            ReDim .QD50Incipition(.NoCase - 1, Sediment.nBPL - 1)
            For c = 0 To .NoCase - 1
                For b = 0 To Sediment.nBPL - 1
                    .QD50Incipition(c, b) = 0.0
                    For k = 0 To Flow.nXST - 1
                        If Flow.indexRiverReach(k) = b + 1 And .QsD50(c, k) > 0.0 Then
                            If .QD50Incipition(c, b) = 0.0 Or Flow.flow_tot(k) < .QD50Incipition(c, b) Then
                                .QD50Incipition(c, b) = Flow.flow_tot(k)
                            End If
                        End If
                    Next k
                Next b
            Next c
        End With
    End Sub

    Friend Sub Swap(ByRef a As Double, ByRef b As Double)
        Dim tmp As Double = a
        a = b
        b = tmp
    End Sub

    ''' <summary>
    ''' Without sensitivity analysis there is one case per selected equation, in code order. With it,
    ''' the selected equation gets one case per coefficient pair, pair (i, j) at i * coef2No + j, the
    ''' values spread evenly from Min to Max.
    ''' </summary>
    Private Sub SetCases(ByVal Sediment As cs2Sediment, ByVal result As cs5Result)
        Dim code As Integer, n As Integer, i As Integer, j As Integer, ised As Integer
        With Sediment
            n = 0
            For code = 0 To cs2Sediment.MaxSEQ - 1
                If .seq(code) Then
                    n += 1
                    ised = code
                End If
            Next code
            If .SensitivityAnalysis Then n = .coefUsed.coef1No * .coefUsed.coef2No
            result.NoCase = n
            ReDim result.Caseised(n - 1), result.CaseCoef0(n - 1), result.CaseCoef1(n - 1)
            If .SensitivityAnalysis Then
                For i = 0 To .coefUsed.coef1No - 1
                    For j = 0 To .coefUsed.coef2No - 1
                        result.Caseised(i * .coefUsed.coef2No + j) = ised
                        result.CaseCoef0(i * .coefUsed.coef2No + j) = Spread(.coefUsed.coef1Min, .coefUsed.coef1Max, i, .coefUsed.coef1No)
                        result.CaseCoef1(i * .coefUsed.coef2No + j) = Spread(.coefUsed.coef2Min, .coefUsed.coef2Max, j, .coefUsed.coef2No)
                    Next j
                Next i
            Else
                n = 0
                For code = 0 To cs2Sediment.MaxSEQ - 1
                    If .seq(code) Then
                        result.Caseised(n) = code
                        n += 1
                    End If
                Next code
            End If
        End With
    End Sub

    Private Function Spread(ByVal min As Double, ByVal max As Double, ByVal i As Integer, ByVal no As Integer) As Double
        If no = 1 Then Return min
        Return min + (max - min) * i / (no - 1)
    End Function

    ''' <summary>
    ''' Row b of fraction_BPL, the bed of river reach b + 1.
    ''' </summary>
    Private Function BedFractions(ByVal Sediment As cs2Sediment, ByVal b As Integer) As Double()
        Dim pp(Sediment.nYSG - 1) As Double
        For i As Integer = 0 To Sediment.nYSG - 1
            pp(i) = Sediment.fraction_BPL(b, i)
        Next i
        Return pp
    End Function

    ''' <summary>
    ''' Converts a volumetric concentration times discharge into tons/day: 2.65 times the unit weight
    ''' of water, per day, per ton (2000 lb, or 1000 kg).
    ''' </summary>
    Private Function SedimentFactor(ByVal ModelParameter As cs1ModelParameter) As Double
        If ModelParameter.iMetric = 1 Then Return 2.65 * 1000.0 * 86400.0 / 1000.0
        Return 2.65 * 62.4 * 86400.0 / 2000.0
    End Function

    ''' <summary>
    ''' Runs the case's equation on cross section k and returns the total concentration ct; cti holds
    ''' the concentration per class. A sensitivity case passes its coefficient pair, any other case
    ''' the section's own coefficients.
    ''' </summary>
    Private Function SectionCapacity(ByVal ModelParameter As cs1ModelParameter, ByVal Sediment As cs2Sediment, _
                                     ByVal Flow As cs3Flow, ByVal result As cs5Result, ByVal c As Integer, _
                                     ByVal k As Integer, ByVal nf As Integer, ByVal pp() As Double, _
                                     ByVal dru() As Double, ByVal drl() As Double, _
                                     ByRef fv() As Double, ByRef cti() As Double, ByVal PRIN As Integer) As Double
        Dim ct As Double
        Dim eq_coef(1) As Double
        If Sediment.SensitivityAnalysis Then
            eq_coef(0) = result.CaseCoef0(c)
            eq_coef(1) = result.CaseCoef1(c)
        Else
            eq_coef(0) = Flow.coef1(k)
            eq_coef(1) = Flow.coef2(k)
        End If
        For i As Integer = 0 To nf - 1
            cti(i) = 0.0
        Next i
        With Flow
            Call transport_capacity(cs2Sediment.isedToSsed(result.Caseised(c)), nf, 2, eq_coef, pp, dru, drl, _
                                    .flow_chan(k), .hydraulicRadius(k), .velocity(k), .flow_chan(k) / .velocity(k), _
                                    .width(k), .fSlope(k), .slope(k), .temperature(k), 0.0, _
                                    ModelParameter.iMetric = 1, PRIN, fv, cti, ct)
        End With
        Return ct
    End Function

End Module
