''' <summary>
''' Turns sediment transport capacities computed at cross sections into probability-weighted annual
''' loads for each reach. CalcuHydrology groups the cross sections by reach and sorts their
''' discharges together with the matching total and per-size capacities. For each hydrology record
''' of that reach, it looks up the capacity at the record's discharge through bc_interp and
''' bc_interpArray. The weighted sums go into annual totals, per-size loads and discharge-class
''' loads in result, which must already hold NoCase, QsCapacityTotal and QsCapacity.
''' </summary>
Module mdHydrology

    ''' <summary>
    ''' Lower bound used when the first tabulated discharge is a divisor, so a zero or negative
    ''' first discharge cannot cause a division by zero.
    ''' </summary>
    Const TINY As Double = 0.0001

    Friend Sub CalcuHydrology(ByVal ModelParameter As cs1ModelParameter, ByVal Sediment As cs2Sediment, _
                              ByVal Flow As cs3Flow, ByVal Hydrology As cs4Hydrology, _
                              ByRef result As cs5Result, ByRef PRIN As Integer)
        Dim i As Integer, k As Integer, nBPL As Integer
        Dim nYSG As Integer, nCase As Integer
        Dim indexBPL() As Integer
        With Sediment
            nBPL = .nBPL
            nYSG = .nYSG
        End With
        With Flow
            ' indexBPL(r) ends up as the number of cross sections whose 1-based reach index is
            ' r+1; for example, reach indices {1,1,2} give {2,1}. A reach with none leaves empty
            ' tables, which makes bc_interp raise an error.
            ReDim indexBPL(nBPL - 1)
            For i = 0 To nBPL - 1
                indexBPL(i) = 0
            Next i
            For i = 0 To Flow.nXST - 1
                indexBPL(.indexRiverReach(i) - 1) += 1
            Next i
        End With
        ' bc_interpArray refills tmpY for each hydrology record, and it is read right after.
        Dim tmpY(nYSG - 1) As Double ' to hold the grain size dist in each YSG.
        nCase = result.NoCase
        ' All four result arrays are reallocated, so loads from an earlier call are dropped; the
        ' Dq arrays add a discharge-class dimension of size cs4Hydrology.ndq.
        ReDim result.QsAnnualTotal(nCase - 1, nBPL - 1)
        ReDim result.QsAnnual(nCase - 1, nBPL - 1, nYSG - 1)
        ReDim result.QsAnnualTotalDq(nCase - 1, nBPL - 1, cs4Hydrology.ndq - 1)
        ReDim result.QsAnnualDq(nCase - 1, nBPL - 1, nYSG - 1, cs4Hydrology.ndq - 1)
        For iCase As Integer = 0 To nCase - 1
            For iReach As Integer = 0 To nBPL - 1
                ' Buffers are sized to the reach's cross-section count, and NN fills them in
                ' cross-section order.
                Dim tmpDIS(indexBPL(iReach) - 1) As Double, tmpTotal(indexBPL(iReach) - 1) As Double
                Dim tmpAll(indexBPL(iReach) - 1, nYSG - 1) As Double
                Dim NN As Integer = 0
                For iXST As Integer = 0 To Flow.nXST - 1
                    If Flow.indexRiverReach(iXST) = iReach + 1 Then
                        tmpDIS(NN) = Flow.flow_tot(iXST)
                        tmpTotal(NN) = result.QsCapacityTotal(iCase, iXST)
                        For iYSG As Integer = 0 To nYSG - 1
                            tmpAll(NN, iYSG) = result.QsCapacity(iCase, iXST, iYSG)
                        Next iYSG
                        NN += 1
                    End If
                Next iXST
                ' sort by ascending order
                For iXST As Integer = 0 To indexBPL(iReach) - 1
                    For jXST As Integer = iXST + 1 To indexBPL(iReach) - 1
                        ' Exchange sort: each outer pass leaves the smallest remaining discharge
                        ' at iXST. Totals and size rows move with it so all three tables stay
                        ' aligned, since both interpolators expect discharges in ascending order.
                        If tmpDIS(iXST) > tmpDIS(jXST) Then
                            Swap(tmpDIS(iXST), tmpDIS(jXST))
                            Swap(tmpTotal(iXST), tmpTotal(jXST))
                            For iYSG As Integer = 0 To nYSG - 1
                                Swap(tmpAll(iXST, iYSG), tmpAll(jXST, iYSG))
                            Next iYSG
                        End If
                    Next jXST
                Next iXST

                Try ' linear interpolation
                    With Hydrology
                        ' Sums are reset for each case and reach before accumulating.
                        result.QsAnnualTotal(iCase, iReach) = 0.0
                        For iYSG As Integer = 0 To nYSG - 1
                            result.QsAnnual(iCase, iReach, iYSG) = 0.0
                        Next iYSG
                        For K = 0 To cs4Hydrology.ndq - 1
                            result.QsAnnualTotalDq(iCase, iReach, K) = 0.0
                            For iYSG As Integer = 0 To nYSG - 1
                                result.QsAnnualDq(iCase, iReach, iYSG, K) = 0.0
                            Next iYSG
                        Next K
                        For I = 0 To .nXHY - 1
                            ' Only hydrology records whose 1-based reach index matches the current
                            ' reach contribute.
                            If iReach <> .indexRiverReach(I) - 1 Then Continue For
                            ' Interpolation uses the discharge magnitude; the sign is put back on
                            ' the load, so negative flows subtract from the sums.
                            Dim tt As Double = Math.Abs(.discharge(I)), stt As Double ' 08282006
                            Dim flowSign As Double = Math.Sign(.discharge(I)) ' 08102006
                            Dim WEIGHT As Double = .Probability(I)
                            Call bc_interp(tt, stt, tmpDIS, tmpTotal)
                            Call bc_interpArray(tt, tmpY, tmpDIS, tmpAll)
                            result.QsAnnualTotal(iCase, iReach) += flowSign * stt * WEIGHT
                            For iYSG As Integer = 0 To nYSG - 1
                                result.QsAnnual(iCase, iReach, iYSG) += flowSign * tmpY(iYSG) * WEIGHT
                            Next iYSG
                            For K = 0 To cs4Hydrology.ndq - 1
                                ' The record adds into the first class K whose threshold qdq(K)
                                ' exceeds the signed discharge, then stops. With thresholds
                                ' {10,100}, a discharge of 50 goes to K=1, and a discharge at or
                                ' above every threshold goes to no class.
                                If .discharge(I) < cs4Hydrology.qdq(K) Then
                                    result.QsAnnualTotalDq(iCase, iReach, K) += flowSign * stt * WEIGHT
                                    For iYSG As Integer = 0 To nYSG - 1
                                        result.QsAnnualDq(iCase, iReach, iYSG, K) += flowSign * tmpY(iYSG) * WEIGHT
                                    Next iYSG
                                    Exit For
                                End If
                            Next K
                        Next I
                    End With
                Catch ex As Exception
                    MsgBox("Error: interpolate sediment loads.")
                    ' Rethrowing after the message lets the caller see the failure, including the
                    ' error bc_interp raises for an empty reach.
                    Throw ex
                Finally

                End Try
                ' Scaling by 365.25, the mean number of days per year, is applied after
                ' accumulation to totals, per-size loads and class loads alike.
                result.QsAnnualTotal(iCase, iReach) *= 365.25
                For iYSG As Integer = 0 To nYSG - 1
                    result.QsAnnual(iCase, iReach, iYSG) *= 365.25
                Next iYSG
                For K = 0 To cs4Hydrology.ndq - 1
                    result.QsAnnualTotalDq(iCase, iReach, K) *= 365.25
                    For iYSG As Integer = 0 To nYSG - 1
                        result.QsAnnualDq(iCase, iReach, iYSG, K) *= 365.25
                    Next iYSG
                Next K
            Next iReach
        Next iCase
    End Sub

    ''' <summary>
    ''' Gives stt at discharge tt from ascending discharges t1 and values st1. Below the first point
    ''' it scales linearly from zero, above the last it holds the last value, and between points it
    ''' interpolates. For example, with t1 {10,20,30} and st1 {2,4,8}, tt 5 gives 1, tt 15 gives 3
    ''' and tt 40 gives 8.
    ''' </summary>
    Private Sub bc_interp(ByVal tt As Double, ByRef stt As Double, ByRef t1() As Double, _
                          ByRef st1() As Double)
        Dim i As Integer, NN As Integer
        Dim ratio As Double
        NN = Math.Min(t1.Length, st1.Length)
        ' An empty table shows a message and raises an error outside the Try, so the error reaches
        ' the caller.
        If NN <= 0 Then
            MsgBox("Error: no array defined")
            Err.Raise(vbObjectError + 513, , "Error: no array defined")

        End If
        Try
            stt = 0.0
            ' With a single point the ratio is capped at 1: tt 5 against t1(0) 10 gives half of
            ' st1(0), while tt 20 gives all of it.
            If NN < 2 Then
                ratio = tt / Math.Max(TINY, t1(0))
                ratio = Math.Min(ratio, 1.0)
                stt = ratio * st1(0)
            ElseIf t1(0) >= tt Then
                ratio = tt / Math.Max(TINY, t1(0))
                stt = ratio * st1(0)
            ElseIf t1(NN - 1) <= tt Then
                stt = st1((NN - 1))
            Else
                ' Here t1(0) < tt < t1(NN-1), so the loop exits at the first i with tt < t1(i+1)
                ' before passing the end. Because t1(i) <= tt, ratio lies in [0,1) and the
                ' denominator is positive.
                For i = 0 To NN - 1
                    If tt < t1(i + 1) Then Exit For
                Next i
                ratio = (tt - t1(i)) / (t1(i + 1) - t1(i))
                stt = (ratio * st1(i + 1) + (1 - ratio) * st1(i))
            End If
        Catch ex As Exception
            MsgBox("Error: intepolation.")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Applies the same rules as bc_interp to each column of st1, one per grain-size group, writing
    ''' stt(J); the length of stt sets how many columns are read.
    ''' </summary>
    Private Sub bc_interpArray(ByVal tt As Double, ByRef stt() As Double, ByRef t1() As Double, _
                               ByRef st1(,) As Double)
        Dim i As Integer, NN As Integer, ratio As Double
        ' st1.Length counts every element of the 2-D table, so NN equals t1.Length whenever st1
        ' has at least as many elements.
        NN = Math.Min(t1.Length, st1.Length)
        If NN <= 0 Then MsgBox("Error: no array defined")
        Try
            For Each ratio In stt
                ratio = 0.0
            Next ratio
            If NN < 2 Then
                ratio = tt / Math.Max(TINY, t1(0))
                ratio = Math.Min(ratio, 1.0)
                For i = 0 To stt.Length - 1
                    stt(i) = ratio * st1(0, i)
                Next i
            ElseIf t1(0) >= tt Then
                ratio = tt / Math.Max(TINY, t1(0))
                For i = 0 To stt.Length - 1
                    stt(i) = ratio * st1(0, i)
                Next i
            ElseIf t1(NN - 1) <= tt Then
                For i = 0 To stt.Length - 1
                    stt(i) = st1((NN - 1), i)
                Next i
            Else
                ' The bound NN-2 keeps t1(i+1) within the table.
                For i = 0 To NN - 2
                    If tt < t1(i + 1) Then Exit For
                Next i
                ratio = (tt - t1(i)) / (t1(i + 1) - t1(i))
                For J As Integer = 0 To stt.Length - 1
                    stt(J) = (ratio * st1(i + 1, J) + (1 - ratio) * st1(i, J))
                Next J
            End If
        Catch ex As Exception
            MsgBox("Error: intepolation Array.")
        Finally

        End Try
    End Sub

End Module
