' Parses a line-based text input file, where each line starts with a three-letter record code,
' into the model parameter, sediment, flow and hydrology objects. ReadInputFile reads the file
' twice: the first pass counts lines and the repeated record types so arrays can be sized, and the
' second loads every line into a 1-based array. The four section readers then run in a fixed order
' and share one line cursor passed by reference, so the file must hold YTT titles, YMT, YSG, a BP
' header with its BPL rows, SEQ, SEC, XST and then XHY. Each reader goes through Read1Record,
' which skips "***" comment lines and checks the record code and field count, and through
' CheckRange, which turns fields into numbers. A failure is shown in a message box by the
' section's handler and rethrown, and ReadInputFile shows its own message before rethrowing again.
Imports System.IO

Module mdReadInputFile

    ''' <summary>
    ''' The section counters are reset to zero before counting, so a reused object does not keep
    ''' sizes from an earlier file. PRIN sets how many trace message boxes appear: 1 shows entry and
    ''' exit of each reader, 2 adds each record group, and 3 or more adds single lines.
    ''' </summary>
    Friend Sub ReadInputFile(ByVal FileName As String, ByRef ModelParameter As cs1ModelParameter, _
                             ByRef Sediment As cs2Sediment, ByRef Flow As cs3Flow, _
                             ByRef Hydrology As cs4Hydrology, ByRef PRIN As Int32)


        Dim line As String
        ' The second pass replaces this with an array sized to the file's line count. Index 0 is
        ' never filled, and file line i sits at index i.
        Dim Lineoftext(100) As String
        Dim LineCount As Int32
        Dim LinenoRead As Int32
        Dim Value As Double


        LineCount = 0 : LinenoRead = 0
        ModelParameter.Title = ""
        Value = 1.0E+11

        With Sediment : .nYSG = 0 : .nBPL = 0 : .nSEQ = 0 : .nSEC = 0 : End With
        With Flow : .nXST = 0 : End With
        With Hydrology : .nXHY = 0 : End With

        Try
            FileOpen(1, FileName, OpenMode.Input)
            While Not EOF(1)
                line = LineInput(1)
                LineCount = LineCount + 1
                ' Short lines still count toward LineCount but cannot carry a code. Only these six
                ' codes are counted. Header lines such as BP0, BP1 or BP2 do not match "BPL", so
                ' nBPL counts only BPL data rows, and "***" comments match nothing.
                If line.Length < 3 Then
                ElseIf line.Substring(0, 3) = "XST" Then
                    Flow.nXST = Flow.nXST + 1
                ElseIf line.Substring(0, 3) = "XHY" Then
                    Hydrology.nXHY = Hydrology.nXHY + 1
                ElseIf line.Substring(0, 3) = "YSG" Then
                    Sediment.nYSG = Sediment.nYSG + 1
                ElseIf line.Substring(0, 3) = "BPL" Then
                    Sediment.nBPL = Sediment.nBPL + 1
                ElseIf line.Substring(0, 3) = "SEQ" Then
                    Sediment.nSEQ = Sediment.nSEQ + 1
                ElseIf line.Substring(0, 3) = "SEC" Then
                    Sediment.nSEC = Sediment.nSEC + 1
                End If

            End While
        Catch ex As Exception
            MsgBox("Error: reading file to calculate dimension: " & FileName)
            Throw ex
        Finally
            ' File number 1 is closed here on success or failure, so the second pass can open the
            ' same number again.
            FileClose(1)
        End Try

        Try
            ' LineCount + 1 slots let line i of the file land at index i.
            ReDim Lineoftext(LineCount)
            FileOpen(1, FileName, OpenMode.Input)
            For i As Integer = 1 To LineCount
                Lineoftext(i) = LineInput(1)
            Next i
        Catch ex As Exception
            MsgBox("Error in reading file and save to LineofText")
            Throw ex
        Finally
            FileClose(1)
        End Try


        Try
            ' The readers must run in this order, because each one continues from where the
            ' previous one left LinenoRead.
            ReadModelParameter(LinenoRead, Lineoftext, ModelParameter, PRIN)
        Catch ex As Exception
            MsgBox("Error in reading model parameter")
            Throw ex
        Finally

        End Try

        Try
            ReadSediment(LinenoRead, Lineoftext, Sediment, PRIN)
        Catch ex As Exception
            MsgBox("Error in reading sediment data")
            Throw ex
        Finally

        End Try

        Try
            ReadFlow(LinenoRead, Lineoftext, Flow, PRIN)
        Catch ex As Exception
            MsgBox("Error in reading flow data")
            Throw ex
        Finally
        End Try

        Try
            ReadHydrology(LinenoRead, Lineoftext, Hydrology, PRIN)
        Catch ex As Exception
            MsgBox("Error in reading hydrology data")
            Throw ex
        Finally
        End Try

    End Sub

    Friend Sub ReadModelParameter(ByRef LinenoRead As Int32, ByVal Lineoftext() As String, _
                        ByRef ModelParameter As cs1ModelParameter, ByVal PRIN As Int32)

        ' Reads any number of title lines, then exactly one unit-system flag.
        Dim result As Double
        Dim RecordName As String
        Dim ndata As Int32
        Dim value As Double
        Dim StrDataArr(100) As String
        value = 1.0E+11
        Dim comment As String = ""
        Dim text As String = ""
        Dim tempTitle As String


        If PRIN >= 1 Then MsgBox("Enter ReadModelParameter")

        Try
            RecordName = "YTT"

            If PRIN >= 2 Then MsgBox("before " & RecordName)
            ' Consumes consecutive YTT lines. Each title is cut from the raw line after the
            ' three-letter code with leading blanks removed, so inner spacing is kept. For
            ' example, "YTT  Test run" adds "Test run" and CrLf. With no YTT line the title stays
            ' empty.
            Do
                Read1Line(LinenoRead, Lineoftext, comment, text, StrDataArr)
                If PRIN >= 3 Then MsgBox(LinenoRead & Lineoftext(LinenoRead))

                If StrDataArr(0) = RecordName Then
                    tempTitle = Lineoftext(LinenoRead).Substring(3)
                    tempTitle = tempTitle.TrimStart
                    ModelParameter.Title = ModelParameter.Title & tempTitle & ControlChars.CrLf
                Else
                    ' Steps back so the first non-YTT line is read again by the next record.
                    ' Comment lines before it were already passed, so the next Read1Line lands on
                    ' that same line.
                    LinenoRead = LinenoRead - 1
                    Exit Do
                End If
            Loop

            If PRIN >= 2 Then MsgBox("after " & RecordName)
        Catch ex As Exception
            MsgBox("Error in reading Record YTT")
            Throw ex
        Finally

        End Try


        Try
            ' With ndata 1, YMT must carry exactly one value after its code.
            ndata = 1
            RecordName = "YMT"
            If PRIN >= 2 Then MsgBox("before " & RecordName)

            Read1Record(ndata, LinenoRead, RecordName, Lineoftext, comment, text, StrDataArr, PRIN)
            ' CheckRange only writes to the console, so the parsed value is stored even when out
            ' of range. CInt then rounds it to an integer.
            CheckRange(RecordName, 0, 1, StrDataArr(1), result)
            ModelParameter.iMetric = CInt(result)
            If PRIN >= 3 Then MsgBox("YTM" & LinenoRead & Lineoftext(LinenoRead))
            If PRIN >= 2 Then MsgBox("after " & RecordName)
            If PRIN >= 1 Then MsgBox("Exit  ReadModelParameter")
        Catch ex As Exception
            MsgBox("Error in reading Record YMT")
            Throw ex
        Finally

        End Try

    End Sub

    Friend Sub ReadSediment(ByRef LinenoRead As Int32, ByVal Lineoftext() As String, _
                            ByRef Sediment As cs2Sediment, ByVal PRIN As Int32)

        ' Reads grain-size classes (YSG), bed-material fractions (BPL), selected transport
        ' equations (SEQ) and the optional coefficient ranges (SEC), using the counts from the
        ' first pass to size the arrays.
        Dim iTemp As Int32
        Dim comment As String = ""
        Dim recordType As Int32 = 0
        Const value As Double = 1.0E+11
        Dim nrow As Int32
        Dim result As Double
        Dim i, j As Int32
        Dim RecordName As String
        Dim StrDataArr(100) As String
        Dim iseq As Int32
        Dim ssed As String = ""
        Dim XSG(), YSG() As Double, str As String
        Dim fraction_BPL_i As Double
        Dim BPLforce(,) As Double
        Dim nColumn As Int32
        Dim nbpl As Int32
        Dim nseq As Int32
        Dim nsec As Int32


        If PRIN >= 1 Then MsgBox("Enter  ReadSediment")

        With Sediment
            nrow = .nYSG
            nbpl = .nBPL
            nseq = .nSEQ
            nsec = .nSEC
        End With


        ' Record YSG
        Try
            RecordName = "YSG"

            If PRIN >= 2 Then MsgBox("before " & RecordName & " " & nrow)

            ' When nrow is 0 the arrays become empty with upper bound -1, and the loop below does
            ' not run.
            ReDim Sediment.drl(nrow - 1)
            ReDim Sediment.dru(nrow - 1)
            ReDim Sediment.bdin(nrow - 1)

            For i = 0 To nrow - 1
                ' Reset to -1 before each read, so each YSG line may hold either two or three
                ' values. Read1Record hands back the count it found, which the Select below uses.
                iTemp = -1
                Read1Record(iTemp, LinenoRead, RecordName, Lineoftext, comment, ssed, StrDataArr, PRIN)
                CheckRange(RecordName, 0, value, StrDataArr(1), result)
                Sediment.drl(i) = result
                CheckRange(RecordName, 0, value, StrDataArr(2), result)
                Sediment.dru(i) = result
                Select Case iTemp
                    Case 2 ' Diameter lower and high range
                        Sediment.bdin(i) = 0
                    Case 3 ' with non-dimensional diameter
                        CheckRange(RecordName, 0, value, StrDataArr(3), result)
                        Sediment.bdin(i) = result
                    Case Else
                        Console.Write("Error in reading Sediment: wrong data number in record" & RecordName)
                        Err.Raise(64)
                End Select
            Next
            If PRIN >= 2 Then MsgBox("after " & RecordName)

        Catch ex As Exception
            MsgBox("Error in reading Record YSG")
            Throw ex
        Finally

        End Try


        ' BPL
        Try
            RecordName = "BPL"
            If PRIN >= 2 Then MsgBox("before " & RecordName & " " & nbpl)

            Dim nrow2 As Int32 = nbpl
            ' There is one BPL column per YSG size class, so each BPL row must list exactly nrow
            ' fractions in the YSG order.
            nColumn = nrow
            ReDim XSG(nbpl - 1), YSG(nbpl - 1)
            ' With no BPL rows the whole block is skipped, no BP header is read, and fraction_BPL
            ' is not resized.
            If nrow2 > 0 Then
                ReDim BPLforce(nrow2 - 1, nColumn - 1)
                If PRIN >= 2 Then MsgBox("after redim a")
                ReDim Sediment.fraction_BPL(nrow2 - 1, nColumn - 1)
                If PRIN >= 2 Then MsgBox("after redim b")

                ' Reads the BP header record and then nrow2 BPL rows into BPLforce. Values from a
                ' BP1 or BP2 header land in XSG and YSG.
                ReadMultipleRecords(LinenoRead, RecordName, recordType, Lineoftext, nColumn, nrow2, XSG, YSG, BPLforce, PRIN)

                With Sediment
                    For i = 0 To nrow2 - 1
                        fraction_BPL_i = 0.0
                        For j = 0 To nColumn - 1
                            .fraction_BPL(i, j) = BPLforce(i, j)
                            fraction_BPL_i = fraction_BPL_i + BPLforce(i, j)
                        Next
                        ' A row is accepted as percentages or as fractions within a 2% window.
                        ' Each entry is then divided by the row sum, so the stored row adds up to
                        ' 1. For example, 30, 50, 20 sums to 100 and becomes 0.3, 0.5, 0.2, while
                        ' 0.5, 0.49 sums to 0.99 and becomes about 0.505, 0.495. A sum such as 50
                        ' or 1.5 fits neither window and raises error 70.
                        If (fraction_BPL_i > 98 And fraction_BPL_i < 102) _
                            Or _
                            (fraction_BPL_i > 0.98 And fraction_BPL_i < 1.02) _
                        Then
                            For j = 0 To nColumn - 1
                                .fraction_BPL(i, j) = .fraction_BPL(i, j) / fraction_BPL_i
                            Next
                        Else
                            str = "Error in reading " & RecordName & vbCrLf
                            str = str & "Fractions do not added to be 1.00"
                            MsgBox("Error in reading Record BPL: Fractions do not added to be 1.00 or 100.00 in row " & i + 1)
                            Err.Raise(70)
                        End If
                    Next
                End With
            End If
            If PRIN >= 2 Then MsgBox("after " & RecordName)
        Catch ex As Exception
            MsgBox("Error in reading Record BPL")
            Throw ex
        Finally

        End Try
        ' Bed-Material Load-Transport Parameters
        '    Read line by line
        ' Record SEQ
        Try
            RecordName = "SEQ"
            If PRIN >= 2 Then MsgBox("before " & RecordName & " " & nrow)


            ' The flags are indexed 0 to 26, so at most 27 SEQ lines are allowed. All flags are
            ' cleared first so that only the listed equations are on.
            If nseq > 27 Then
                MsgBox("Error in reading Record SEQ: too many sediment transport equations.")
                Err.Raise(71)
            End If
            For j = 0 To 26
                Sediment.seq(j) = False
            Next
            For i = 0 To nseq - 1
                ' With iTemp 1, each SEQ line must carry exactly one value, either an equation
                ' number or a name.
                iTemp = 1
                Read1Record(iTemp, LinenoRead, RecordName, Lineoftext, comment, ssed, StrDataArr, PRIN)
                ' A number is used directly as the flag index. A name is uppercased before
                ' mapping, so case does not matter. Listing an equation twice only sets its flag
                ' again. iseq keeps the last equation read, and the SEC check below uses it.
                If IsNumeric(StrDataArr(1)) Then
                    CheckRange(RecordName, 0, 26, StrDataArr(1), result)
                    iseq = CInt(result)
                    Sediment.seq(iseq) = True
                Else
                    ssed = StrDataArr(1)
                    ssed = ssed.ToUpper
                    iseq = cs2Sediment.ssedToised(ssed)
                    Sediment.seq(iseq) = True
                End If
            Next

            If PRIN >= 2 Then MsgBox("after record " & RecordName)
        Catch ex As Exception
            MsgBox("Error in reading Record SEQ")
            Throw ex
        Finally

        End Try
        Try
            RecordName = "SEC"
            iTemp = -1


            ' nsec 1 turns sensitivity analysis on and reads the single SEC record. nsec 0 turns
            ' it off and zeroes the coefficients. More than one SEC record is rejected.
            If nsec = 1 Then
                If PRIN >= 2 Then MsgBox("before " & RecordName)
                ' The record is read whatever the number of equations; Check All Data reports a
                ' sensitivity analysis with other than one equation.
                    With Sediment
                        .SensitivityAnalysis = True
                        Read1Record(iTemp, LinenoRead, RecordName, Lineoftext, comment, ssed, StrDataArr, PRIN)
                        ' Six values give the minimum, maximum and number of steps for each
                        ' coefficient. Two values give one fixed value for each, stored with min
                        ' equal to max and one step. For example, "SEC 0.03 0.8" sets coef1 to
                        ' 0.03 and coef2 to 0.8, each with one step.
                        Select Case iTemp
                            Case 6
                                CheckRange(RecordName, 0.01, 0.06, StrDataArr(1), result)
                                .coefUsed.coef1Min = result
                                CheckRange(RecordName, 0.01, 0.06, StrDataArr(2), result)
                                .coefUsed.coef1Max = result
                                CheckRange(RecordName, 1, 10, StrDataArr(3), result)
                                .coefUsed.coef1No = CInt(result)
                                CheckRange(RecordName, -0.5, 1.5, StrDataArr(4), result)
                                .coefUsed.coef2Min = result
                                CheckRange(RecordName, -0.5, 1.5, StrDataArr(5), result)
                                .coefUsed.coef2Max = result
                                CheckRange(RecordName, 1, 10, StrDataArr(6), result)
                                .coefUsed.coef2No = CInt(result)

                            Case 2
                                CheckRange(RecordName, 0.02, 0.06, StrDataArr(1), result)
                                Sediment.coefUsed.coef1Min = result
                                Sediment.coefUsed.coef1Max = result
                                Sediment.coefUsed.coef1No = 1
                                CheckRange(RecordName, -0.5, 1.5, StrDataArr(2), result)
                                Sediment.coefUsed.coef2Min = result
                                Sediment.coefUsed.coef2Max = result
                                Sediment.coefUsed.coef2No = 1
                            Case Else
                                MessageBox.Show("Error in reading Sediment: wrong data number in record" & RecordName)
                                MessageBox.Show("Error in reading Sediment: wrong data number in record" & RecordName)
                                Throw New Exception("Wrong data numbers")
                        End Select

                        ' Only equations 11 to 26 take coefficients. Each group (11 to 15, 16 to
                        ' 20, 21 to 25, and 26) is paired with its own coefficient set. Any other
                        ' equation raises an error. The coefficients are copied only when exactly
                        ' one equation is selected, because they are tied to iseq.
                        If nseq = 1 Then
                            Select Case iseq
                                Case 11, 12, 13, 14, 15
                                    cs2Sediment.coef.Copy(.coefUsed, .coefParker)
                                Case 16, 17, 18, 19, 20
                                    cs2Sediment.coef.Copy(.coefUsed, .coefWilcock)
                                Case 21, 22, 23, 24, 25
                                    cs2Sediment.coef.Copy(.coefUsed, .coefGaeuman)
                                Case 26
                                    cs2Sediment.coef.Copy(.coefUsed, .coefWu)
                                Case Else
                                    MessageBox.Show("Error in reading Sediment with Equation" & _
                                          cs2Sediment.isedToSsed(iseq) & _
                                          " no parameter is needed in record " & RecordName)
                                    Throw New Exception("Wrong Sediment Transport Equations")
                            End Select
                        End If
                    End With
                If PRIN >= 2 Then MsgBox("after record " & RecordName)
            ElseIf nsec < 1 Then
                ' Without SEC, all range fields are zeroed, so later code sees no coefficient
                ' steps.
                With Sediment
                    .SensitivityAnalysis = False
                    .coefUsed.coef1Min = 0
                    .coefUsed.coef1Max = 0
                    .coefUsed.coef1No = 0
                    .coefUsed.coef2Min = 0
                    .coefUsed.coef2Max = 0
                    .coefUsed.coef2No = 0
                End With
            Else
                MessageBox.Show("Error: too many records " & RecordName)
                Throw New Exception("Error: too many records " & RecordName)
            End If
            If PRIN >= 1 Then MsgBox("Exit   ReadSediment")
        Catch ex As Exception
            MsgBox("Error in reading Record SEC")
            Throw ex
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Reads one XST record per cross section. Each record gives a description, total and channel
    ''' flow, velocity, width, hydraulic radius, two slopes, temperature, optional coefficients and
    ''' a reach index.
    ''' </summary>
    Friend Sub ReadFlow(ByRef LinenoRead As Int32, ByVal Lineoftext() As String, ByRef Flow As cs3Flow, _
                ByVal PRIN As Int32)


        If PRIN >= 1 Then MsgBox("Enter ReadFlowBC")

        Const value As Double = 1.0E+11
        Const zero As Double = 1.0E-5
        Dim result As Double
        Dim nrow As Int32
        Dim i As Int32
        Dim ndata As Int32
        Dim RecordName As String
        Dim StrDataArr(100) As String
        Dim comment As String = ""
        Dim text As String = ""

        With Flow
            nrow = .nXST
        End With


        Try
            With Flow
                ' ndata is set to -1 only once, before the loop. The first XST line therefore
                ' fixes the count, and Read1Record then requires every later XST line to have that
                ' same count of 10 or 12.
                ndata = -1
                RecordName = "XST"
                If PRIN >= 2 Then MsgBox("before " & RecordName & " " & nrow)

                ReDim .description(nrow - 1)
                ReDim .flow_tot(nrow - 1), .flow_chan(nrow - 1)
                ReDim .velocity(nrow - 1), .width(nrow - 1), .hydraulicRadius(nrow - 1)
                ReDim .fSlope(nrow - 1), .slope(nrow - 1), .temperature(nrow - 1)
                ReDim .coef1(nrow - 1), .coef2(nrow - 1)
                ReDim .indexRiverReach(nrow - 1)


                For i = 0 To nrow - 1
                    Read1Record(ndata, LinenoRead, RecordName, Lineoftext, comment, text, StrDataArr, PRIN)
                    ' Field 1 is kept as text. Every later field is converted through CheckRange.
                    .description(i) = StrDataArr(1)
                    CheckRange(RecordName, 0, value, StrDataArr(2), result)
                    .flow_tot(i) = result
                    CheckRange(RecordName, 0, value, StrDataArr(3), result)
                    .flow_chan(i) = result
                    CheckRange(RecordName, 0, value, StrDataArr(4), result)
                    .velocity(i) = result
                    CheckRange(RecordName, 0, value, StrDataArr(5), result)
                    .width(i) = result
                    CheckRange(RecordName, 0, value, StrDataArr(6), result)
                    .hydraulicRadius(i) = result
                    CheckRange(RecordName, 0, 1, StrDataArr(7), result)
                    .fSlope(i) = result
                    CheckRange(RecordName, 0, 1, StrDataArr(8), result)
                    .slope(i) = result
                    CheckRange(RecordName, 0, value, StrDataArr(9), result)
                    .temperature(i) = result
                    ' With 10 values there are no coefficients, so both are set to 0 and value 10
                    ' is the reach index. With 12 values, the two coefficients come before the
                    ' reach index in value 12.
                    If ndata = 10 Then
                        .coef1(i) = 0
                        .coef2(i) = 0
                        CheckRange(RecordName, 0, value, StrDataArr(10), result)
                        .indexRiverReach(i) = CInt(result)
                    ElseIf ndata = 12 Then
                        CheckRange(RecordName, 0, 0.6, StrDataArr(10), result)
                        .coef1(i) = result
                        CheckRange(RecordName, 0, 1.0, StrDataArr(11), result)
                        .coef2(i) = result
                        CheckRange(RecordName, 0, value, StrDataArr(12), result)
                        .indexRiverReach(i) = CInt(result)
                    Else
                        Console.Write("Error in reading Sediment: wrong data number in record" & RecordName)
                        Err.Raise(64)
                    End If

                Next
                If PRIN >= 2 Then MsgBox("after " & RecordName)

            End With

        Catch ex As Exception
            MsgBox("Error in reading Record XST")
            Throw ex
        Finally

        End Try
        If PRIN >= 1 Then MsgBox("Exit  ReadFlowBC")
    End Sub


    ''' <summary>
    ''' Reads one XHY record per flow case, holding a description, discharge, probability and reach
    ''' index.
    ''' </summary>
    Friend Sub ReadHydrology(ByRef LinenoRead As Int32, ByVal Lineoftext() As String, _
           ByRef Hydrology As cs4Hydrology, ByVal PRIN As Int32)

        If PRIN >= 1 Then MsgBox("Enter ReadHydrologyBC")

        Const value As Double = 1.0E+11
        Const zero As Double = 1.0E-5
        Dim result As Double
        Dim nrow As Int32
        Dim i As Int32
        Dim ndata As Int32
        Dim RecordName As String
        Dim StrDataArr(100) As String
        Dim comment As String = ""
        Dim text As String = ""

        With Hydrology
            nrow = .nXHY
        End With


        Try
            With Hydrology
                ' Fixed at 4, so every XHY line must carry exactly four values. Unlike XST, this
                ' count never changes between lines.
                ndata = 4
                RecordName = "XHY"
                If PRIN >= 2 Then MsgBox("before " & RecordName & " " & nrow)

                ReDim .description(nrow - 1)
                ReDim .discharge(nrow - 1), .Probability(nrow - 1)
                ReDim .indexRiverReach(nrow - 1)

                For i = 0 To nrow - 1
                    Read1Record(ndata, LinenoRead, RecordName, Lineoftext, comment, text, StrDataArr, PRIN)
                    .description(i) = StrDataArr(1)
                    CheckRange(RecordName, 0, value, StrDataArr(2), result)
                    .discharge(i) = result
                    CheckRange(RecordName, 0, 1, StrDataArr(3), result)
                    .Probability(i) = result
                    CheckRange(RecordName, 0, value, StrDataArr(4), result)
                    .indexRiverReach(i) = CInt(result)
                Next
                If PRIN >= 2 Then MsgBox("after " & RecordName)

            End With

        Catch ex As Exception
            MsgBox("Error in reading Record XHY")
            Throw ex
        Finally

        End Try
        If PRIN >= 1 Then MsgBox("Exit  ReadHydrologyBC")
    End Sub


#Region "Private Functions"
    ''' <summary>
    ''' A line is a comment when its first three characters are "***". A line shorter than three
    ''' characters holds no record and is skipped the same way.
    ''' </summary>
    Private Function IsComment(ByVal Lineoftext As String) As Boolean
        ' AndAlso keeps Substring from running on a line shorter than three characters, where it
        ' would throw.
        If Lineoftext.Length >= 3 AndAlso Lineoftext.Substring(0, 3) <> "***" Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Advances the cursor at least one line and then past any comment lines, and parses the line
    ''' it stops on. The parsed array replaces StrDataArr, so its length follows that line's field
    ''' count. Callers compare element 0 with the record code. If only comment lines remain, the
    ''' index passes the array end and the runtime throws.
    ''' </summary>
    Private Sub Read1Line(ByRef LinenoRead As Int32, ByVal Lineoftext() As String, _
                         ByRef Comment As String, ByRef Text As String, ByRef StrDataArr() As String)
        Do
            LinenoRead = LinenoRead + 1
        Loop While IsComment(Lineoftext(LinenoRead))
        With New csStrLine(Lineoftext(LinenoRead))
            StrDataArr = .strDataArr
            Comment = .Comment
            Text = .Text
        End With
    End Sub


    ''' <summary>
    ''' ndata works both ways. A negative value asks for the field count to be returned in it. A
    ''' value of zero or more is the exact count required.
    ''' </summary>
    Private Sub Read1Record(ByRef ndata As Int32, ByRef LinenoRead As Int32, ByVal RecordName As String, _
                             ByRef Lineoftext() As String, ByRef Comment As String, ByRef Text As String, _
                             ByRef StrDataArr() As String, ByVal PRIN As Int32)

        Dim str As String

        Read1Line(LinenoRead, Lineoftext, Comment, Text, StrDataArr)

        If PRIN > 4 Then MsgBox(RecordName & "  " & Text & Comment)

        ' A wrong code raises error 60 after a message that shows the expected code and the actual
        ' line, so records out of order fail here.
        If StrDataArr(0) <> RecordName Then
            str = "Error in reading " & RecordName & " in line " & LinenoRead & ControlChars.CrLf
            str = str & "Expect record " & RecordName & ControlChars.CrLf
            str = str & "Find  record " & Lineoftext(LinenoRead) & ControlChars.CrLf
            MsgBox(str)
            Err.Raise(60)
        ElseIf ndata < 0 Then
            ndata = StrDataArr.Length - 1
        ElseIf StrDataArr.Length <> ndata + 1 Then
            str = "Error in reading " & RecordName & " in line " & LinenoRead & ControlChars.CrLf
            str = str & "Expect record " & RecordName & ControlChars.CrLf
            str = str & "Find  record " & Lineoftext(LinenoRead) & ControlChars.CrLf
            str = str & "Requir number of variables: " & ndata & ControlChars.CrLf
            str = str & "Find number of variables: " & (StrDataArr.Length - 1) & ControlChars.CrLf
            MsgBox(str)
            Err.Raise(62)
        End If
    End Sub

    ''' <summary>
    ''' Converts a text field into result. Both bounds are exclusive, so a value equal to either
    ''' bound is also reported. A report only writes to the console and raises nothing. For a
    ''' non-numeric field, result is not assigned and keeps the value left by the previous call. For
    ''' example, "0.002" with range 0 to 1 gives 0.002 silently.
    ''' </summary>
    Private Sub CheckRange(ByVal RecordName As String, ByVal lowerRange As Double, _
                           ByVal upperRange As Double, ByRef value As String, _
                           ByRef result As Double)
        If IsNumeric(value) Then
            result = CDbl(value)
            If result <= lowerRange Or result >= upperRange Then
                Console.Write("Error in reading " & RecordName)
                Console.Write("Data out of range.")
            End If
        Else
            Console.Write("Error in reading " & RecordName)
            Console.Write("Unknow data in record", RecordName)
        End If
    End Sub

    ''' <summary>
    ''' recordType = 0, read one set of data in lines.  such as YSG
    '''            = 1, read one set of data in a column. such as BPL
    '''            = 2, read one set of data in a column. such as BPS
    ''' </summary>
    Private Sub ReadMultipleRecords(ByRef lineNoRead As Int32, ByVal RecordName As String, _
                                    ByRef recordType As Int32, ByVal LineOfText() As String, _
                                    ByVal column As Int32, ByVal row As Int32, _
                         ByVal xs_XSG() As Double, ByVal ys_XSG() As Double,
                         ByRef result(,) As Double, ByVal PRIN As Int32)

        ' Reads a header record whose code shares the first two letters of RecordName and ends in
        ' 0, 1 or 2. It then reads row data records, each named RecordName. xs_XSG and ys_XSG are
        ' passed ByVal, but they are array references, so writes reach the caller's arrays.
        Dim ndata As Int32
        Dim j, jColumn As Int32
        Dim iStartRow As Int32
        Dim remainder As Int32
        Dim StrDataArr(100) As String
        Dim str, text As String
        Dim comment As String

        If PRIN >= 3 Then MsgBox("Entering ReadMultipleRecords " & RecordName)

        ' xs column, ysg row

        comment = ""
        text = ""

        ' Peeks ahead without consuming the header. The cursor moves only over comment lines, so
        ' it stops just before the header and Read1Record below reads it.
        Do While IsComment(LineOfText(lineNoRead + 1))
            lineNoRead = lineNoRead + 1
        Loop

        If PRIN >= 3 Then MsgBox( _
            "in ReadMultipleRecords, before " & RecordName.Substring(0, 2) _
            & "0/" & RecordName.Substring(0, 2) & "1/" & RecordName.Substring(0, 2) & "0")
        ' The header code is checked on its first two letters, such as BP for BPL. Its third
        ' character picks the layout.
        str = LineOfText(lineNoRead + 1).Substring(0, 3)
        If PRIN >= 4 Then MsgBox("in ReadMultipleRecords " & LineOfText(lineNoRead + 1))

        If str.Substring(0, 2) <> RecordName.Substring(0, 2) Then
            Console.Write("Error in reading " & RecordName)
            Console.Write("Expert record ", str.Substring(0, 2) & "0/" & str.Substring(0, 2) & "1/" & str.Substring(0, 2) & "2")
            Console.Write("find record ", str)
            If PRIN >= 3 Then MsgBox("in ReadMultipleRecords: error 1")
            Err.Raise(70)
        End If

        If str(2) = "0" Then
            recordType = 0
        ElseIf str(2) = "1" Then
            recordType = 1
        ElseIf str(2) = "2" Then
            recordType = 2
        Else
            Console.Write("Error in reading " & RecordName)
            Console.Write("Expert record ", str.Substring(0, 2) & "0/" & str.Substring(0, 2) & "1/" & str.Substring(0, 2) & "2")
            Console.Write("find record ", str)
            If PRIN >= 3 Then MsgBox("in ReadMultipleRecords: error 2")
            Err.Raise(70)
            Exit Sub
        End If

        If PRIN >= 3 Then MsgBox("in ReadMultipleRecords: inside " & str)
        ' -1 lets the first header line set the count. ndata is not reset inside the loops, so
        ' each further header line must match that count.
        ndata = -1
        Select Case recordType
            Case 0
                ' Layout 0 is a single header line, and its values are not stored.
                Read1Record(ndata, lineNoRead, str, LineOfText, comment, text, StrDataArr, PRIN)
            Case 1
                ' iStartRow starts at 0, the default of an Integer local. Values are stored in
                ' order, and reading continues line by line until at least row values are
                ' collected. For example, with row 4 and two values per line, two lines fill
                ' indices 0–1 and 2–3.
                Do
                    Read1Record(ndata, lineNoRead, str, LineOfText, comment, text, StrDataArr, PRIN)
                    For j = 1 To ndata
                        xs_XSG(iStartRow + j - 1) = CDbl(StrDataArr(j))
                    Next
                    iStartRow = iStartRow + ndata
                Loop While iStartRow < row
            Case 2
                Do
                    Read1Record(ndata, lineNoRead, str, LineOfText, comment, text, StrDataArr, PRIN)
                    ' Layout 2 gives x,y pairs, so the count must be even. For example, six values
                    ' make three pairs: xs gets values 1, 3, 5, ys gets 2, 4, 6, and iStartRow
                    ' grows by 3.
                    Math.DivRem(ndata, 2, remainder)
                    If remainder <> 0 Then
                        MsgBox("Error in ReadSediment: wrong variable number in Record " & RecordName.Substring(0, 2) & "2")
                        Err.Raise(70)
                        Exit Sub
                    End If

                    ' The / operator divides in floating point in VB. The count is even here, so
                    ' ndata / 2 is exact.
                    For j = 1 To (ndata / 2)
                        xs_XSG(iStartRow + j - 1) = CDbl(StrDataArr(j * 2 - 1))
                        ys_XSG(iStartRow + j - 1) = CDbl(StrDataArr(j * 2))
                    Next
                    iStartRow = (iStartRow + ndata / 2)
                Loop While iStartRow < row
        End Select

        If PRIN >= 3 Then MsgBox( _
            "in ReadMultipleRecords, after " & RecordName.Substring(0, 2) _
            & "0/" & RecordName.Substring(0, 2) & "1/" & RecordName.Substring(0, 2) & "0")

        If PRIN >= 3 Then MsgBox("in ReadMultipleRecords, before " & RecordName & " " & ndata)
        ' Each data row must hold exactly column values.
        ndata = column

        ' One data record is read per row, and each value is converted with CDbl without a range
        ' check.
        For j = 0 To row - 1
            Read1Record(ndata, lineNoRead, RecordName, LineOfText, comment, text, StrDataArr, PRIN)
            For jColumn = 0 To column - 1
                result(j, jColumn) = CDbl(StrDataArr(jColumn + 1))
            Next
        Next

        If PRIN >= 3 Then MsgBox("in ReadMultipleRecords, after " & RecordName)

    End Sub
#End Region

End Module
