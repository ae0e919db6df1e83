' The main window holds one set of input objects (model parameters, sediment, flow, hydrology) and
' a result, and its menu commands pass them through project and data files, editor forms, an input
' check, the calculations, exports and a plot. Menu enabling enforces the order of work. Reading
' input enables Check and disables running, exporting and plotting. A clean check enables the
' capacity run. A finished capacity run enables the result exports, the plot and the hydrology
' run, and a finished hydrology run enables the annual-load export. A project file holds one line,
' the path of the data file.
Option Strict Off
Option Explicit On


Public Class fm0SRHMMainMenu
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Passed unchanged to file reads and writes, the check, the calculations and the editor forms;
    ''' no statement in this form assigns it.
    ''' </summary>
    Private PRIN As Integer
    ''' <summary>
    ''' Set by open and save-as; Save rewrites the project at this path and derives the data file
    ''' name from it.
    ''' </summary>
    Private ProjectFileName As String
    ''' <summary>
    ''' The data file last read, named by an opened project or written by a save; the three result
    ''' exports refuse to write to exactly this path.
    ''' </summary>
    Private InputFileName As String
    Private OutputFileName As String

    ''defining the inputs for both hydrology and capacity analysis.
    Dim ModelParameter As cs1ModelParameter
    Dim Sediment As cs2Sediment
    Dim Flow As cs3Flow
    Dim Hydrology As cs4Hydrology

    ''' <summary>
    ''' Passed to the calculations and read by the exports and the plot; each export stops with a
    ''' message while it is Nothing.
    ''' </summary>
    Dim Result As cs5Result

    Protected intCurrentGradientShift As Integer = 10
    Protected intGradiantStep As Integer = 5

    ''' <summary>
    ''' New and Save stay disabled at start; opening a project enables both, and Save As enables
    ''' Save.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ModelParameter = New cs1ModelParameter
        Sediment = New cs2Sediment
        Flow = New cs3Flow
        Hydrology = New cs4Hydrology

        'Add any initialization after the InitializeComponent() call
        menuNewProject.Enabled = False
        menuSaveProject.Enabled = False

    End Sub 'New


    Private Sub menuNewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuNewProject.Click
        ' Only the input objects are replaced. Result, the file names and the run and export menus
        ' keep their previous state; Plot closes, as it would draw the new flow data.
        ModelParameter = New cs1ModelParameter
        Sediment = New cs2Sediment
        Flow = New cs3Flow
        Hydrology = New cs4Hydrology
        menuSaveProject.Enabled = False
        miPlot.Enabled = False

    End Sub

    Private Sub menuOpenProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuOpenProject.Click
        OpenFileDialog2.Filter = "Project files (*.PRJ)|*.prj"

        If OpenFileDialog2.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                ' Only the first line is read, as the data file path; the model objects are not
                ' loaded from it, which happens only through Input.
                ProjectFileName = OpenFileDialog2.FileName
                FileOpen(1, ProjectFileName, OpenMode.Input)
                InputFileName = LineInput(1)
                MsgBox("Project File name:" + ProjectFileName)
                MsgBox("Input File name:" + InputFileName)


            Catch ex As Exception
                MsgBox("error opening file.")
            Finally
                ' Finally also runs after a failed read, so New and Save are enabled whenever the
                ' dialog returned OK; ProjectFileName is already set by then.
                FileClose(1)
                menuNewProject.Enabled = True
                menuSaveProject.Enabled = True
            End Try
        End If
    End Sub

    Private Sub menuSaveProjectAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSaveProjectAs.Click
        SaveFileDialog1.Filter = "Project files (*.PRJ)|*.prj"

        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                ProjectFileName = SaveFileDialog1.FileName
                ' For example, "D:\runs\river.prj" gives "D:\runs\river.dat". The last three
                ' characters are replaced whatever they are, so a typed "river" gives "ridat", and
                ' a name under three characters makes Substring throw into the Catch.
                OutputFileName = ProjectFileName.Substring(0, ProjectFileName.Length - 3) + "dat"
                ' The data written beside the project is the input file that the project records.
                InputFileName = OutputFileName

                ' The project line is written before the data file; if WriteInputFile then fails,
                ' the Catch reports it and Finally still closes the project file holding that
                ' line.
                FileOpen(1, ProjectFileName, OpenMode.Output)
                PrintLine(1, InputFileName)
                MsgBox("Project File name:" + ProjectFileName)
                MsgBox("Output File name:" + InputFileName)

                WriteInputFile(OutputFileName, ModelParameter, Sediment, Flow, Hydrology, PRIN)

            Catch ex As Exception
                MsgBox("error opening file.")
            Finally
                FileClose(1)
                ' Save is enabled even when this save failed, since ProjectFileName was set before
                ' anything could throw.
                menuSaveProject.Enabled = True
            End Try
        End If
    End Sub


    Private Sub menuSaveProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSaveProject.Click
        ' Saves like Save Project As, to the project file already named.
        Try
            ' Only open and save-as enable Save, and both set ProjectFileName first, so the name
            ' is present here. Unlike Save As, no message is shown on success, and InputFileName
            ' is replaced by the derived .dat even if the opened project named another file.
            OutputFileName = ProjectFileName.Substring(0, ProjectFileName.Length - 3) + "dat"
            InputFileName = OutputFileName
            FileOpen(1, ProjectFileName, OpenMode.Output)
            PrintLine(1, InputFileName)
            WriteInputFile(OutputFileName, ModelParameter, Sediment, Flow, Hydrology, PRIN)
        Catch ex As Exception
            MsgBox("error opening file.")
        Finally
            FileClose(1)
        End Try
    End Sub

    Private Sub menuInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuInput.Click
        OpenFileDialog1.Filter = "Data files (*.DAT)|*.dat|Text files (*.TXT)|*.txt"


        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                InputFileName = OpenFileDialog1.FileName

                MsgBox(InputFileName)

                ' The four input objects held by this form are filled from the chosen file; Check
                ' must then be run before any calculation.
                ReadInputFile(InputFileName, ModelParameter, Sediment, Flow, Hydrology, PRIN)
                MsgBox("Input data is read successfully!")


                '' finish reading the requiring hydrology files and capacity calcualtion
            Catch ex As Exception
                MsgBox("Error: reading file: " + OpenFileDialog1.FileName)

            Finally
                FileClose(1)

                ' Each import disables running, exporting and plotting, so results from earlier
                ' data can't be exported or plotted. Check must pass again before Run opens.
                menuCheck.Enabled = True

                menuRunSedimentCapacity.Enabled = False

                MenuRunHydrology.Enabled = False


                menuExportResults.Enabled = False
                menuExportCapacityTecplot.Enabled = False
                MenuExportAnnualLoadTecplot.Enabled = False
                miPlot.Enabled = False

            End Try


        End If
    End Sub

    Private Sub MenuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExport.Click
        SaveFileDialog1.Filter = "Output files (*.DAT)|*.dat"

        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try

                ' Writes the current input objects to any chosen file; ProjectFileName and
                ' InputFileName stay as they were, so the exports still guard the old input path.
                OutputFileName = SaveFileDialog1.FileName

                MsgBox("Output File name:" + OutputFileName)
                WriteInputFile(OutputFileName, ModelParameter, Sediment, Flow, Hydrology, PRIN)


            Catch ex As Exception
                MsgBox("Error: writing file: " + SaveFileDialog1.FileName)

            Finally


            End Try

        End If
    End Sub

    Private Sub menuExportResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuExportResults.Click
        SaveFileDialog2.Filter = "Export files (*.DAT)|*.dat"
        SaveFileDialog2.Title = "Save Results As ..."
        If SaveFileDialog2.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            With Result
                Try
                    ' The inner Throw is caught at once, so the message is shown and the handler
                    ' exits before any member of Result is used.
                    If Result Is Nothing Then
                        Try
                            Throw New System.Exception("No results are calculated")
                        Catch exc As System.Exception
                            MessageBox.Show(exc.Message)
                            Exit Sub
                        End Try
                    End If

                    ' The name is stored on Result before the check below, so a refused path still
                    ' remains in Result.FileName.
                    .FileName = SaveFileDialog2.FileName

                    MsgBox("Output File name:" + .FileName)
                    ' This compares the exact strings, so another spelling of the same path is not
                    ' caught.
                    If (.FileName = InputFileName) Then Throw New System.Exception("Results should not be saved input the input file")

                    '==================================================
                    ' write out results to .dat file
                    '==================================================
                    exportResult(.FileName, ModelParameter, Sediment, Flow, Result, PRIN)
                    MessageBox.Show("Output results successfully")

                    '==================================================

                Catch exc As System.Exception
                    ' Failures from exportResult also land here and are shown as their own
                    ' message, then the generic one.
                    MessageBox.Show(exc.Message)
                    MsgBox("Error: writing out results")
                Finally

                End Try
            End With
        End If

    End Sub

    ''' <summary>
    ''' Same steps and guards as the results export, with the capacity written through
    ''' exportResultTecplot.
    ''' </summary>
    Private Sub menuExportCapacityTecplot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuExportCapacityTecplot.Click
        SaveFileDialog2.Filter = "Export files (*.DAT)|*.dat"
        SaveFileDialog2.Title = "Save Capacity As ..."
        If SaveFileDialog2.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            With Result
                Try
                    If Result Is Nothing Then
                        Try
                            Throw New System.Exception("No results are calculated")
                        Catch exc As System.Exception
                            MessageBox.Show(exc.Message)
                            Exit Sub
                        End Try
                    End If

                    .FileName = SaveFileDialog2.FileName

                    MsgBox("Output File name:" + .FileName)
                    If (.FileName = InputFileName) Then Throw New System.Exception("Results should not be saved input the input file")

                    '==================================================
                    ' write out results to .dat file
                    '==================================================
                    exportResultTecplot(.FileName, ModelParameter, Sediment, Flow, Result, PRIN)
                    MessageBox.Show("Output results successfully")

                    '==================================================

                Catch exc As System.Exception
                    MessageBox.Show(exc.Message)
                    MsgBox("Error: writing out results")
                Finally

                End Try
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same steps and guards again, through exportAnnualLoadResultTecplot; the menu is enabled only
    ''' after a hydrology run finished.
    ''' </summary>
    Private Sub MenuExportAnnualLoadTecplot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExportAnnualLoadTecplot.Click
        SaveFileDialog2.Filter = "Export files (*.DAT)|*.dat"
        SaveFileDialog2.Title = "Save Annual Sediment Load As ..."
        If SaveFileDialog2.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            With Result
                Try
                    If Result Is Nothing Then
                        Try
                            Throw New System.Exception("No results are calculated")
                        Catch exc As System.Exception
                            MessageBox.Show(exc.Message)
                            Exit Sub
                        End Try
                    End If

                    .FileName = SaveFileDialog2.FileName

                    MsgBox("Output File name:" + .FileName)
                    If (.FileName = InputFileName) Then Throw New System.Exception("Results should not be saved input the input file")

                    '==================================================
                    ' write out results to .dat file
                    '==================================================
                    exportAnnualLoadResultTecplot(.FileName, ModelParameter, Sediment, Flow, Result, PRIN)
                    MessageBox.Show("Output results successfully")

                    '==================================================

                Catch exc As System.Exception
                    MessageBox.Show(exc.Message)
                    MsgBox("Error: writing out results")
                Finally

                End Try
            End With
        End If
    End Sub

    ''' <summary>
    ''' End stops the program at once: form closing events do not run, and no prompt is shown for
    ''' unsaved input.
    ''' </summary>
    Private Sub menuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuExit.Click
        End
    End Sub

    ''' <summary>
    ''' Editors open modelessly with Show, so this handler returns at once and several editor
    ''' windows can be open together.
    ''' </summary>
    Private Sub menuModelParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuModelParameters.Click
        Dim objModelParameters As fm1ModelParameters
        objModelParameters = New fm1ModelParameters
        With objModelParameters
            .ModelParameter = ModelParameter
            .Show()
        End With

    End Sub

    Private Sub menuSediment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSediment.Click
        Dim objSediment As fm2Sediment

        objSediment = New fm2Sediment

        With objSediment

            .ModelParameter = ModelParameter
            .Sediment = Sediment
            ' PRIN is an Integer, so the editor receives its current value.
            .PRIN = PRIN
            .Show()
        End With
    End Sub


    Private Sub menuFlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFlow.Click
        Dim objFlowdata As fm3Flow
        objFlowdata = New fm3Flow

        ' Flow and hydrology editors are given their input object, ModelParameter and PRIN, in the
        ' same way as the sediment editor.
        With objFlowdata
            .ModelParameter = ModelParameter
            .Flow = Flow
            .PRIN = PRIN
            .Show()
        End With
    End Sub

    Private Sub menuHydrology_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuHydrology.Click
        Dim objHydrology As fm4Hydrology

        objHydrology = New fm4Hydrology
        With objHydrology
            .ModelParameter = ModelParameter
            .Hydrology = Hydrology
            .PRIN = PRIN
            .Show()

        End With
    End Sub


    Private Sub menuCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuCheck.Click
        Dim error_msg As String

        ' error_msg starts empty; only an empty string after the check counts as clean and enables
        ' the capacity run.
        error_msg = ""

        Try

            checkInputData(ModelParameter, Sediment, Flow, Hydrology, error_msg, PRIN)
        Catch exc As System.Exception
            MsgBox("Error: Check input data.")
            ' A check that stops part way is not a clean check.
            error_msg &= exc.Message & vbCrLf
            ' Finally runs before the exception leaves the handler, so the error text is shown and
            ' the capacity run is not enabled by this check.
            Throw exc
        Finally

            If (error_msg = "") Then
                error_msg = "Check finished, no error found"
                ' Check never disables the run; only Input does, so a later failed check leaves an
                ' earlier enabling in place.
                menuRunSedimentCapacity.Enabled = True
                MsgBox(error_msg)
            Else
                ' The text ends in "Check done with errors" after whatever the check put into
                ' error_msg.
                error_msg = error_msg + "Check done with errors"
                MsgBox(error_msg)
            End If
        End Try
    End Sub

    Private Sub menuRunSedimentCapacity_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) Handles menuRunSedimentCapacity.Click

        Try
            ' Capacity runs first, then the D50 variant; incipient motion starts only if both
            ' finished.
            CalcuCapacity(ModelParameter, Sediment, Flow, Result, PRIN)

            CalcuCapacityD50(ModelParameter, Sediment, Flow, Result, PRIN)

        Catch exc As System.Exception

            MsgBox("Error: Calculate sediment capaicty.")

            ' Throw exc restarts the stack trace at this line, and nothing below runs.
            Throw exc

        End Try

        ' Incipient motion and the menus follow only a capacity run that finished.
        Try
            ' All four calculations share Result. The exports, the plot and the hydrology run are
            ' enabled only after all four finish without throwing.
            IncipientMotion(ModelParameter, Sediment, Flow, Result, PRIN)

            IncipientMotionD50(ModelParameter, Sediment, Flow, Result, PRIN)

            menuExportResults.Enabled = True
            menuExportCapacityTecplot.Enabled = True


            miPlot.Enabled = True

            MenuRunHydrology.Enabled = True

            MsgBox("Calculation of incipient motion successfully.")

        Catch exc As System.Exception
            MsgBox("Error: Calculate incipient motion.")
            Throw exc
        Finally

        End Try

    End Sub

    Private Sub MenuRunHydrology_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRunHydrology.Click

        Try
            ' This menu is enabled only after a capacity run finished, so Result has been through
            ' the capacity and incipient motion calculations first.
            CalcuHydrology(ModelParameter, Sediment, Flow, Hydrology, Result, PRIN)

            ' Only this success enables the annual-load export; reading new input disables it
            ' again.
            MenuExportAnnualLoadTecplot.Enabled = True

            MsgBox("Calculation of Hydrology Finished successfully.")

        Catch exc As System.Exception

            MsgBox("Error: Calculate Hydrology.")

            Throw exc

        Finally

        End Try

    End Sub

    Private Sub MenuDischarge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDischarge.Click
        Dim xAxesTitle As String
        Dim yAxesTitle As String
        Dim QsCapacityTotal As Double(,)
        Dim reach() As Integer


        ' Axis units come from Result, and the capacity table plotted is Result.QsCapacityTotal.
        xAxesTitle = "Discharge (" + Result.UnitFlow + ")"
        yAxesTitle = "Capacity (" + Result.UnitSediment + ")"

        Dim discharge As Double() = Flow.flow_tot

        ReDim reach(Flow.indexRiverReach.Length - 1)

        For i As Integer = 0 To reach.Length - 1
            ' One reach index per cross-section, copied in cross-section order.
            reach(i) = Flow.indexRiverReach(i)
        Next

        QsCapacityTotal = Result.QsCapacityTotal

        plot(xAxesTitle, yAxesTitle, discharge, QsCapacityTotal, reach)

    End Sub

    ''' <summary>
    ''' Reshapes a capacity table into fmPlot's layout of three selectors. Each case becomes one
    ''' curve of capacity against discharge, with one point per cross-section. Rows of
    ''' QsCapacityTotal are cases and columns are cross-sections, so discharge, each row of
    ''' QsCapacityTotal and reach need at least Flow.nXST entries.
    ''' </summary>
    Public Sub plot(ByVal xAxesTitle As String, ByVal yAxesTitle As String, ByVal discharge As Double(), ByVal QsCapacityTotal As Double(,), ByVal reach() As Integer)
        Dim numberOfSediment As Integer
        Dim coef As Double
        Dim i, j, n, k As Integer
        Dim D1, D2, D3 As Integer
        Dim List1, list2, list3, listReach As String()
        Dim nXST, nReach As Integer
        Dim ij As Integer

        Dim objplot As fmPlot
        objplot = New fmPlot

        With objplot
            .xAxesTitle = xAxesTitle
            .yAxesTitle = yAxesTitle
            .Text = ""
        End With

        List1 = Nothing

        If Sediment.SensitivityAnalysis = False Then
            With Sediment

                numberOfSediment = Result.NoCase
                ' Sized by nSEQ but filled for Result.NoCase cases, each name looked up from that
                ' case's equation index in Result.Caseised.
                ReDim List1(.nSEQ - 1)

                For i = 0 To numberOfSediment - 1
                    List1(i) = Sediment.isedToFullName(Result.Caseised(i))
                Next
            End With
        End If

        D1 = 0
        D2 = 0
        With Sediment
            If .SensitivityAnalysis = True Then
                ' In sensitivity mode the cases form a D1 by D2 grid of coefficient pairs, and D1
                ' and D2 give the label counts.
                D1 = Sediment.coefUsed.coef1No
                D2 = Sediment.coefUsed.coef2No
                ReDim list2(D1 - 1)
                ReDim list3(D2 - 1)
                For i = 0 To D1 - 1

                    ' Coefficients are spaced evenly from Min to Max. For example, Min 0.5, Max
                    ' 1.5 and D1 = 3 give 0.50, 1.00 and 1.50. With D1 = 1 the label shows Min.
                    coef = .coefUsed.coef1Min + (.coefUsed.coef1Max - .coefUsed.coef1Min) * i / Math.Max(D1 - 1, 1)
                    list2(i) = "coef1=" + String.Format("{0:F2}", coef)
                Next

                For j = 0 To D2 - 1

                    coef = .coefUsed.coef2Min + (.coefUsed.coef2Max - .coefUsed.coef2Min) * j / Math.Max(D2 - 1, 1)
                    list3(j) = "coef2=" + String.Format("{0:F2}", coef)
                Next

            Else
                D1 = 0
                D2 = 0
                list2 = Nothing
                list3 = Nothing
            End If
        End With

        With Flow
            D3 = 0
            For i = 0 To .nXST - 1
                ' D3 ends as the highest reach index over the cross-sections; if none is above 0
                ' it stays 0 and listReach is empty.
                If (.indexRiverReach(i) > D3) Then D3 = .indexRiverReach(i)
            Next
            ReDim listReach(D3 - 1)
            For i = 0 To D3 - 1
                ' For example, indexRiverReach {1, 1, 2, 3} gives D3 = 3 and the labels Reach01,
                ' Reach02 and Reach03; reach 12 gives Reach12.
                listReach(i) = "Reach" + String.Format("{0:G}", i + 1).PadLeft(2, "0"c)

            Next
        End With

        nXST = Flow.nXST ' from 0 to nXST -1

        With objplot
            If (Sediment.SensitivityAnalysis = True) Then
                .btText1 = "Coef1"
                .btText2 = "Coef2"
                .btText3 = "Reach"

                ' Here the third selector picks the reach, while the first two pick the
                ' coefficient values.
                .D1 = D1
                .D2 = D2
                .D3 = D3

                .list1 = list2
                .list2 = list3
                .list3 = listReach

                ReDim .Length(.D1 - 1, .D2 - 1)
                ReDim .xValue(.D1 - 1, .D2 - 1, nXST - 1)
                ReDim .yValue(.D1 - 1, .D2 - 1, nXST - 1)
                ReDim .reach(nXST - 1)

                For i = 0 To D1 - 1
                    For j = 0 To D2 - 1

                        .Length(i, j) = nXST
                        ' Cases are stored row by row in QsCapacityTotal: with D2 = 3, i = 1 and j
                        ' = 2 read row 1*3+2 = 5.
                        ij = i * D2 + j
                        For k = 0 To nXST - 1
                            .xValue(i, j, k) = discharge(k)
                            .yValue(i, j, k) = QsCapacityTotal(ij, k)
                            ' The same reach indexes are written on every pass, one per
                            ' cross-section, shared by all curves.
                            .reach(k) = reach(k)
                        Next
                    Next
                Next

            Else
                ' Without sensitivity analysis the first selector picks the equation, and the
                ' second has a single entry (D2 = 1).
                .btText1 = "Sediment Transport Equation"
                .btText2 = "Reach"
                .btText3 = "reach"

                .D1 = numberOfSediment
                .D2 = 1
                .D3 = D3
                .list1 = List1
                .list3 = listReach
                ' A one-element list2 matches D2 = 1; its one entry is left empty.
                ReDim .list2(0)
                ReDim .Length(.D1 - 1, .D2 - 1)
                ReDim .xValue(.D1 - 1, .D2 - 1, nXST - 1)
                ReDim .yValue(.D1 - 1, .D2 - 1, nXST - 1)
                ReDim .reach(nXST - 1)
                For i = 0 To numberOfSediment - 1
                    .Length(i, 0) = nXST

                    For k = 0 To nXST - 1
                        .xValue(i, 0, k) = discharge(k)
                        ' Row i of QsCapacityTotal is the case named by List1(i).
                        .yValue(i, 0, k) = QsCapacityTotal(i, k)
                        .reach(k) = reach(k)
                    Next
                Next

            End If
            ' The plot window is modeless, and each call opens a new one.
            .Show()
        End With

    End Sub 'plot

    ''' <summary>
    ''' Integer codes numbered 0 to 26, consecutive in the order listed.
    ''' </summary>
    Private Enum sedEqTags As Integer
        ENGELUND = 0
        LAURSEN = 1
        LAURSENM = 2
        ACKERS = 3
        ACKERSR = 4
        BROWNLIE = 5
        YANG73 = 6
        YANG79 = 7
        YANGY = 8
        MEYER = 9
        MEYERS = 10
        PARKER = 11
        PARKERT = 12
        PARKER1 = 13
        PARKER2 = 14
        PARKER3 = 15
        WILCOCK = 16
        WILCOCKT = 17
        WILCOCK1 = 18
        WILCOCK2 = 19
        WILCOCK3 = 20
        GAEUMAN = 21
        GAEUMANT = 22
        GAEUMANS = 23
        GAEUMAN1 = 24
        GAEUMAN2 = 25
        WU = 26
    End Enum


End Class
