''' <summary>
''' Run > Check All Data. Checks what the capacity run and the hydrology rely on and appends one
''' line per problem to error_msg, naming the record and the row. error_msg stays empty when all is
''' well.
''' </summary>
Module mdCheckInputData

    ''' <summary>
    ''' With PRIN at 1 or more, a message box marks the entry here and the exit at the end, for
    ''' tracing.
    ''' </summary>
    Friend Sub checkInputData(ByVal ModelParameter As cs1ModelParameter, ByVal Sediment As cs2Sediment, _
                              ByVal Flow As cs3Flow, ByVal Hydrology As cs4Hydrology, _
                              ByRef error_msg As String, ByRef PRIN As Integer)
        Dim i As Integer, j As Integer, n As Integer, ised As Integer
        Dim sum As Double
        Dim sectionsInReach() As Integer

        If PRIN >= 1 Then MsgBox("Enter checkInputData")

        With Sediment
            ' diam expects ascending, non-empty size classes.
            If .nYSG < 1 Then error_msg &= "YSG: no sediment size class" & vbCrLf
            For i = 0 To .nYSG - 1
                ' Each row gets at most one of these messages. The order check runs only on a row
                ' whose own bounds pass, and it compares upper bounds, so rows 1–4 then 4–16 pass,
                ' while 4–16 then 1–4 flag row 2.
                If .drl(i) <= 0 Or .dru(i) <= .drl(i) Then
                    error_msg &= "YSG row " & (i + 1) & ": drl must be above 0 and below dru" & vbCrLf
                ElseIf i > 0 AndAlso .dru(i) <= .dru(i - 1) Then
                    error_msg &= "YSG row " & (i + 1) & ": size classes must be in ascending order" & vbCrLf
                End If
            Next i

            If .nBPL < 1 Then error_msg &= "BPL: no bed material layer" & vbCrLf
            For i = 0 To .nBPL - 1
                sum = 0.0
                For j = 0 To .nYSG - 1
                    ' A negative fraction is reported and still added to the sum, so the same row
                    ' may also fail the sum check below.
                    If .fraction_BPL(i, j) < 0 Then error_msg &= "BPL row " & (i + 1) & ": fraction " & (j + 1) & " is negative" & vbCrLf
                    sum += .fraction_BPL(i, j)
                Next j
                ' The tolerance is 0.02 either way: a row adding up to 0.985 passes, one adding up
                ' to 0.97 is reported.
                If Math.Abs(sum - 1.0) > 0.02 Then error_msg &= "BPL row " & (i + 1) & ": fractions add up to " & sum & ", not 1" & vbCrLf
            Next i

            ' n counts the selected equations and ised keeps the last one selected, which is the
            ' only one whenever the sensitivity check below passes.
            n = 0
            For j = 0 To cs2Sediment.MaxSEQ - 1
                If .seq(j) Then
                    n += 1
                    ised = j
                End If
            Next j
            If n < 1 Then error_msg &= "SEQ: no sediment transport equation selected" & vbCrLf
            If .SensitivityAnalysis Then
                ' Only equations 11 to 26 take coefficients.
                If n <> 1 Then
                    error_msg &= "SEC: sensitivity analysis needs exactly one equation, " & n & " selected" & vbCrLf
                ElseIf ised < 11 Then
                    error_msg &= "SEC: equation " & cs2Sediment.isedToSsed(ised) & " takes no coefficients" & vbCrLf
                End If
                ' SetCases takes the product of these two counts as the number of cases.
                If .coefUsed.coef1No < 1 Or .coefUsed.coef2No < 1 Then
                    error_msg &= "SEC: coef1No and coef2No must be at least 1" & vbCrLf
                End If
            End If
        End With

        With Flow
            ' Holds the count of cross sections per reach, indexed by the 1-based reach number, so
            ' it has nBPL + 1 entries and entry 0 stays unused.
            ReDim sectionsInReach(Sediment.nBPL)
            If .nXST < 1 Then error_msg &= "XST: no cross section" & vbCrLf
            For i = 0 To .nXST - 1
                ' The formulas divide by each of these.
                If .flow_tot(i) <= 0 Then error_msg &= XstRow(Flow, i) & "flow_tot must be above 0" & vbCrLf
                If .flow_chan(i) <= 0 Then error_msg &= XstRow(Flow, i) & "flow_chan must be above 0" & vbCrLf
                If .velocity(i) <= 0 Then error_msg &= XstRow(Flow, i) & "velocity must be above 0" & vbCrLf
                If .width(i) <= 0 Then error_msg &= XstRow(Flow, i) & "width must be above 0" & vbCrLf
                If .hydraulicRadius(i) <= 0 Then error_msg &= XstRow(Flow, i) & "hydraulicRadius must be above 0" & vbCrLf
                If .fSlope(i) <= 0 Then error_msg &= XstRow(Flow, i) & "fSlope must be above 0" & vbCrLf
                ' A reach index is counted only when it lies within 1 to nBPL, which keeps it
                ' inside sectionsInReach.
                If .indexRiverReach(i) < 1 Or .indexRiverReach(i) > Sediment.nBPL Then
                    error_msg &= XstRow(Flow, i) & "reach index must be within 1 to " & Sediment.nBPL & vbCrLf
                Else
                    sectionsInReach(.indexRiverReach(i)) += 1
                End If
            Next i
        End With

        With Hydrology
            ' The ElseIf below reads sectionsInReach only for an index already found in range.
            For i = 0 To .nXHY - 1
                If .Probability(i) < 0 Or .Probability(i) > 1 Then
                    error_msg &= "XHY row " & (i + 1) & " (" & .description(i) & "): probability must be within 0 to 1" & vbCrLf
                End If
                If .indexRiverReach(i) < 1 Or .indexRiverReach(i) > Sediment.nBPL Then
                    error_msg &= "XHY row " & (i + 1) & " (" & .description(i) & "): reach index must be within 1 to " & Sediment.nBPL & vbCrLf
                ElseIf sectionsInReach(.indexRiverReach(i)) = 0 Then
                    ' mdHydrology interpolates within the reach's cross sections.
                    error_msg &= "XHY row " & (i + 1) & " (" & .description(i) & "): reach " & .indexRiverReach(i) & " has no cross section" & vbCrLf
                End If
            Next i
        End With

        If PRIN >= 1 Then MsgBox("Exit  checkInputData")
    End Sub

    ''' <summary>
    ''' Builds the prefix for cross section messages from the 1-based row and the section's
    ''' description; for example, a first row described as one gives "XST row 1 (one): ".
    ''' </summary>
    Private Function XstRow(ByVal Flow As cs3Flow, ByVal i As Integer) As String
        Return "XST row " & (i + 1) & " (" & Flow.description(i) & "): "
    End Function

End Module
