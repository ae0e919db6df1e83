''' <summary>
''' Edits a model parameter's project title and unit system (English or metric) on a working copy,
''' with a linear undo/redo history of snapshots. Load copies the caller's ModelParameter into the
''' working copy and stores it as history entry 0. Leaving the title box or the unit group, or
''' reading a parameter file, appends a snapshot built from the controls, and undo/redo move an
''' index through the history and redisplay that entry. Finish writes the controls back into
''' ModelParameter and resets main menu items. Save and Save As write the working copy through
''' mdWriteInputFile.
''' </summary>
Public Class fm1ModelParameters
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Object supplied by the caller; only Finish (title and units) and Save As (file name) change
    ''' it here.
    ''' </summary>
    Public ModelParameter As cs1ModelParameter
    ''' <summary>
    ''' Working copy shown in the controls and written by Save; replaced by a new object at each
    ''' history step.
    ''' </summary>
    Public ModelParameterLocal As cs1ModelParameter
    Public PRIN As Integer

    ''' <summary>
    ''' History of cs1ModelParameter snapshots; entry 0 is the state at load.
    ''' </summary>
    Private ModelParameterArray As New ArrayList
    ''' <summary>
    ''' Index in ModelParameterArray of the entry currently shown.
    ''' </summary>
    Private current As Integer

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region


    Private Sub fm1ModelParameters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        current = 0   'to initialize undo array
        ModelParameterLocal = New cs1ModelParameter
        ' Copying keeps edits off ModelParameter until Finish is pressed.
        cs1ModelParameter.Copy(ModelParameter, ModelParameterLocal)
        ModelParameterArray.Add(ModelParameterLocal)

        Call updatefm1ModelParameter()
        UndoToolStripMenuItem.Enabled = False
    End Sub

    Private Sub btFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFinish.Click
        With (ModelParameter)

            ' Finish takes the values from the controls, not from the history, so whatever is
            ' displayed is what is kept.
            .Title = rtbProjectTitle.Text
            If (rbEnglish.Checked = True) Then
                .iMetric = 0
            Else
                .iMetric = 1  'metric
            End If
        End With
        Me.Close()


        ' The parameters may have changed, so the check is enabled again while runs and exports
        ' are disabled.
        With My.Forms.fm0SRHMMainMenu
            .menuCheck.Enabled = True
            .menuRunSedimentCapacity.Enabled = False 'once new input files are generated
            .MenuRunHydrology.Enabled = False
            .menuExportResults.Enabled = False
            .menuExportCapacityTecplot.Enabled = False
            .MenuExportAnnualLoadTecplot.Enabled = False
        End With


    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Help.ShowHelp(Me, "Source\DORSANEX-Capacity_help.chm", HelpNavigator.TableOfContents, "")
    End Sub


    Private Sub InputModelParameterFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputModelParameterFileToolStripMenuItem.Click
        Dim i, iPosition As Integer
        Dim iMaxNumLines As Integer
        Dim filename As String

        iMaxNumLines = 0
        iPosition = 0

        OpenFileDialog1.Filter = "Model Parameters files (*.DAT)|*.dat"
        filename = ""

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                MsgBox(OpenFileDialog1.FileName)
                filename = OpenFileDialog1.FileName
                ' File number 1 is reused by every open in this method; this first pass only
                ' counts lines.
                FileOpen(1, filename, OpenMode.Input)

            Catch Excep As Exception
                MsgBox("error opening file.")
                Exit Sub
            Finally
            End Try
        Else
            Exit Sub
        End If
        'count num of lines
        While (Not EOF(1))
            Dim sL As String = LineInput(1)
            ' function modifies state of the stream
            iMaxNumLines = iMaxNumLines + 1
        End While

        ' LineInput cannot rewind, so the file is closed and reopened to read from the start.
        FileClose(1)

        'read stream one line at a time
        Dim Lines(iMaxNumLines) As String

        FileOpen(1, filename, OpenMode.Input)


        ' Lines was dimensioned with upper bound iMaxNumLines, so a 5-line file gives Lines(0) to
        ' Lines(5); lines go into 1 to 5 and element 0 stays empty.
        For i = 1 To iMaxNumLines

            Lines(i) = LineInput(1)
            ' function modifies state of the stream

        Next
        FileClose(1)

        'end read

        iPosition = 0
        ' The file's title replaces the one held, as when the whole input file is read.
        ModelParameterLocal.Title = ""
        Try

            MsgBox(OpenFileDialog1.FileName)
            ' Parses Lines into the working copy, starting from position 0.
            Call mdReadInputFile.ReadModelParameter(iPosition, Lines, ModelParameterLocal, PRIN)

        Catch Excep As Exception
            MsgBox("error opening file.")
        Finally
            FileClose(1)
        End Try

        ' Shows what was read, then records it as the next undo step.
        rtbProjectTitle.Text = ModelParameterLocal.Title
        ' Both buttons are set explicitly so the group shows exactly the unit that was read.
        rbMetric.Checked = (ModelParameterLocal.iMetric = 1)
        rbEnglish.Checked = Not rbMetric.Checked
        ' The new history entry is built from the controls just filled, so it keeps the file's
        ' title and unit.
        undoPrepare()
    End Sub

    Private Sub SaveModelParametersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveModelParametersToolStripMenuItem.Click
        Dim file As System.IO.StreamWriter

        ' With no file name yet, Save does nothing; Save As supplies one.
        If (ModelParameter.FileName <> "") Then

            Try
                file = System.IO.File.CreateText(ModelParameter.FileName)
                MsgBox("Output File name:" + ModelParameter.FileName)

                ' Writes the working copy, which can differ from ModelParameter until Finish.
                Call mdWriteInputFile.WriteModelParameter(file, ModelParameterLocal, PRIN)

                file.Close()


            Catch Excep As Exception
                MsgBox("error opening file.")
            Finally
                If file IsNot Nothing Then file.Close()
            End Try
        End If
    End Sub

    Private Sub SaveModelParametersAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveModelParametersAsToolStripMenuItem.Click
        Dim file As System.IO.StreamWriter

        SaveFileDialog1.Filter = "Model Parameter files (*.DAT)|*.dat"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Try
                ' Remembering the chosen name lets the later Save reuse it.
                Me.ModelParameter.FileName = SaveFileDialog1.FileName
                file = System.IO.File.CreateText(Me.ModelParameter.FileName)
                MsgBox("Output File name:" + Me.ModelParameter.FileName)
                Call mdWriteInputFile.WriteModelParameter(file, ModelParameterLocal, PRIN)
                file.Close()

            Catch Excep As Exception
                MsgBox("error opening file.")
            Finally
                If file IsNot Nothing Then file.Close()
                SaveModelParametersToolStripMenuItem.Enabled = True
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Records the current controls as a new history entry after the current one, discarding any
    ''' redo entries.
    ''' </summary>
    Private Sub undoPrepare()
        Dim length As Integer
        Dim i As Integer
        length = Me.ModelParameterArray.Count

        ' Truncates entries after current; with four entries and current 1, indices 3 and 2 are
        ' removed before the new entry becomes index 2.
        For i = length - 1 To current + 1 Step -1   'remove the parameter in the future
            Me.ModelParameterArray.RemoveAt(i)
        Next i

        ' A new object is used so that snapshots already stored are not overwritten.
        ModelParameterLocal = New cs1ModelParameter
        With (ModelParameterLocal)

            .Title = Me.rtbProjectTitle.Text
            If (Me.rbEnglish.Checked = True) Then
                .iMetric = 0
            Else
                .iMetric = 1  'metric
            End If
        End With

        current = current + 1
        ModelParameterArray.Add(Me.ModelParameterLocal)

        Me.UndoToolStripMenuItem.Enabled = True
        Me.RedoToolStripMenuItem.Enabled = False

    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        ' Steps back one entry; at index 0 no earlier state exists, so Undo is disabled.
        current = current - 1
        updatefm1ModelParameter()
        'only when there are anything left to undo, then undo button is available
        If (current <= 0) Then
            UndoToolStripMenuItem.Enabled = False
        End If

        'but redo button is always available
        RedoToolStripMenuItem.Enabled = True

    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        ' Steps forward; with three entries, Redo is disabled once current reaches 2, the last
        ' index.
        current = current + 1
        updatefm1ModelParameter()
        'only when there are anything left to Redo, then Redo button is available
        If (current >= ModelParameterArray.Count - 1) Then
            RedoToolStripMenuItem.Enabled = False
        End If

        'but undo button is always available
        UndoToolStripMenuItem.Enabled = True
    End Sub

    Private Sub updatefm1ModelParameter()
        ' Copying into a fresh object keeps later edits of the working copy from changing the
        ' stored snapshot.
        ModelParameterLocal = New cs1ModelParameter
        With (ModelParameterArray)
            cs1ModelParameter.Copy(.Item(Me.current), Me.ModelParameterLocal)
        End With

        With (Me.ModelParameterLocal)
            rtbProjectTitle.Text = .Title
            ' Any iMetric other than 1 is shown as English.
            If (.iMetric = 1) Then
                Me.rbMetric.Checked = True
            Else
                Me.rbEnglish.Checked = True
            End If

        End With
    End Sub

    Private Sub rtbProjectTitle_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbProjectTitle.Leave
        ' Only a changed title creates a history entry, so moving focus through the box without
        ' editing adds nothing.
        If (Me.rtbProjectTitle.Text = (Me.ModelParameterLocal.Title)) Then
        Else
            undoPrepare()
        End If

    End Sub

    Private Sub grpmetricOption_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpmetricOption.Leave
        With (Me.ModelParameterLocal)

            ' A history entry is added only when the checked button disagrees with the working
            ' copy's unit.
            If (Me.rbMetric.Checked = True And .iMetric <> 1) Then
                undoPrepare()
            ElseIf (Me.rbEnglish.Checked = True And .iMetric <> 0) Then
                undoPrepare()
            Else
            End If

        End With
    End Sub


    Private Sub me_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Help.ShowHelp(Me, "Source\DORSANEX-Capacity_help.chm", HelpNavigator.TableOfContents, "")
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, "Source\DORSANEX-Capacity_help.chm", HelpNavigator.TableOfContents, "")
    End Sub

    Private Sub fm1ModelParameters_resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the three buttons 80 pixels above the bottom edge, placed 300, 200 and 100 pixels
        ' left of the right edge.
        btFinish.Location = New Point(Me.Width - 300, Me.Height - 80)
        btCancel.Location = New Point(Me.Width - 200, Me.Height - 80)
        btHelp.Location = New Point(Me.Width - 100, Me.Height - 80)
    End Sub
End Class
