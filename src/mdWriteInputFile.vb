' Writes the model's data back out as a keyword-record input file, and writes computed sediment
' transport results as a fixed-width text report and as point-format plot data. WriteInputFile
' opens one StreamWriter and hands it, in a fixed order, to the four record writers. Those writers
' emit lines that start with a three-letter command, mixed with *** heading lines, laid out by
' composite format strings built at run time. The three export routines instead build every table
' as in-memory strings indexed by case, and create the target file only once all the text is
' ready. The strFormat helpers at the end give those exports their fixed-width numeric columns,
' and PRIN gates message-box tracing in the write and export routines.
Option Explicit On
Option Strict On

''' <summary>
''' Members are Friend, so they can be called anywhere in the same assembly but not from outside it.
''' TINY is the only module-level value, and WriteFlow uses it as the threshold below which a
''' coefficient counts as zero.
''' </summary>
Module mdWriteInputFile

    '-------------------------------------------------------------------------------
    '   SUBROUTINES IN THIS MODULE
    '-------------------------------------------------------------------------------
    '       SUB WriteInputFile(FileName,ModelParameter,Sediment,Flow,Hydrology,PRIN)
    '       SUB WriteModelParameter(owrite,ModelParameter,PRIN)
    '       SUB WriteSediment(owrite,Sediment,PRIN)
    '       SUB WriteFlow(owrite,Flow,PRIN)
    '       SUB WriteHydrology(owrite,Hydrology,PRIN)
    '       SUB exportResult(FileName,ModelParameter,sediment,flow,result,PRIN)
    '       SUB exportResultTecplot(FileName,ModelParameter,sediment,flow,result,PRIN)
    '       SUB exportAnnualLoadResultTecplot(FileName,ModelParameter,sediment,flow,result,PRIN)
    '-------------------------------------------------------------------------------
    '   CONSTANTS
    '-------------------------------------------------------------------------------
    '   *TINY : a very small value (1.0D-4)
    Const TINY As Double = 1.0E-04        'small value

    '-------------------------------------------------------------------------------
    '   SUB WriteInputFile(ByVal FileName As String) 
    '-------------------------------------------------------------------------------
    '   *This procedure writes out all model data to an input file
    '   *INPUT: 	FileName=input file name
    '           ModelParameter=model parameters
    '           Sediment=sediment data
    '           Flow=flow data
    '           Hydrology=hydrology data
    '           PRIN = printing option for debugging purpose
    '   *RETURN: None
    '-------------------------------------------------------------------------------
    Friend Sub WriteInputFile(ByVal FileName As String, ByVal ModelParameter As cs1ModelParameter, _
                              ByVal Sediment As cs2Sediment, ByVal Flow As cs3Flow, ByVal Hydrology As cs4Hydrology, _
                              ByRef PRIN As Integer)
        ' All four record writers share the one writer opened here and append to it in turn. The
        ' order of records in the file is therefore the order of the calls below: model
        ' parameters, sediment, flow, hydrology.
        Dim owrite As System.IO.StreamWriter
        '---------------------------------------------------------------------
        '   Open the Output file
        '---------------------------------------------------------------------
        If PRIN >= 1 Then MsgBox("Enter WriteInputFile")
        Try
            ' File.CreateText creates the file, or overwrites an existing one, and writes UTF-8
            ' text. If it throws, nothing has been opened yet, so the error is shown and rethrown
            ' without a Close.
            owrite = System.IO.File.CreateText(FileName)
        Catch ex As Exception
            MsgBox(FileName)
            MsgBox("error opening output file for writing:" + FileName)
            Throw ex
        End Try
        '---------------------------------------------------------------------
        '   Write Model Parameter into an input file
        '---------------------------------------------------------------------
        Try
            ' If any of the first three writers fails, its Catch closes the writer before
            ' rethrowing, which releases the partly written file. On success the writer stays open
            ' for the next writer in line.
            WriteModelParameter(owrite, ModelParameter, PRIN)
        Catch ex As Exception
            MsgBox("Error: writing model parameter")
            owrite.Close()
            Throw ex
        End Try
        '---------------------------------------------------------------------
        '   Write sediment data to an input file
        '---------------------------------------------------------------------
        Try
            WriteSediment(owrite, Sediment, PRIN)
        Catch ex As Exception
            MsgBox("Error: writing sediment data")
            owrite.Close()
            Throw ex
        End Try
        '---------------------------------------------------------------------
        '   Write Flow data to an input file
        '---------------------------------------------------------------------
        Try
            WriteFlow(owrite, Flow, PRIN)
        Catch ex As Exception
            MsgBox("Error: writing sediment data")
            owrite.Close()
            Throw ex
        End Try
        '---------------------------------------------------------------------
        '   Write Hydrology data to an input file
        '---------------------------------------------------------------------
        Try
            ' The last writer closes the stream in Finally, which runs on both success and
            ' failure. That Close also flushes buffered text, so the file is complete only from
            ' this point on.
            WriteHydrology(owrite, Hydrology, PRIN)
        Catch ex As Exception
            MsgBox("Error: writing sediment data")
            Throw ex
        Finally
            owrite.Close()
        End Try
        '---------------------------------------------------------------------
        '   END OF THE PROGRAM
        '---------------------------------------------------------------------
        If PRIN >= 1 Then MsgBox(("Exit  WriteInputFile"))
    End Sub

    ''' <summary>
    ''' Writes the YTT title lines and the YMT units record. Format is rebuilt locally so that
    ''' Format(k) holds placeholders 0 through k. Each call then picks the entry that matches the
    ''' number of values following the command.
    ''' </summary>
    Friend Sub WriteModelParameter(ByVal owrite As System.IO.StreamWriter, ByVal ModelParameter As cs1ModelParameter, ByVal PRIN As Integer)
        Dim i As Integer
        Dim command As String
        Dim Format(10) As String
        Dim title As String
        With ModelParameter
            ' Tracing levels are PRIN 1 for entry and exit boxes, and PRIN 2 for before and after
            ' boxes around each record as well. Each MsgBox is modal and halts the write until it
            ' is dismissed.
            If PRIN >= 1 Then MsgBox(("Enter WriteModelParameter"))
            command = ""
            '-------------------------------------------------------------------------------
            '   Generate Formatin statement
            '   {0,3}{1,15}{2,15}{3,15}{4,15}{5,15}{6,15}{7,15}{8,15}{9,15}{10,15}
            '-------------------------------------------------------------------------------
            Format(0) = "{0,3}"   'command
            ' Each pass appends one more right-aligned 15-wide field, so Format(1) is
            ' "{0,3}{1,15}" and Format(2) is "{0,3}{1,15}{2,15}". For example, command YMT with
            ' value 1 comes out as YMT, then 14 spaces, then 1: 18 characters in all.
            For i = 1 To 10
                Format(i) = Format(i - 1) + "{" & CStr(i) + ",15}"
            Next i

            '-------------------------------------------------------------------------------
            '   Write title
            '-------------------------------------------------------------------------------
            Try
                command = "YTT"
                If PRIN >= 2 Then
                    MsgBox("before " & command)
                End If
                With ModelParameter
                    title = .Title
                    ' Drops the line end that ReadModelParameter puts after each title line; a title
                    ' typed on the form or the default one has none.
                    title = title.TrimEnd(ControlChars.Cr, ControlChars.Lf)
                    ' Each line of a multi-line title gets its own YTT prefix. For example, "Run
                    ' A" & vbCrLf & "Reach 2" becomes "YTT Run A", CR LF, "YTT Reach 2". Only LF
                    ' is searched for, so a CR before it stays at the end of the previous line.
                    ' Trimming first stops a trailing break from leaving an empty "YTT " line.
                    title = command & " " & title.Replace(vbLf, vbLf & command & " ")
                    owrite.WriteLine(title)
                End With
                If PRIN >= 2 Then
                    MsgBox("after " & command)
                End If
            Catch ex As Exception
                MsgBox("Error: writing record " & command)
                Throw ex
            End Try

            '-------------------------------------------------------------------------------
            '   Metric (English) Units
            '-------------------------------------------------------------------------------
            Try
                command = "YMT"
                If PRIN >= 2 Then
                    MsgBox("before " & command)
                End If
                ' This *** line is a heading in the file and is written just before the YMT record
                ' it labels.
                title = "***        METRIC"
                owrite.WriteLine(title)
                ' Uses Format(1): the command takes 3 characters and iMetric is right-aligned in
                ' 15. exportResult treats iMetric = 1 as metric and any other value as English.
                owrite.WriteLine(Format(1), command, .iMetric)
                If PRIN >= 2 Then
                    MsgBox("after " & command)
                End If
            Catch ex As Exception
                MsgBox("Error: writing record " & command)
                Throw ex
            End Try

        End With
        If PRIN >= 1 Then MsgBox(("Exit  WriteModelParameter"))
    End Sub

    ''' <summary>
    ''' Emits sediment records in this order: YSG size classes, BP0 followed by BPL bed layers, SEQ
    ''' equation selections, and SEC coefficients only when sensitivity analysis is on. nYSG sets
    ''' both the number of YSG lines and the number of fractions on each BPL line. fraction_BPL must
    ''' therefore hold nYSG columns for each of the nBPL layers.
    ''' </summary>
    Friend Sub WriteSediment(ByVal owrite As System.IO.StreamWriter, ByVal Sediment As cs2Sediment, ByVal PRIN As Integer)
        Dim iBPL, iSED, i As Integer
        Dim command, title, line As String
        Dim Format(10), Title2 As String
        If PRIN >= 1 Then MsgBox("Enter WriteSediment")
        command = ""
        Format(0) = "{0,3}"
        For i = 1 To 10
            Format(i) = Format(i - 1) + "{" & CStr(i) + ",15}"
        Next i

        '-------------------------------------------------------------------------------
        '   Write sediment size
        '-------------------------------------------------------------------------------
        Try
            command = "YSG"

            If PRIN >= 2 Then MsgBox("before " & command & " " & Sediment.nYSG)
            With Sediment           'new sediment data
                title = "***     Start Sediment Transport Input"
                Title2 = "***           drl       dru            bdin"
                owrite.WriteLine(title)
                owrite.WriteLine(Title2)
                ' Writes one YSG line per size class, holding its lower bound, upper bound and
                ' bdin. With nYSG = 0 only the two *** heading lines are written.
                For i = 0 To .nYSG - 1
                    owrite.WriteLine(Format(3), command, .drl(i), .dru(i), .bdin(i))
                Next
            End With
            If PRIN >= 2 Then MsgBox("after " & command)
        Catch ex As Exception
            MsgBox("Error: writing record " & command)
            Throw ex
        End Try

        '-------------------------------------------------------------------------------
        '   Write Bed Material Layers
        '-------------------------------------------------------------------------------
        Try
            command = "BP0"
            ' BP0 is written on its own line even when there are no bed layers, so the marker
            ' always precedes any BPL lines.
            owrite.WriteLine(command)
            ' command switches to BPL before the layer loop, so an error message names the record
            ' actually being written.
            command = "BPL"
            If PRIN >= 2 Then MsgBox("before " & command)
            With Sediment
                iBPL = .nBPL
                If iBPL > 0 Then
                    iSED = .nYSG
                    title = "***            PTMP"
                    owrite.WriteLine(title)
                    For i = 0 To iBPL - 1
                        line = " "
                        For j As Integer = 0 To iSED - 1
                            ' Each fraction is written in exponent form with four decimals,
                            ' right-aligned to 15; for example, 0.25 gives "2.5000E-001". The line
                            ' starts with one space, which separates BPL from the first field.
                            ' With three size classes a BPL line is 3 + 1 + 45 = 49 characters.
                            line = line + String.Format("{0:E4}", .fraction_BPL(i, j)).PadLeft(15)           'Formating the input
                        Next j

                        owrite.WriteLine(command + line)
                    Next i
                End If
            End With
            If PRIN >= 2 Then MsgBox("after " & command)
        Catch ex As Exception
            MsgBox("Error: writing record " & command)
            Throw ex
        End Try

        '-------------------------------------------------------------------------------
        '   Write line SEQ  
        '      **************** COMMMANDS COMMANDS COMMANDS COMMANDS **********************
        '      * The following commands allow a user to control basic processes of CONCEPTS
        '      * Reg                    action
        '      * 1   SEQ   ***1***  determine which sediment transport equations to be used
        '      * 1        ised ised ised ised ised ised ised ised ised ised ised ised ... 
        '      * 1               1    2    3    4    5    6    7    8    9   10   11   12
        '      * 1                                    Sediment Equation
        '      * 1         ...ised ised ised ised ised ised ised ised ised ised ised ised
        '      * 1         ...  13   14   15   16   17   18   19   20   21   22   23   24
        '      **************** COMMMANDS COMMANDS COMMANDS COMMANDS **********************
        '-------------------------------------------------------------------------------
        Try
            command = "SEQ"
            If PRIN >= 2 Then MsgBox("before " + command)
            title = "***      ised   "
            ' Builds a *** legend covering the 27 slots of isedToSsed. A slot appears only if its
            ' string is a member name of sedEqUsed. IsDefined matches names with exact case, so
            ' Parse, although told to ignore case, only ever receives names already known to
            ' exist.
            For kSed As Integer = 0 To 26
                If System.Enum.IsDefined(GetType(cs2Sediment.sedEqUsed), cs2Sediment.isedToSsed(kSed)) Then
                    iSED = CInt(System.Enum.Parse(GetType(cs2Sediment.sedEqUsed), cs2Sediment.isedToSsed(kSed), True))
                    ' Each legend entry shows the enum's numeric value right-aligned in three
                    ' characters, so value 7 appears as "  7", followed by the name. Entries are
                    ' joined with vbCrLf, so the whole legend goes out in a single WriteLine.
                    title = title + vbCrLf + "*** Sediment Equation" + CStr(iSED).PadLeft(3) + " " + cs2Sediment.isedToSsed(kSed)
                End If
            Next kSed
            owrite.WriteLine(title)
            With Sediment
                ' Writes one SEQ line for each selected slot, naming the equation by its
                ' isedToSsed string rather than by its number. seq must cover indexes 0 to 26, and
                ' a slot whose entry is false writes nothing.
                For kSed As Integer = 0 To 26
                    If .seq(kSed) Then
                        owrite.WriteLine(command + " " + cs2Sediment.isedToSsed(kSed))
                    End If
                Next
            End With
            If PRIN >= 2 Then MsgBox("after record " + command)
        Catch ex As Exception
            MsgBox("Error: writing record " & command)
            Throw ex
        End Try

        '-------------------------------------------------------------------------------
        '   Write sedimet equation coeffic Sediment.coefUsed1, Sediment.coefUsed2 
        '-------------------------------------------------------------------------------
        Try
            command = "SEC"
            ' When sensitivity analysis is off, no SEC record is written at all.
            If Sediment.SensitivityAnalysis Then
                If PRIN >= 2 Then MsgBox("before " + command)
                With Sediment
                    ' The product of the two counts chooses the layout. Counts 1 and 1 give 1, so
                    ' only the two minimum values are written, through Format(2). Counts 3 and 2
                    ' give 6, and any count of 0 gives 0; both fall to the six-field form, which
                    ' holds min, max and count for each coefficient.
                    Select Case .coefUsed.coef1No * .coefUsed.coef2No
                        Case 1
                            Title2 = "***           coef1        coef2"
                            owrite.WriteLine(Format(2), command, .coefUsed.coef1Min, .coefUsed.coef2Min)
                        Case Else
                            Title2 = "***           coef1Min    coef1Max     coef1No    coef1Min    coef1Max     coef1No "
                            owrite.WriteLine(Format(6), command, .coefUsed.coef1Min, .coefUsed.coef1Max, .coefUsed.coef1No, .coefUsed.coef2Min, .coefUsed.coef2Max, .coefUsed.coef2No)
                    End Select
                End With
                If PRIN >= 2 Then MsgBox("after record " + command)
            End If

        Catch ex As Exception
            MsgBox("Error: writing record " & command)
            Throw ex
        End Try
        If PRIN >= 1 Then MsgBox(("Exit  WriteSediment"))
    End Sub

    ''' <summary>
    ''' Writes one XST record per flow case, with fields 16 wide instead of 15. The coefficient pair
    ''' is optional: it is left out when either value is effectively zero. The same command can
    ''' therefore appear with two different field counts.
    ''' </summary>
    Friend Sub WriteFlow(ByVal owrite As System.IO.StreamWriter, ByVal Flow As cs3Flow, ByVal PRIN As Integer)
        Dim i As Integer
        Dim command, title1, title2 As String
        Dim Format(13) As String
        If PRIN >= 1 Then MsgBox(("Enter WriteFlow"))
        command = ""
        '-------------------------------------------------------------------------------
        '   Generate Formatin statement
        '   {0,3}{1,16}{2,16}{3,16}{4,16}{5,16}{6,16}{7,16}{8,16}{9,16}{10,16}...{13,16}
        '-------------------------------------------------------------------------------
        Format(0) = "{0,3}"   'command
        ' Format(k) again holds placeholders 0 through k, here up to 13. Only Format(10) and
        ' Format(12) are used below, for records without and with coefficients.
        For i = 1 To 13
            Format(i) = Format(i - 1) + "{" & CStr(i) + ",16}"
        Next i

        '-------------------------------------------------------------------------------
        '   Write Flow data to file
        '-------------------------------------------------------------------------------
        Try
            ' command is set before the headings, so a failure anywhere in this block, heading
            ' writes included, is reported under XST.
            command = "XST"
            If PRIN >= 2 Then MsgBox("before " & command)
            title1 = "***           FLOW"
            title2 = "***           description    Discharge    velocity   depth    HydraulicRadius  fSlope  slope   temperature  indexRiverReach "
            owrite.WriteLine(title1)
            owrite.WriteLine(title2)
            With Flow
                For i = 0 To .nXST - 1
                    ' A coefficient counts as zero when its magnitude is below TINY (1.0E-04). For
                    ' example, coef1 = 0.00005 and coef2 = 1.2 give the 10-field record, because
                    ' either small value is enough. coef1 = 0.5 and coef2 = 1.2 give the 12-field
                    ' record. Or evaluates both sides, so coef2(i) is read even when coef1(i) is
                    ' already small.
                    If System.Math.Abs(.coef1(i)) < TINY Or System.Math.Abs(.coef2(i)) < TINY Then
                        ' The description gets a leading space. If it is 16 characters or longer
                        ' it receives no padding, and the space still keeps it apart from the
                        ' command text.
                        owrite.WriteLine(Format(10), command, " " & .description(i), .flow_tot(i), .flow_chan(i), .velocity(i), .width(i), .hydraulicRadius(i), .fSlope(i), .slope(i), .temperature(i), .indexRiverReach(i))
                    Else
                        ' The coefficients sit between temperature and indexRiverReach, so the
                        ' reach index is the last field in both forms.
                        owrite.WriteLine(Format(12), command, " " & .description(i), .flow_tot(i), .flow_chan(i), .velocity(i), .width(i), .hydraulicRadius(i), .fSlope(i), .slope(i), .temperature(i), .coef1(i), .coef2(i), .indexRiverReach(i))
                    End If
                Next
            End With
            If PRIN >= 2 Then MsgBox("after " & command)
        Catch ex As Exception
            MsgBox("Error: writing record " & command)
            Throw ex
        End Try
        If PRIN >= 1 Then MsgBox(("Exit  WriteFlow"))
    End Sub

    ''' <summary>
    ''' Writes one XHY record per hydrology entry, holding description, discharge, probability and
    ''' reach index. The format table is built up to 10 fields, but only Format(4) is used.
    ''' </summary>
    Friend Sub WriteHydrology(ByVal owrite As System.IO.StreamWriter, ByVal Hydrology As cs4Hydrology, ByVal PRIN As Integer)
        Dim i As Integer
        Dim command, title1, title2 As String
        Dim Format(10) As String
        If PRIN >= 1 Then MsgBox("Enter WriteFlow")
        command = ""
        '-------------------------------------------------------------------------------
        '   Generate Formatin statement
        '   {0,3}{1,16}{2,16}{3,16}{4,16}{5,16}{6,16}{7,16}{8,16}{9,16}{10,16}
        '-------------------------------------------------------------------------------
        Format(0) = "{0,3}"   'command
        For i = 1 To 10
            Format(i) = Format(i - 1) + "{" & CStr(i) + ",16}"
        Next i

        '-------------------------------------------------------------------------------
        '   Write Hydrology data to file
        '-------------------------------------------------------------------------------
        Try
            command = "XHY"
            If PRIN >= 2 Then MsgBox("before " & command)
            title1 = "***           FLOW"
            title2 = "***           description    Discharge    velocity   depth    HydraulicRadius  fSlope  slope   temperature  indexRiverReach "
            owrite.WriteLine(title1)
            owrite.WriteLine(title2)
            With Hydrology
                For i = 0 To .nXHY - 1
                    ' nXHY sets the count, so description, discharge, Probability and
                    ' indexRiverReach must each hold at least nXHY entries. The description gets a
                    ' leading space for the same reason as in WriteFlow.
                    owrite.WriteLine(Format(4), command, " " & .description(i), .discharge(i), .Probability(i), .indexRiverReach(i))
                Next
            End With
            If PRIN >= 2 Then MsgBox("after " & command)
        Catch ex As Exception
            MsgBox("Error: writing record " & command)
            Throw ex
        End Try
        If PRIN >= 1 Then MsgBox(("Exit  WriteFlow"))
    End Sub

'-------------------------------------------------------------------------------
'   SUB exportResult(FileName,ModelParameter,sediment,flow,result,PRIN)
'-------------------------------------------------------------------------------
'   *This program prints out basic parameters and results
'	*INPUT:  FileName=output file name
'           ModelParameter=model parameters
'           sediment=sediment data
'           flow=flow data
'           result=computed results
'           PRIN = printing option for debugging purpose
'   *RETURN: None
'-------------------------------------------------------------------------------
    Friend Sub exportResult(ByVal FileName As String, ByVal ModelParameter As cs1ModelParameter, _
                            ByVal sediment As cs2Sediment, ByVal flow As cs3Flow, ByVal result As cs5Result, ByRef PRIN As Integer)
        ' Produces a readable report in two stages. First comes a header (units, size classes, bed
        ' layer fractions, characteristic sizes) and an input flow table, all held in title. Then,
        ' for each case, it builds a potential transport table (Heading1), a capacity table
        ' (Heading2) and an incipient-motion table per bed layer (Heading3). All text is built
        ' before the file is created, so an exception during building leaves any existing file
        ' untouched.
        Dim title As String
        Dim caseCoef(1) As Double
        Dim nX_SST, nYSG As Integer
        Dim ired, ised, isedType, iBPL, i, j As Integer
        Dim owrite As System.IO.StreamWriter
        Dim str As String
        Dim Heading1(), Heading2(), Heading3() As String

        '-------------------------------------------------------------------------------
        '   State Start of the procedure
        '-------------------------------------------------------------------------------
        If PRIN >= 1 Then MsgBox("Enter exportResult")

        ' These counts are read once and bound every row and column loop below. The result arrays
        ' are indexed by case, then cross-section, then size within them.
        nX_SST = flow.nXST
        nYSG = sediment.nYSG

        '-------------------------------------------------------------------------------
        '   Write Heading: Unit, sediment size, bed material
        '-------------------------------------------------------------------------------
        Try
            ' These first three lines start with # and define the result names used later as
            ' column captions.
            title = "#QsPotential(i)=sediment transport capacity for size i if all bed material are in size i" + vbCrLf
            title = title & "#QsCapTotal=Total sediment transport capacity" + vbCrLf
            title = title & "#QsCapacity(i)=sediment transport capacity for size i" + vbCrLf
            If ModelParameter.iMetric = 1 Then
                title = title & "#Unit: Metric" & vbCrLf         'output Metaric unit
            Else
                title = title & "#Unit: English" & vbCrLf        'output English unit

            End If

            With sediment

                ' PadRight(40) pads the label to 40 characters, so the count starts in column 41.
                title = title & "number of size fractions = ".PadRight(40) & CStr(sediment.nYSG) & vbCrLf
            End With

            '-------------------------------------------------------------------------------
            'output sediment size
            '-------------------------------------------------------------------------------
            With sediment
                title = title + "sediment size" + vbCrLf
                For i = 0 To nYSG - 1

                    ' Writes one line per size class with its lower and upper bound. Each bound is
                    ' already 15 wide from strFormatF15_4, and PadLeft(10) never shortens text.
                    title = title + " d low = " + strFormatF15_4(.drl(i)).PadLeft(10)
                    title = title + " d high = " + strFormatF15_4(.dru(i)).PadLeft(10) & vbCrLf
                Next
            End With
            '-------------------------------------------------------------------------------
            'output  bed material 
            '-------------------------------------------------------------------------------
            With sediment
                title = title + "bed material" + vbCrLf

                ' Writes one row per bed layer, numbered from 1 in three characters, with its
                ' fractions in size order. With zero layers only the "bed material" label is
                ' written.
                For i = 0 To .nBPL - 1
                    title = title + " Bed Material " + CStr(i + 1).PadLeft(3)
                    For j = 0 To nYSG - 1
                        title = title + strFormatF15_4(.fraction_BPL(i, j)).PadLeft(10)
                    Next
                    title = title + vbCrLf
                Next

                '------------------------------------------------------------------------------
                '   Write XXX16 BMPL16 percetage of sediment fraction <= 16% (finest)
                '------------------------------------------------------------------------------
                title = title + "bed material    "
                ' The caption order here matches the value order in the rows below: xx16, xx50,
                ' xx65, xx84, xx90, xx100.
                title = title + "xx16(mm)".PadLeft(10)
                title = title + "xx50(mm)".PadLeft(10)
                title = title + "xx65(mm)".PadLeft(10)
                title = title + "xx84(mm)".PadLeft(10)
                title = title + "xx90(mm)".PadLeft(10)
                title = title + "xx100(mm)".PadLeft(10)
                title = title + vbCrLf

                '-------------------------------------------------------------------------------
                '   Write xxx16 =sediment size ensure BMPL16 =16% percetage of sediment
                '-------------------------------------------------------------------------------
                For i = 0 To .nBPL - 1
                    title = title + " Bed Material " + CStr(i + 1).PadLeft(3)
                    ' These values are per bed layer from sediment, and nBPL bounds both this loop
                    ' and the fraction table above.
                    title = title + strFormatF15_4(.xx16(i)).PadLeft(10)
                    title = title + strFormatF15_4(.xx50(i)).PadLeft(10)
                    title = title + strFormatF15_4(.xx65(i)).PadLeft(10)
                    title = title + strFormatF15_4(.xx84(i)).PadLeft(10)
                    title = title + strFormatF15_4(.xx90(i)).PadLeft(10)
                    title = title + strFormatF15_4(.xx100(i)).PadLeft(10)
                    title = title + vbCrLf
                Next i
            End With
        Catch ex As Exception
            MsgBox("Error: assign heading")
            Throw ex
        End Try


        '-------------------------------------------------------------------------------
        '   Write Main heading for reaches
        '-------------------------------------------------------------------------------
        Try
            With result
                title = title + "--------------------------------------------------------------------" + vbCrLf
                title = title + "Input flow data" + vbCrLf
                ' The flow table has thirteen columns: a 5-wide run number followed by twelve
                ' 15-wide columns, in the same order as the data rows written from flow below. The
                ' unit row that follows keeps the same widths and uses "-" for unitless columns.
                title = title + "run#".PadLeft(5)
                title = title + "description".PadLeft(15)
                title = title + "flow_tot".PadLeft(15)
                title = title + "flow_chan".PadLeft(15)
                title = title + "velocity".PadLeft(15)
                title = title + "topWidth".PadLeft(15)
                title = title + "hyd. Rad".PadLeft(15)
                title = title + "fSlope".PadLeft(15)
                title = title + "slope".PadLeft(15)
                title = title + "temperature".PadLeft(15)
                title = title + "local_coef1".PadLeft(15)
                title = title + "local_coef2".PadLeft(15)
                title = title + "RiverReach".PadLeft(15)
                title = title + vbCrLf

                '-------------------------------------------------------------------------------
                '   Write unit for each variable
                '-------------------------------------------------------------------------------
                title = title + "-".PadLeft(5)
                title = title + "-".PadLeft(15)
                ' The unit text comes from result. Both discharge columns share UnitFlow and both
                ' slope columns share UnitSlope.
                title = title + .UnitFlow.PadLeft(15)
                title = title + .UnitFlow.PadLeft(15)
                title = title + .UnitVelocity.PadLeft(15)
                title = title + .UnitLength.PadLeft(15)
                title = title + .UnitLength.PadLeft(15)
                title = title + .UnitSlope.PadLeft(15)
                title = title + .UnitSlope.PadLeft(15)
                title = title + .UnitTemperature.PadLeft(15)
                title = title + "-".PadLeft(15)
                title = title + "-".PadLeft(15)
                title = title + "-".PadLeft(15)
                title = title + vbCrLf
            End With
        Catch ex As Exception
            MsgBox("Error: flow heading")
            Throw ex
        End Try
        '-------------------------------------------------------------------------------
        '   Write Flow Input data to file
        '-------------------------------------------------------------------------------
        Try
            With flow
                For i = 0 To nX_SST - 1
                    ' Run numbers start at 1 and are padded to 5. Both slope columns use six
                    ' decimals, the others four, and the reach index is right-aligned to 15. The
                    ' extra vbCrLf after the loop leaves a blank line before the case tables.
                    title = title + strFormatI5(i + 1)
                    title = title + .description(i).PadLeft(15)
                    title = title + strFormatF15_4(.flow_tot(i))
                    title = title + strFormatF15_4(.flow_chan(i))
                    title = title + strFormatF15_4(.velocity(i))
                    title = title + strFormatF15_4(.width(i))
                    title = title + strFormatF15_4(.hydraulicRadius(i))
                    title = title + strFormatF15_6(.fSlope(i))
                    title = title + strFormatF15_6(.slope(i))
                    title = title + strFormatF15_4(.temperature(i))
                    title = title + strFormatF15_4(.coef1(i))
                    title = title + strFormatF15_4(.coef2(i))
                    title = title + strFormatI15(.indexRiverReach(i))
                    title = title + vbCrLf
                Next
                title = title + vbCrLf
            End With
        Catch ex As Exception
            MsgBox("Error: flow data")
            Throw ex
        End Try
        '---------------------------------------------------------------------
        '   HERE WE ARE WRITING OUT THE RESULTS
        '   The subroutine writes out the predicted sediment transpor capacity data 
        '   for every sediment transport formula used in
        '   class report format
        '---------------------------------------------------------------------
        '-------------------------------------------------------------------------------
        '   Step1:
        '   It first declares a special array for each sediment equation 
        '   Heading1, Heading2 and Heading3
        '-------------------------------------------------------------------------------
        ired = result.NoCase
        ' ReDim to NoCase - 1 gives one slot per case. With NoCase = 0 the arrays are empty and
        ' every case loop below runs zero times, so the file then holds only the header part.
        ReDim Heading1(ired - 1)
        ReDim Heading2(ired - 1)
        ReDim Heading3(ired - 1)

        '-------------------------------------------------------------------------------
        '   Step2:
        '   It next writes out variable for each case
        '   QsD50, total potential, potential for each size fraction
        '-------------------------------------------------------------------------------
        For ised = 0 To ired - 1

            '-------------------------------------------------------------------------------
            '   Preparing heading information
            '-------------------------------------------------------------------------------
            Try
                With result
                    ' Caseised gives the isedToSsed index of this case's equation name, and
                    ' CaseCoef0 and CaseCoef1 give the coefficients the case ran with. The same
                    ' lookups are repeated at the start of each of the three tables, so each table
                    ' labels itself.
                    isedType = result.Caseised(ised)
                    caseCoef(0) = result.CaseCoef0(ised)
                    caseCoef(1) = result.CaseCoef1(ised)
                End With
                str = cs2Sediment.isedToSsed(isedType)

                '-------------------------------------------------------------------------------
                '   Preparing report heading for sediment formula used in each case
                '-------------------------------------------------------------------------------
                Heading1(ised) = "********************************************************************" + vbCrLf
                Heading1(ised) = Heading1(ised) + "sediment transport formula = " + str + vbCrLf
                ' Case numbers in the text are 1-based, so index 0 prints "Case 1". Each
                ' coefficient shows through F15_4, with its leading padding.
                Heading1(ised) = Heading1(ised) + "Case " + CStr(ised + 1) + "    coef1=" + strFormatF15_4(caseCoef(0)) + "    coef2=" + strFormatF15_4(caseCoef(1)) + vbCrLf
            Catch ex As Exception
                MsgBox("Error: flow heading")
                Throw ex
            End Try

            '-------------------------------------------------------------------------------
            '   Preparing Sediment coefficinet
            '-------------------------------------------------------------------------------
            Try
                Heading1(ised) = Heading1(ised) + "--------------------------------------------------------------------" + vbCrLf
                With result
                    Heading1(ised) = Heading1(ised) + "ii".PadLeft(5)
                    Heading1(ised) = Heading1(ised) + "description".PadLeft(15)
                    Heading1(ised) = Heading1(ised) + "  QsD50Pot".PadLeft(15)
                    Heading1(ised) = Heading1(ised) + "  QsPotTol".PadLeft(15)
                    For i = 0 To nYSG - 1
                        ' Builds one caption per size; size 3, for example, gives "
                        ' QsPotential03". PadLeft(2, "0"c) zero-fills one-digit numbers, so each
                        ' caption is 15 characters, the same as the value fields, for up to 99
                        ' sizes.
                        Heading1(ised) = Heading1(ised) + "  QsPotential" + CStr(i + 1).PadLeft(2, "0"c)
                    Next
                    Heading1(ised) = Heading1(ised) + vbCrLf
                End With
                '-------------------------------------------------------------------------------
                '   Writing Unit for each 
                '-------------------------------------------------------------------------------
                With result
                    Heading1(ised) = Heading1(ised) + "-".PadLeft(5)
                    Heading1(ised) = Heading1(ised) + "-".PadLeft(15)
                    ' Writes nYSG + 2 unit cells: one each for QsD50Pot and QsPotTol plus one per
                    ' size. The two "-" cells before them cover ii and description.
                    For i = 0 To nYSG + 1
                        Heading1(ised) = Heading1(ised) + .UnitSediment.PadLeft(15)
                    Next
                    Heading1(ised) = Heading1(ised) + vbCrLf
                End With
            Catch ex As Exception
                MsgBox("Error: sediment transport potential heading")
                Throw ex
            End Try
            '---------------------------------------------------------------------
            '   Now we are ready to write out information
            '---------------------------------------------------------------------
            Try
            With result
                For i = 0 To nX_SST - 1
                    Heading1(ised) = Heading1(ised) + strFormatI5(i + 1)
                    Heading1(ised) = Heading1(ised) + flow.description(i).PadLeft(15)
                    ' Each row is one cross-section: QsD50, total potential, then potential per
                    ' size. All values come from result, indexed by case first and cross-section
                    ' second.
                    Heading1(ised) = Heading1(ised) + strFormatF15_4(.QsD50(ised, i))
                    Heading1(ised) = Heading1(ised) + strFormatF15_4(.QsPotentialTotal(ised, i))
                    For j = 0 To nYSG - 1
                        Heading1(ised) = Heading1(ised) + strFormatF15_4(.QsPotential(ised, i, j))
                    Next
                    Heading1(ised) = Heading1(ised) + vbCrLf
                Next i
            End With
            Catch ex As Exception
                MsgBox("Error: sediment transport potential")
                Throw ex
            End Try
        Next ised

        '-------------------------------------------------------------------------------
        '   Step3
        '   Write QsCapacity total & sediment size fraction
        '-------------------------------------------------------------------------------
        For ised = 0 To ired - 1
            '-------------------------------------------------------------------------------
            '   Preparing heading information
            '-------------------------------------------------------------------------------

            Try
                With result
                    isedType = result.Caseised(ised)
                    caseCoef(0) = result.CaseCoef0(ised)
                    caseCoef(1) = result.CaseCoef1(ised)
                End With
                str = cs2Sediment.isedToSsed(isedType)

                '-------------------------------------------------------------------------------
                '   Preparing report heading for sediment formula used in each case
                '-------------------------------------------------------------------------------
                Heading2(ised) = "********************************************************************" + vbCrLf
                ' All Heading1 blocks are written before any Heading2 block. The case label is
                ' therefore repeated here so each capacity table identifies its own case.
                Heading2(ised) = Heading2(ised) + "sediment transport formula = " + str + vbCrLf
                Heading2(ised) = Heading2(ised) + "Case " + CStr(ised + 1) + "    coef1=" + strFormatF15_4(caseCoef(0)) + "    coef2=" + strFormatF15_4(caseCoef(1)) + vbCrLf
            Catch ex As Exception
                MsgBox("Error: flow heading")
                Throw ex
            End Try

            '-------------------------------------------------------------------------------
            '   Preparing Sediment coefficinet
            '-------------------------------------------------------------------------------
            Try
                With result
                    Heading2(ised) = Heading2(ised) + "ii".PadLeft(5)
                    Heading2(ised) = Heading2(ised) + "description".PadLeft(15)
                    Heading2(ised) = Heading2(ised) + "  QsCapTol".PadLeft(15)
                    For i = 0 To nYSG - 1
                        Heading2(ised) = Heading2(ised) + "   QsCapacity" + CStr(i + 1).PadLeft(2, "0"c)
                    Next
                    Heading2(ised) = Heading2(ised) + vbCrLf
                End With
                '-------------------------------------------------------------------------------
                '   Writing Unit for each 
                '-------------------------------------------------------------------------------
                With result
                    Heading2(ised) = Heading2(ised) + "-".PadLeft(5)
                    Heading2(ised) = Heading2(ised) + "-".PadLeft(15)
                    ' Writes nYSG + 1 unit cells, for the total plus one per size; this table has
                    ' no D50 column.
                    For i = 0 To nYSG
                        Heading2(ised) = Heading2(ised) + .UnitSediment.PadLeft(15)
                    Next
                    Heading2(ised) = Heading2(ised) + vbCrLf
                End With
            Catch ex As Exception
                MsgBox("Error: sediment transport rate heading")
                Throw ex
            End Try

            '---------------------------------------------------------------------
            '   Now we are ready to write out information
            '---------------------------------------------------------------------
            Try
                With result
                    For i = 0 To nX_SST - 1
                        Heading2(ised) = Heading2(ised) + strFormatI5(i + 1)
                        Heading2(ised) = Heading2(ised) + flow.description(i).PadLeft(15)
                        ' Each capacity row holds the total first, then the per-size values,
                        ' indexed by case, cross-section and size.
                        Heading2(ised) = Heading2(ised) + strFormatF15_4(.QsCapacityTotal(ised, i))
                        For j = 0 To nYSG - 1
                            Heading2(ised) = Heading2(ised) + strFormatF15_4(.QsCapacity(ised, i, j))
                        Next
                        Heading2(ised) = Heading2(ised) + vbCrLf
                    Next i
                End With
            Catch ex As Exception
                MsgBox("Error: sediment transport rate")
                Throw ex
            End Try
        Next ised

        '-------------------------------------------------------------------------------
        '   Step4: Write out incipition incipition
        '-------------------------------------------------------------------------------
        For ised = 0 To ired - 1

            '-------------------------------------------------------------------------------
            '   Preparing heading information
            '-------------------------------------------------------------------------------
            Try
                With result
                    isedType = result.Caseised(ised)
                    caseCoef(0) = result.CaseCoef0(ised)
                    caseCoef(1) = result.CaseCoef1(ised)
                End With
                str = cs2Sediment.isedToSsed(isedType)

                '-------------------------------------------------------------------------------
                '   Preparing report heading for sediment formula used in each case
                '-------------------------------------------------------------------------------
                Heading3(ised) = "********************************************************************" + vbCrLf
                ' Heading3 repeats the case label as well, because the incipient tables are
                ' printed after all the capacity tables.
                Heading3(ised) = Heading3(ised) + "sediment transport formula = " + str + vbCrLf
                Heading3(ised) = Heading3(ised) + "Case " + CStr(ised + 1) + "    coef1=" + strFormatF15_4(caseCoef(0)) + "    coef2=" + strFormatF15_4(caseCoef(1)) + vbCrLf
            Catch ex As Exception
                MsgBox("Error: flow heading")
                Throw ex
            End Try

            '-------------------------------------------------------------------------------
            '   Preparing Sediment coefficinet
            '-------------------------------------------------------------------------------
            With result
                Heading3(ised) = Heading3(ised) + "reach".PadLeft(5)
                ' Each per-size caption is "Qi" padded to 13 plus a two-digit size number, 15
                ' characters in total.
                Heading3(ised) = Heading3(ised) + "QiD50".PadLeft(13)
                For i = 0 To nYSG - 1
                    Heading3(ised) = Heading3(ised) + "Qi".PadLeft(13) + CStr(i + 1).PadLeft(2, "0"c)
                Next
                Heading3(ised) = Heading3(ised) + vbCrLf
            End With
            '-------------------------------------------------------------------------------
            '   Writing Unit for each 
            '-------------------------------------------------------------------------------
            With result
                Heading3(ised) = Heading3(ised) + "-".PadLeft(5)
                For i = 0 To nYSG
                    ' The incipient values use UnitFlow: one cell for the D50 column and one per
                    ' size.
                    Heading3(ised) = Heading3(ised) + .UnitFlow.PadLeft(15)
                Next
                Heading3(ised) = Heading3(ised) + vbCrLf
            End With

            '---------------------------------------------------------------------
            '   Now we are ready to write out information
            '---------------------------------------------------------------------
            With result
                ' Rows run over the nBPL bed layers rather than cross-sections, using
                ' QD50Incipition(case, layer) and QIncipition(case, layer, size).
                For iBPL = 0 To sediment.nBPL - 1
                    Heading3(ised) = Heading3(ised) + strFormatI5(iBPL + 1)
                    Heading3(ised) = Heading3(ised) + strFormatF15_4(.QD50Incipition(ised, iBPL))
                    For j = 0 To nYSG - 1
                        Heading3(ised) = Heading3(ised) + strFormatF15_4(.QIncipition(ised, iBPL, j))
                    Next
                    Heading3(ised) = Heading3(ised) + vbCrLf
                Next iBPL
            End With
        Next ised

        '-------------------------------------------------------------------------------
        '   Step5
        '   Writing out all information after defining all headings
        '-------------------------------------------------------------------------------
        Try
            ' The file is opened only now. Parts go out grouped by table type: all potential
            ' tables, then all capacity tables, then all incipient tables, each group in case
            ' order. Each string already ends with vbCrLf, so WriteLine leaves a blank line after
            ' it.
            owrite = System.IO.File.CreateText(FileName)
            owrite.WriteLine(title)
            'Heading for sediment equations
            For ised = 0 To ired - 1
                owrite.WriteLine(Heading1(ised))
            Next ised
            For ised = 0 To ired - 1
                owrite.WriteLine(Heading2(ised))
            Next ised
            For ised = 0 To ired - 1
                owrite.WriteLine(Heading3(ised))
            Next ised
            owrite.Close()
        Catch ex As Exception
            MsgBox(FileName)
            MsgBox("error opening output file for writing:" + FileName)
            Throw ex
        Finally
        End Try
        '-------------------------------------------------------------------------------
        '   ENDS PROGRAM
        '-------------------------------------------------------------------------------
        If PRIN >= 1 Then MsgBox("Exit  exportResult")
    End Sub

    Friend Sub exportResultTecplot(ByVal FileName As String, ByVal ModelParameter As cs1ModelParameter, _
                             ByVal sediment As cs2Sediment, ByVal flow As cs3Flow, ByVal result As cs5Result, ByRef PRIN As Integer)
        Dim title As String
        Dim caseCoef(1) As Double
        Dim nX_SST, nYSG As Integer
        Dim ired, ised, isedType, i, j As Integer
        Dim owrite As System.IO.StreamWriter
        ' Heading1 holds one text block per case; it is sized once NoCase is known.
        Dim str, Heading1() As String
        '-------------------------------------------------------------------------------
        '   State Start of the procedure
        '-------------------------------------------------------------------------------
        If PRIN >= 1 Then MsgBox("Enter exportResult")
        nX_SST = flow.nXST
        nYSG = sediment.nYSG
        '-------------------------------------------------------------------------------
        '   Write Heading: Unit, sediment size, bed material
        '-------------------------------------------------------------------------------
        Try

            ' This is the same header text as the report above, except that every line starts with
            ' #. That keeps it apart from the Title, VARIABLES, ZONE and data lines.
            title = "#QsPotential(i)=sediment transport capacity for size i if all bed material are in size i" & vbCrLf
            title = title & "#QsCapTotal=Total sediment transport capacity" & vbCrLf
            title = title & "#QsCapacity(i)=sediment transport capacity for size i" & vbCrLf
            If ModelParameter.iMetric = 1 Then
                title = title & "#Unit: Metric" & vbCrLf           'output Metaric unit
            Else
                title = title & "#Unit: English" & vbCrLf      'output English unit

            End If

            With sediment

                ' The & operator turns nYSG into text here, as CStr does in the report.
                title = title & ("#number of size fractions = ".PadRight(40)) & sediment.nYSG & vbCrLf
            End With
            '-------------------------------------------------------------------------------
            'output sediment size
            '-------------------------------------------------------------------------------
            With sediment
                title = title & "#sediment size" & vbCrLf
                For i = 0 To nYSG - 1

                    title = title & "# d low = " & strFormatF15_4(.drl(i)).PadLeft(10)
                    title = title & "# d high = " & strFormatF15_4(.dru(i)).PadLeft(10) & vbCrLf
                Next
            End With
            '-------------------------------------------------------------------------------
            'output  bed material 
            '-------------------------------------------------------------------------------
            With sediment
                title = title & "#bed material" & vbCrLf
                For i = 0 To .nBPL - 1
                    title = title & "#Bed Meterial " & CStr(i + 1).PadLeft(3)
                    For j = 0 To nYSG - 1
                        title = title & strFormatF15_4(.fraction_BPL(i, j)).PadLeft(10)
                    Next
                    title = title & vbCrLf
                Next
            End With
        Catch ex As Exception
            MsgBox("Error: assign heading")
            Throw ex
        End Try
        '-------------------------------------------------------------------------------
        '   Write Main heading for reaches
        '-------------------------------------------------------------------------------
        Try
            With result
                title = title & "#--------------------------------------------------------------------" & vbCrLf
                title = title & "#Input flow data" & vbCrLf
                ' "#run#" padded right to 6 matches the width of the rows below, which are a #
                ' plus a 5-wide run number. Unlike the report, this table has no coefficient
                ' columns.
                title = title & "#run#".PadRight(6)
                title = title & "description".PadLeft(15)
                title = title & "flow_tot".PadLeft(15)
                title = title & "flow_chan".PadLeft(15)
                title = title & "velocity".PadLeft(15)
                title = title & "depth".PadLeft(15)
                title = title & "hyd. Rad".PadLeft(15)
                title = title & "fSlope".PadLeft(15)
                title = title & "slope".PadLeft(15)
                title = title & "temperature".PadLeft(15)
                title = title & "RiverReach".PadLeft(15)
                title = title & vbCrLf

                '-------------------------------------------------------------------------------
                '   Write unit for each variable
                '-------------------------------------------------------------------------------
                title = title & "#-".PadRight(6)
                title = title & "-".PadLeft(15)
                title = title & .UnitFlow.PadLeft(15)
                title = title & .UnitFlow.PadLeft(15)
                title = title & .UnitVelocity.PadLeft(15)
                title = title & .UnitLength.PadLeft(15)
                title = title & .UnitLength.PadLeft(15)
                title = title & .UnitSlope.PadLeft(15)
                title = title & .UnitSlope.PadLeft(15)
                title = title & .UnitTemperature.PadLeft(15)
                title = title & "-".PadLeft(15)
                title = title & vbCrLf
            End With
        Catch ex As Exception
            MsgBox("Error: flow heading")
            Throw ex
        End Try
        '-------------------------------------------------------------------------------
        '   Write Flow Input data to file
        '-------------------------------------------------------------------------------
        Try
            With flow
                For i = 0 To nX_SST - 1
                    ' The flow rows also start with #, so they stay part of the header text.
                    title = title & "#" & strFormatI5(i + 1)
                    title = title & .description(i).PadLeft(15)
                    title = title & strFormatF15_4(.flow_tot(i))
                    title = title & strFormatF15_4(.flow_chan(i))
                    title = title & strFormatF15_4(.velocity(i))
                    title = title & strFormatF15_4(.width(i))
                    title = title & strFormatF15_4(.hydraulicRadius(i))
                    title = title & strFormatF15_6(.fSlope(i))
                    title = title & strFormatF15_6(.slope(i))
                    title = title & strFormatF15_4(.temperature(i))
                    title = title & strFormatI15(.indexRiverReach(i))
                    title = title & vbCrLf
                Next
            End With
        Catch ex As Exception
            MsgBox("Error: flow data")
            Throw ex
        End Try

        ' VARIABLES names 3 + nYSG columns: ii, discharge, QsCapTotal, then QsCap01 upward; with 4
        ' sizes that is 7. The line has no terminator because it ends title, and the WriteLine of
        ' title ends it.
        title = title & ("Title=" & """" & "SedimentTransport" & """" & vbCrLf)
        title = title & ("VARIABLES= ")
        title = title & ("ii")
        title = title & ",discharge"
        title = title & ",QsCapTotal"
        For i = 0 To nYSG - 1
            title = title & ",QsCap" & CStr(i + 1).PadLeft(2, "0"c)
        Next i
        ' ired holds the case count and sizes Heading1 to one zone string per case. With NoCase =
        ' 0 there are none, and the file holds only the header, Title and VARIABLES.
        ired = result.NoCase
        ReDim Heading1(ired - 1)
        '-------------------------------------------------------------------------------
        '   Step1:
        '   It writes out a zone for each sediment equation into Heading1
        '-------------------------------------------------------------------------------

        For ised = 0 To ired - 1
            '-------------------------------------------------------------------------------
            '   Preparing heading information
            '-------------------------------------------------------------------------------
            Try
                With result
                    isedType = result.Caseised(ised)
                    caseCoef(0) = result.CaseCoef0(ised)
                    caseCoef(1) = result.CaseCoef1(ised)
                End With
                str = cs2Sediment.isedToSsed(isedType)

                '-------------------------------------------------------------------------------
                '   Preparing report heading for sediment formula used in each case
                '-------------------------------------------------------------------------------
                Heading1(ised) = "#********************************************************************" & vbCrLf
                Heading1(ised) = Heading1(ised) & "#sediment transport formula = " & str & vbCrLf
                Heading1(ised) = Heading1(ised) & "#Case " & CStr(ised + 1) & "    coef1=" & strFormatF15_4(caseCoef(0)) & "    coef2=" & strFormatF15_4(caseCoef(1)) & vbCrLf
                ' The zone title combines the equation name, padded to 7, with both coefficients,
                ' so each case's zone has a distinct label. F=Point gives a point layout: one row
                ' per point, holding every variable.
                Heading1(ised) = Heading1(ised) & "ZONE T=" & """" & "SedEq=" & str.PadLeft(7) & " coef1=" & strFormatF15_4(caseCoef(0)) & " coef2=" & strFormatF15_4(caseCoef(1)) & """"
                Heading1(ised) = Heading1(ised) & ", I=" & CStr(flow.nXST)
                Heading1(ised) = Heading1(ised) & ", F=Point" & vbCrLf
            Catch ex As Exception
                MsgBox("Error: flow heading")
                Throw ex
            End Try

            '-------------------------------------------------------------------------------
            '   Preparing Sediment coefficinet
            '-------------------------------------------------------------------------------
            Try
                ' Inside each zone, the caption and unit lines begin with #; only the data rows do
                ' not.
                Heading1(ised) = Heading1(ised) & "#--------------------------------------------------------------------" & vbCrLf
                With result
                    Heading1(ised) = Heading1(ised) & "#" & ("ii".PadLeft(5))
                    Heading1(ised) = Heading1(ised) & ("discharge".PadLeft(15))
                    Heading1(ised) = Heading1(ised) & ("  QsCapTol".PadLeft(15))
                    For i = 0 To nYSG - 1
                        Heading1(ised) = Heading1(ised) & ("   QsCapacity" & CStr(i + 1).PadLeft(2, "0"c))
                    Next
                    Heading1(ised) = Heading1(ised) & vbCrLf
                End With

                '-------------------------------------------------------------------------------
                '   Writing Unit for each 
                '-------------------------------------------------------------------------------
                With result
                    Heading1(ised) = Heading1(ised) & ("#" & "-".PadLeft(5))
                    Heading1(ised) = Heading1(ised) & .UnitFlow.PadLeft(15)
                    ' After the single UnitFlow cell for discharge come nYSG + 1 sediment unit
                    ' cells: the total plus one per size.
                    For i = 0 To nYSG
                        Heading1(ised) = Heading1(ised) & .UnitSediment.PadLeft(15)
                    Next
                    Heading1(ised) = Heading1(ised) & vbCrLf
                End With
            Catch ex As Exception
                MsgBox("Error: sediment transport rate heading")
                Throw ex
            End Try
            '---------------------------------------------------------------------
            '   Now we are ready to write out information
            '---------------------------------------------------------------------
            Try
                With result
                    For i = 0 To nX_SST - 1
                        ' Data rows start with a space, not #. Each holds the run number,
                        ' flow_tot, then the capacities in exponent form; for example, 0.00123
                        ' becomes "1.2300E-003", padded to 15.
                        Heading1(ised) = Heading1(ised) & " " & strFormatI5(i + 1)
                        Heading1(ised) = Heading1(ised) & strFormatF15_4(flow.flow_tot(i))
                        Heading1(ised) = Heading1(ised) & strFormatE15_4(.QsCapacityTotal(ised, i))
                        For j = 0 To nYSG - 1
                            Heading1(ised) = Heading1(ised) & strFormatE15_4(.QsCapacity(ised, i, j))
                        Next
                        Heading1(ised) = Heading1(ised) & vbCrLf
                    Next i
                End With
            Catch ex As Exception
                MsgBox("Error: sediment transport rate")
                Throw ex
            End Try
        Next ised

        '-------------------------------------------------------------------------------
        '   Step2
        '   Writing out all information after defining all headings
        '-------------------------------------------------------------------------------
        Try
            ' The file is created only after all zones are built. title goes first, then one zone
            ' block per case in case order.
            owrite = System.IO.File.CreateText(FileName)
            owrite.WriteLine(title)
            'Heading for sediment equations
            For ised = 0 To ired - 1
                owrite.WriteLine(Heading1(ised))
            Next ised
            owrite.Close()
        Catch ex As Exception
            MsgBox(FileName)
            MsgBox("error opening output file for writing:" + FileName)
            Throw ex
        Finally
        End Try
        '-------------------------------------------------------------------------------
        '   ENDS PROGRAM
        '-------------------------------------------------------------------------------
        If PRIN >= 1 Then MsgBox("Exit  exportResult")

    End Sub
    ''' <summary>
    ''' Writes annual load plot data for each case. Heading1 holds the case's zone record, Heading2
    ''' its annual total and per-size loads for each bed layer, and Heading3 one more zone per
    ''' discharge class defined in cs4Hydrology. Zones use I = nBPL because rows run over bed
    ''' layers. The VARIABLES list has 2 + nYSG names, matching the layer index, total and per-size
    ''' values on each row.
    ''' </summary>
    Friend Sub exportAnnualLoadResultTecplot(ByVal FileName As String, ByVal ModelParameter As cs1ModelParameter, _
                                             ByVal sediment As cs2Sediment, ByVal flow As cs3Flow, ByVal result As cs5Result, ByRef PRIN As Integer)
        Dim title As String
        Dim caseCoef(1) As Double
        Dim nX_SST, nYSG As Integer
        Dim ired, ised, isedType, iBPL, i, j As Integer
        Dim owrite As System.IO.StreamWriter
        Dim str, Heading1(), Heading2(), Heading3() As String
        '-------------------------------------------------------------------------------
        '   State Start of the procedure
        '-------------------------------------------------------------------------------
        If PRIN >= 1 Then MsgBox("Enter exportResult")
        nX_SST = flow.nXST
        nYSG = sediment.nYSG
        ' The # lines define the result names. Unlike the capacity export, title ends with its own
        ' vbCrLf here, so WriteLine leaves a blank line after VARIABLES.
        title = "#QsAnnual(i)=annual sediment transport capacity for size i" & vbCrLf
        title = title & "#QsAnnualTotal=Total annual sediment transport capacity" & vbCrLf
        title = title & "Title=" & """" & "AnnualSedimentLoad" & """" & vbCrLf
        title = title & " VARIABLES= "
        title = title & "ii"
        title = title & ",QsAnnualTotal"
        For i = 0 To nYSG - 1
            title = title & ",QsAnnual" & CStr(i + 1).PadLeft(2, "0"c)
        Next
        title = title & vbCrLf
        '-------------------------------------------------------------------------------
        '   Preparing heading information
        '-------------------------------------------------------------------------------
        ReDim Heading1(result.NoCase - 1)
        ' All three arrays are indexed by case. ired is set inside the With from the same NoCase,
        ' and the final write loop uses it.
        ReDim Heading2(result.NoCase - 1)
        ReDim Heading3(result.NoCase - 1)
        With flow
            ired = result.NoCase
            For ised = 0 To ired - 1
                Try
                    With result
                        isedType = result.Caseised(ised)
                        caseCoef(0) = result.CaseCoef0(ised)
                        caseCoef(1) = result.CaseCoef1(ised)
                    End With
                    str = cs2Sediment.isedToSsed(isedType)
                    Heading1(ised) = "#********************************************************************" & vbCrLf
                    Heading1(ised) = Heading1(ised) & "#sediment transport formula = " & str & vbCrLf
                    Heading1(ised) = Heading1(ised) & "#Case " & CStr(ised + 1) & "    coef1=" & strFormatF15_4(caseCoef(0)) & "    coef2=" & strFormatF15_4(caseCoef(1)) & vbCrLf
                    Heading1(ised) = Heading1(ised) & "ZONE T=" & """" & "SedEq=" & str.PadLeft(7) & " coef1=" & strFormatF15_4(caseCoef(0)) & " coef2=" & strFormatF15_4(caseCoef(1)) & """"
                    Heading1(ised) = Heading1(ised) & ", I=" & CStr(sediment.nBPL)
                    Heading1(ised) = Heading1(ised) & ", F=Point" & vbCrLf
                Catch ex As Exception
                    MsgBox("Error: flow heading")
                    Throw ex
                End Try
                Heading2(ised) = "#--------------------------------------------------------------------" & vbCrLf
                With result
                    ' "#reach" padded right to 6 covers the 5-wide layer number, keeping the
                    ' caption line a # line.
                    Heading2(ised) = Heading2(ised) & ("#reach".PadRight(6))
                    Heading2(ised) = Heading2(ised) & ("  QsAnnualTotal".PadLeft(15))
                    For i = 0 To nYSG - 1
                        Heading2(ised) = Heading2(ised) & ("  QsAnnual" & CStr(i + 1).PadLeft(2, "0"c))
                    Next
                    Heading2(ised) = Heading2(ised) & vbCrLf
                End With
                '-------------------------------------------------------------------------------
                '   Writing Unit for each 
                '-------------------------------------------------------------------------------
                With result
                    Heading2(ised) = Heading2(ised) & "#-".PadRight(6)
                    ' Units are the fixed text "tons/yr", not result's unit strings, whatever
                    ' iMetric holds.
                    Heading2(ised) = Heading2(ised) & "tons/yr".PadLeft(15)
                    For i = 0 To nYSG - 1
                        Heading2(ised) = Heading2(ised) & "tons/yr".PadLeft(15)
                    Next
                    Heading2(ised) = Heading2(ised) & vbCrLf
                End With
                '---------------------------------------------------------------------
                '   Now we are ready to write out information
                '---------------------------------------------------------------------
                With result
                    For iBPL = 0 To sediment.nBPL - 1
                        Heading2(ised) = Heading2(ised) & strFormatI5(iBPL + 1)
                        ' QsAnnualTotal and QsAnnual are indexed by case, then bed layer, then
                        ' size, so rows here are bed layers numbered from 1.
                        Heading2(ised) = Heading2(ised) & strFormatF15_4(.QsAnnualTotal(ised, iBPL))
                        For j = 0 To nYSG - 1
                            Heading2(ised) = Heading2(ised) & strFormatF15_4(.QsAnnual(ised, iBPL, j))
                        Next
                        Heading2(ised) = Heading2(ised) & vbCrLf
                    Next iBPL
                End With
                ' ndq and qdq are reached through the class name cs4Hydrology, so they are Shared
                ' members, not data of the object passed in. Each discharge class i appends a full
                ' zone (header, captions, units and nBPL rows) to Heading3, so three classes put
                ' three zones into one case's string. Heading3 starts as Nothing, and & treats
                ' Nothing as an empty string, so the first append works.
                For i = 0 To cs4Hydrology.ndq - 1
                    Try
                        With result
                            isedType = result.Caseised(ised)
                            caseCoef(0) = result.CaseCoef0(ised)
                            caseCoef(1) = result.CaseCoef1(ised)
                        End With
                        str = cs2Sediment.isedToSsed(isedType)
                        Heading3(ised) = Heading3(ised) & "#********************************************************************" & vbCrLf
                        Heading3(ised) = Heading3(ised) & "#sediment transport formula = " & str & vbCrLf
                        Heading3(ised) = Heading3(ised) & "#Case " & CStr(ised + 1) & "    coef1=" & strFormatF15_4(caseCoef(0)) & "    coef2=" & strFormatF15_4(caseCoef(1)) & vbCrLf
                        ' qdq(i) is added to the zone title, so the zones of one case differ by
                        ' discharge class.
                        Heading3(ised) = Heading3(ised) & "ZONE T=" & """" & "SedEq=" & str.PadLeft(7) & " coef1=" & strFormatF15_4(caseCoef(0)) & " coef2=" & strFormatF15_4(caseCoef(1)) & " qdq=" & strFormatF15_4(cs4Hydrology.qdq(i)) & """"
                        Heading3(ised) = Heading3(ised) & ", I=" & CStr(sediment.nBPL)
                        Heading3(ised) = Heading3(ised) & ", F=Point" & vbCrLf
                    Catch ex As Exception
                        MsgBox("Error: flow heading")
                        Throw ex
                    End Try
                    ' Each class zone repeats the separator, captions and units, so every zone in
                    ' Heading3 reads on its own.
                    Heading3(ised) = Heading3(ised) & "#--------------------------------------------------------------------" & vbCrLf
                    With result
                        Heading3(ised) = Heading3(ised) & ("#reach".PadRight(6))
                        Heading3(ised) = Heading3(ised) & ("QsAnnualTotaldq".PadLeft(15))
                        For j = 0 To nYSG - 1
                            Heading3(ised) = Heading3(ised) & ("QsAnnualdq" & CStr(j + 1).PadLeft(2, "0"c))
                        Next
                        Heading3(ised) = Heading3(ised) & vbCrLf
                    End With
                    '-------------------------------------------------------------------------------
                    '   Writing Unit for each 
                    '-------------------------------------------------------------------------------
                    With result
                        Heading3(ised) = Heading3(ised) & "#-".PadRight(6)
                        Heading3(ised) = Heading3(ised) & "tons/yr".PadLeft(15)
                        For j = 0 To nYSG - 1
                            Heading3(ised) = Heading3(ised) & "tons/yr".PadLeft(15)
                        Next
                        Heading3(ised) = Heading3(ised) & vbCrLf
                    End With
                    '---------------------------------------------------------------------
                    '   Now we are ready to write out information
                    '---------------------------------------------------------------------
                    With result
                        For iBPL = 0 To sediment.nBPL - 1
                            Heading3(ised) = Heading3(ised) & strFormatI5(iBPL + 1)
                            ' The discharge class is the last index: QsAnnualTotalDq(case, layer,
                            ' class) and QsAnnualDq(case, layer, size, class).
                            Heading3(ised) = Heading3(ised) & strFormatF15_4(.QsAnnualTotalDq(ised, iBPL, i))
                            For j = 0 To nYSG - 1
                                Heading3(ised) = Heading3(ised) & strFormatF15_4(.QsAnnualDq(ised, iBPL, j, i))
                            Next
                            Heading3(ised) = Heading3(ised) & vbCrLf
                        Next iBPL
                    End With
                Next i
            Next ised
        End With

        Try
            ' Each case's three strings go out one after another, so its overall zone and its
            ' per-class zones stay together in the file.
            owrite = System.IO.File.CreateText(FileName)
            owrite.WriteLine(title)
            'Heading for sediment equations
            For ised = 0 To ired - 1
                owrite.WriteLine(Heading1(ised))
                owrite.WriteLine(Heading2(ised))
                owrite.WriteLine(Heading3(ised))
            Next ised
            owrite.Close()
        Catch ex As Exception
            MsgBox(FileName)
            MsgBox("error opening output file for writing:" + FileName)
            Throw ex
        Finally
        End Try
        '-------------------------------------------------------------------------------
        '   ENDS PROGRAM
        '-------------------------------------------------------------------------------
        If PRIN >= 1 Then MsgBox("Exit  exportResult")

    End Sub
    ''' <summary>
    ''' Fixed-point with four decimals, right-aligned to 15; 12.5, for example, gives "12.5000"
    ''' after 8 spaces. PadLeft never truncates, so a value needing more than 15 characters widens
    ''' its column. The decimal separator follows the current culture.
    ''' </summary>
    Friend Function strFormatF15_4(ByVal value As Double) As String
        strFormatF15_4 = String.Format("{0:F4}", value).PadLeft(15)
    End Function
    ''' <summary>
    ''' Same as strFormatF15_4 but with six decimals, used for slopes; 0.0005, for example, gives
    ''' "0.000500" padded to 15.
    ''' </summary>
    Friend Function strFormatF15_6(ByVal value As Double) As String
        strFormatF15_6 = String.Format("{0:F6}", value).PadLeft(15)

    End Function

    ''' <summary>
    ''' Exponent form with four decimals and at least three exponent digits; 1234.5, for example,
    ''' gives "1.2345E+003", padded to 15.
    ''' </summary>
    Friend Function strFormatE15_4(ByVal value As Double) As String
        strFormatE15_4 = String.Format("{0:E4}", value).PadLeft(15)
    End Function
    ''' <summary>
    ''' G5 keeps at most five significant digits. 42 gives "   42", but 123456 switches to exponent
    ''' form, so run numbers stay plain only up to 99999.
    ''' </summary>
    Friend Function strFormatI5(ByVal value As Integer) As String
        strFormatI5 = String.Format("{0:G5}", value).PadLeft(5)
    End Function
    ''' <summary>
    ''' G with no precision prints every digit, so a reach index of any size stays plain,
    ''' right-aligned to 15.
    ''' </summary>
    Friend Function strFormatI15(ByVal value As Integer) As String
        strFormatI15 = String.Format("{0:G}", value).PadLeft(15)

    End Function


End Module
