' Draws a ZedGraph chart of values stored in three-level arrays, indexed by a first list, a second
' list and point position, and lets the user choose which list entries are drawn and edit points
' with the mouse. The caller fills the public arrays and D1/D2 before the form loads. Load
' computes the data range and calls CreateGraph, which rebuilds each curve from xValue, yValue,
' Length and the three flag arrays. The checked list boxes write back to those flags through
' UpdateListChecked when they lose focus, and every change rebuilds the chart. The mouse handlers
' share the mode counters and nearest-point indices, and the keys, wheel and menus pan, zoom,
' restyle, print or export a capture of the form.
Imports ZedGraph
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Public Class fmPlot

    ''' <summary>
    ''' Entry names for the first and second array indices and for the reach filter; their lengths
    ''' size the flag arrays and list boxes in Load.
    ''' </summary>
    Public list1, list2, list3 As String()
    ''' <summary>
    ''' Point count for each (first, second) pair; only the first Length(i, j) entries along the
    ''' third index of xValue and yValue are read, and delete or add changes the count.
    ''' </summary>
    Public Length As Integer(,)
    ''' <summary>
    ''' Point coordinates indexed (first, second, point); the add path grows the last dimension with
    ''' ReDim Preserve when a curve outgrows it.
    ''' </summary>
    Public xValue, yValue As Double(,,)
    ''' <summary>
    ''' For each point position k, a 1-based index into list3; CreateGraph leaves out point k of
    ''' every curve when list3Checked(reach(k) - 1) is False.
    ''' </summary>
    Public reach As Integer()
    Public caption As Integer(,)
    Public xAxesTitle As String
    Public yAxesTitle As String
    Private strbtText1 As String
    Private strbtText2 As String
    Private strbtText3 As String
    Private bnXlog As Boolean
    Private bnYlog As Boolean
    ''' <summary>
    ''' These start as the data range from Load, but visualToPhysical and physicalToVisual overwrite
    ''' them with the current axis scale on every call, and the Set coordinate menus also assign
    ''' them.
    ''' </summary>
    Private xMin, yMin, xMax, yMax As Double
    Private intD1, intD2, intD3 As Integer
    Private strXValue As String
    Private strYValue As String
    Private iMouseDown As Integer
    ''' <summary>
    ''' Axis spans stored by KeyUp in linear mode and reused by the mouse wheel.
    ''' </summary>
    Private dx, dy As Double
    Private xMouseDown, yMouseDown, xMouseUp, yMouseUp, xMouseMove, yMouseMove As Integer
    ''' <summary>
    ''' Pixel bounds of the chart rectangle, refreshed only inside the two conversion helpers; the
    ''' add path tests a click against whatever the last conversion stored.
    ''' </summary>
    Private chartLeft, chartRight, chartBottom, chartTop As Integer
    ''' <summary>
    ''' moveAPoint and deleteAPoint are 0 when off, 1 when armed and 2 once a press lands within 25
    ''' pixels of the nearest point; addAPoint stays 1 until a point is added. i1Min, i2Min and
    ''' i3Min index the point that MouseDown last found nearest.
    ''' </summary>
    Private moveAPoint, deleteAPoint, addAPoint, i1Min, i2Min, i3Min, Lmin As Integer
    ''' <summary>
    ''' One flag per list entry, True when that entry is drawn; Load sets every flag to True.
    ''' </summary>
    Public list1Checked, list2Checked, list3Checked As Boolean()
    Private img As Bitmap
    Private psd As PageSetupDialog
    Private myPane As GraphPane
    ''' <summary>
    ''' Both are zero until set, so CreateGraph replaces a width below 0.1 with 2.0 and a size below
    ''' 1.0 with 5.0.
    ''' </summary>
    Private dbLineWidth As Double
    Private dbSymbolSize As Double
    ''' <summary>
    ''' GDI block copy, used by CaptureForm to move the form's pixels into a bitmap.
    ''' </summary>
    Private Declare Unicode Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean


    Public Sub New()

        ' This call is required by the Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.bnXlog = False
        Me.bnYlog = False
    End Sub

    ''' <summary>
    ''' Number of first-index entries scanned for the data range and the nearest-point search; it
    ''' must not exceed the first dimension of Length, xValue and yValue.
    ''' </summary>
    Public Property D1() As Integer
        Get
            Return intD1
        End Get
        Set(ByVal value As Integer)
            intD1 = value
        End Set
    End Property
    ''' <summary>
    ''' Number of second-index entries scanned, with the same bound on the second dimension.
    ''' </summary>
    Public Property D2() As Integer
        Get
            Return intD2
        End Get
        Set(ByVal value As Integer)
            intD2 = value
        End Set
    End Property
    Public Property D3() As Integer
        Get
            Return intD3
        End Get
        Set(ByVal value As Integer)
            intD3 = value
        End Set
    End Property

    ''' <summary>
    ''' Button caption. Load copies only non-empty captions, and Nothing compares equal to "" in VB,
    ''' so an unset caption keeps the designer text.
    ''' </summary>
    Public Property btText1() As String
        Get
            Return strbtText1
        End Get
        Set(ByVal value As String)
            strbtText1 = value
        End Set
    End Property
    Public Property btText2() As String
        Get
            Return strbtText2
        End Get
        Set(ByVal value As String)
            strbtText2 = value
        End Set
    End Property
    Public Property btText3() As String
        Get
            Return strbtText3
        End Get
        Set(ByVal value As String)
            strbtText3 = value
        End Set
    End Property

    ''' <summary>
    ''' The caller must set list1, list2, list3, Length, xValue, yValue and reach before the form is
    ''' shown, because each is read here or in CreateGraph.
    ''' </summary>
    Private Sub fmPlot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        psd = New PageSetupDialog
        psd.Document = PrintDocument1
        Dim i, j, k As Integer
        If Not strbtText1 = "" Then
            btList1.Text = strbtText1
        End If
        If Not strbtText2 = "" Then
            btList2.Text = strbtText2
        End If
        If Not strbtText3 = "" Then
            btList3.Text = strbtText3
        End If
        ReDim list1Checked(list1.Length - 1)
        ReDim list2Checked(list2.Length - 1)
        ReDim list3Checked(list3.Length - 1)

        For i = 0 To list1Checked.Length - 1
            list1Checked(i) = True
        Next
        ' With one entry or none in the second list there is nothing to choose, so its button is
        ' disabled.
        If list2.Length <= 1 Then
            btList2.Enabled = False
        End If
        For i = 0 To list2Checked.Length - 1
            list2Checked(i) = True
        Next
        For i = 0 To list3Checked.Length - 1
            list3Checked(i) = True
        Next


        initializeclbList(list1, list1Checked, clbList1)
        initializeclbList(list2, list2Checked, clbList2)
        initializeclbList(list3, list3Checked, clbList3)
        clbList1.Visible = False
        clbList2.Visible = False
        clbList3.Visible = False
        ' Each box gets 16 pixels per entry plus one spare row, so three entries give 64 pixels.
        clbList1.Height = 16 * list1Checked.Length + 16
        clbList2.Height = 16 * list2Checked.Length + 16
        clbList3.Height = 16 * list3Checked.Length + 16

        ' Sentinels that the first real point replaces; when there are no points the range keeps
        ' these values.
        xMin = 100000000000.0
        xMax = -100000000000.0
        yMin = 100000000000.0
        yMax = -100000000000.0
        iMouseDown = 0
        For i = 0 To intD1 - 1
            For j = 0 To intD2 - 1
                For k = 0 To Length(i, j) - 1
                    xMin = Math.Min(xMin, xValue(i, j, k))
                    xMax = Math.Max(xMax, xValue(i, j, k))
                    yMin = Math.Min(yMin, yValue(i, j, k))
                    yMax = Math.Max(yMax, yValue(i, j, k))
                Next
            Next
        Next

        ' KeyPreview lets the form's KeyUp handler receive arrow keys even when a child control
        ' has focus.
        KeyPreview = True

        CreateGraph()

    End Sub
    ''' <summary>
    ''' Rebuilds every curve from scratch, so it can run again after any change to the filters, the
    ''' scale type or the data.
    ''' </summary>
    Private Sub CreateGraph()
        Dim i, j, k As Integer
        Dim myPointLists(list1.Length - 1, list2.Length - 1) As PointPairList
        Dim strCurve As String
        Dim clColor As Color
        Dim myCurves(list1.Length - 1, list2.Length - 1) As LineItem
        Dim plotAxis As Axis
        If dbLineWidth < 0.1 Then
            Me.dbLineWidth = 2.0
        End If
        If Me.dbSymbolSize < 1.0 Then
            Me.dbSymbolSize = 5.0
        End If

        myPane = ZedGraphControl1.GraphPane()
        myPane.CurveList.Clear()
        ' OnResize raises the Resize event, so SetSize fits the chart control to the form before
        ' the chart is drawn.
        Me.OnResize(EventArgs.Empty)

        With myPane
            ' Set the Titles
            .Title.Text = "Sediment Transport Capacity"
            .XAxis.Title.Text = xAxesTitle
            .YAxis.Title.Text = yAxesTitle
        End With

        ' The range is padded by 5% on each side: xMin 0 and xMax 10 give a scale from -0.5 to
        ' 10.5.
        plotAxis = myPane.XAxis
        '      Set Max and Min Values for X and Y axes
        plotAxis.Scale.Min = xMin - 0.05 * (xMax - xMin)
        plotAxis.Scale.Max = xMax + 0.05 * (xMax - xMin)
        If bnXlog = True Then
            plotAxis.Type = ZedGraph.AxisType.Log
        Else
            plotAxis.Type = ZedGraph.AxisType.Linear
        End If
        plotAxis = Nothing

        plotAxis = myPane.YAxis
        ' Y gets the same 5% padding, but its lower bound is clamped at zero: yMin 0 and yMax 20
        ' give -1, raised to 0, and a maximum of 21.
        plotAxis.Scale.Min = yMin - 0.05 * (yMax - yMin)
        plotAxis.Scale.Min = Math.Max(0.0, plotAxis.Scale.Min)
        plotAxis.Scale.Max = yMax + 0.05 * (yMax - yMin)
        If bnYlog = True Then
            plotAxis.Type = ZedGraph.AxisType.Log
        Else
            plotAxis.Type = ZedGraph.AxisType.Linear
        End If

        plotAxis = Nothing

        ' The loops run over the checked item indices of the list boxes, not over list1Checked, so
        ' the boxes must hold the current selection; Load and the Leave handlers keep the two in
        ' step.
        For Each i In Me.clbList1.CheckedIndices
            For Each j In Me.clbList2.CheckedIndices
                myPointLists(i, j) = New PointPairList()
                ' The curve label joins the two entry names with nothing between them.
                strCurve = list1(i) & "" & list2(j)
                ' The colour index comes from item indices: with two checked second-list items, i
                ' = 1 and j = 0 give 2, which is Green. Index 9 and every index above it share
                ' Gold.
                Select Case i * clbList2.CheckedIndices.Count + j
                    Case 0
                        clColor = Color.Red
                    Case 1
                        clColor = Color.Blue
                    Case 2
                        clColor = Color.Green
                    Case 3
                        clColor = Color.Brown
                    Case 4
                        clColor = Color.LightBlue
                    Case 5
                        clColor = Color.Cyan
                    Case 6
                        clColor = Color.Chocolate
                    Case 7
                        clColor = Color.Pink
                    Case 8
                        clColor = Color.Purple
                    Case 9
                        clColor = Color.Gold
                    Case Else
                        clColor = Color.Gold
                End Select


                ' Point k is kept only when its list3 entry is checked, so reach must have at
                ' least Length(i, j) entries.
                For k = 0 To Length(i, j) - 1
                    If list3Checked(reach(k) - 1) = True Then
                        myPointLists(i, j).Add(xValue(i, j, k), yValue(i, j, k))
                    End If
                Next

                myCurves(i, j) = myPane.AddCurve(strCurve, myPointLists(i, j), clColor, SymbolType.Circle)
                myCurves(i, j).Line.Width = Me.dbLineWidth
                myCurves(i, j).Symbol.Size = Me.dbSymbolSize
            Next
        Next
        myPane.YAxis.MajorGrid.IsZeroLine = False
        ' AxisChange lets ZedGraph recompute the axis layout after the scale and curve changes,
        ' and Refresh then repaints the control.
        Me.ZedGraphControl1.AxisChange()
        Me.ZedGraphControl1.Refresh()
    End Sub

    Private Sub fmPlot_resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call SetSize()
    End Sub
    ''' <summary>
    ''' Places the chart 10 pixels from the left and 60 from the top; subtracting 20 and 70 leaves a
    ''' 10-pixel margin on the right and at the bottom.
    ''' </summary>
    Private Sub SetSize()
        Me.ZedGraphControl1.Location = New System.Drawing.Point(10, 60)
        Me.ZedGraphControl1.Size = New System.Drawing.Size(Me.ClientRectangle.Width - 20, Me.ClientRectangle.Height - 70)
    End Sub


    ''' <summary>
    ''' Each button shows its own list box, rebuilt from the stored flags, and hides the other two,
    ''' so only one box is open at a time.
    ''' </summary>
    Private Sub btList1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList1.Click
        initializeclbList(list1, list1Checked, clbList1)
        clbList2.Visible = False
        clbList3.Visible = False
    End Sub

    Private Sub btList2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList2.Click
        initializeclbList(list2, list2Checked, clbList2)
        clbList1.Visible = False
        clbList3.Visible = False
    End Sub

    Private Sub btList3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList3.Click
        initializeclbList(list3, list3Checked, clbList3)
        clbList1.Visible = False
        clbList2.Visible = False
    End Sub

    ''' <summary>
    ''' Leaving a list box commits its check marks to the flag array and redraws the chart.
    ''' </summary>
    Private Sub clbList1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbList1.Leave
        UpdateListChecked(list1Checked, clbList1)
        CreateGraph()
    End Sub
    Private Sub clbList2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbList2.Leave
        UpdateListChecked(list2Checked, clbList2)
        CreateGraph()
    End Sub
    Private Sub clbList3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbList3.Leave
        UpdateListChecked(list3Checked, clbList3)
        CreateGraph()
    End Sub
    ''' <summary>
    ''' listChecked is passed ByVal, but an array is a reference, so the caller's flags change.
    ''' Every flag is cleared first so that unchecked items end up False, then each checked index is
    ''' set, and finally the box is hidden.
    ''' </summary>
    Private Sub UpdateListChecked(ByVal listChecked As Boolean(), ByRef clbList As CheckedListBox)
        Dim j As Integer
        For j = 0 To listChecked.Length - 1
            listChecked(j) = False
        Next
        For Each j In clbList.CheckedIndices
            listChecked(j) = True
        Next
        clbList.Visible = False
    End Sub
    ''' <summary>
    ''' Items are removed from the end backwards, so a removal never shifts an index still waiting
    ''' to be removed. Each entry is then added as a two-digit index plus its name, so 3 and "A"
    ''' give "03. A"; listChecked must be at least as long as list.
    ''' </summary>
    Public Sub initializeclbList(ByRef list As String(), ByVal listChecked As Boolean(), ByRef clbList As CheckedListBox)
        With clbList
            Dim i As Integer
            .Visible = True
            i = .Items.Count
            For i = i - 1 To 0 Step -1
                .Items.RemoveAt(i)
            Next
            For i = 0 To list.Length - 1
                .Items.Add(i.ToString.PadLeft(2, "0"c) & ". " & list(i))
                If listChecked(i) = True Then
                    .SetItemChecked(i, True)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' In move or delete mode, finds the point nearest the press by straight-line distance in data
    ''' units over all D1 × D2 curves, ignoring the list filters, and records its indices. Because
    ''' distance is measured in data units, an axis with a much larger span dominates the choice.
    ''' </summary>
    Private Sub ZedGraphControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZedGraphControl1.MouseDown
        xMouseDown = e.X
        yMouseDown = e.Y
        Dim i, j, k As Integer
        Dim h As Double
        Dim pointVisual As PointF
        Dim xValueMin, yValueMin, hminIJ As Double
        If moveAPoint = 1 Or deleteAPoint = 1 Then
            ' Both calls convert the same pixel, and each call also refreshes the shared range and
            ' chart-bound fields.
            xValueMin = Me.visualToPhysical(xMouseDown, yMouseDown).X
            yValueMin = Me.visualToPhysical(xMouseDown, yMouseDown).Y
            hminIJ = 100000000000.0
            For i = 0 To intD1 - 1

                For j = 0 To intD2 - 1

                    For k = 0 To Length(i, j) - 1
                        h = Math.Sqrt((xValueMin - xValue(i, j, k)) ^ 2 + (yValueMin - yValue(i, j, k)) ^ 2)
                        If h < hminIJ Then
                            hminIJ = h
                            i1Min = i
                            i2Min = j
                            Lmin = i1Min * intD2 + i2Min
                            i3Min = k
                        End If
                    Next
                Next
            Next

        End If
        ' This runs in every mode; when no search was made on this press, it uses the indices from
        ' the last search.
        pointVisual = Me.physicalToVisual(xValue(i1Min, i2Min, i3Min), yValue(i1Min, i2Min, i3Min))
        ' An armed mode is promoted to 2 only when the press is within 25 pixels of that point on
        ' both axes, so a press away from it leaves the mode armed.
        If Math.Abs(xMouseDown - pointVisual.X) < 25 And Math.Abs(yMouseDown - pointVisual.Y) < 25 Then
            If moveAPoint = 1 Then
                moveAPoint = 2
            End If
            If deleteAPoint = 1 Then
                deleteAPoint = 2
            End If
        End If
    End Sub

    ''' <summary>
    ''' Completes a delete or an add at the release point; delete is checked first, so it wins when
    ''' both modes are set.
    ''' </summary>
    Private Sub ZedGraphControl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZedGraphControl1.MouseUp
        xMouseUp = e.X
        yMouseUp = e.Y
        Dim i As Integer
        Dim xVisual, yVisual As Double

        If deleteAPoint >= 2 Then

            Dim pointVisual As Point = Me.physicalToVisual(xValue(i1Min, i2Min, i3Min), yValue(i1Min, i2Min, i3Min))
            xVisual = pointVisual.X
            yVisual = pointVisual.Y
            ' The release must also fall within 25 pixels of the chosen point, so dragging away
            ' abandons the delete and leaves deleteAPoint at 2.
            If Math.Abs(xMouseUp - xVisual) < 25 And Math.Abs(yMouseUp - yVisual) < 25 And i3Min <= Length(i1Min, i2Min) - 1 Then
                ' Later points shift down by one: with Length 5 and i3Min 2, Length becomes 4 and
                ' entries 3 and 4 move to 2 and 3.
                Length(i1Min, i2Min) = Length(i1Min, i2Min) - 1

                For i = i3Min To Length(i1Min, i2Min) - 1
                    xValue(i1Min, i2Min, i) = xValue(i1Min, i2Min, i + 1)
                    yValue(i1Min, i2Min, i) = yValue(i1Min, i2Min, i + 1)
                Next i

                strXValue = ""
                strYValue = ""
                For i = 0 To Length(i1Min, i2Min) - 1
                    strXValue = strXValue & xValue(i1Min, i2Min, i) & ","
                    strYValue = strYValue & yValue(i1Min, i2Min, i) & ","
                Next

                deleteAPoint = 0

            Else
            End If
        ElseIf addAPoint >= 1 Then
            ' An add counts only inside the chart rectangle stored by the last conversion, and the
            ' new point goes into the curve chosen by the last MouseDown search.
            If xMouseUp >= chartLeft And xMouseUp <= chartRight And yMouseUp <= chartBottom And yMouseUp >= chartTop Then
                Dim newPointPhysical As PointF = Me.visualToPhysical(xMouseUp, yMouseUp)
                ' The default position is the end of the curve, used when no point has an x at or
                ' beyond the new one.
                Dim add_loc As Integer = Length(i1Min, i2Min)

                ' Keeps x in order by inserting before the first point whose x is at least the new
                ' x: for x values 1, 3 and 5 and a new x of 4, add_loc is 2.
                For i = 0 To Length(i1Min, i2Min) - 1
                    If xValue(i1Min, i2Min, i) >= newPointPhysical.X Then
                        add_loc = i
                        Exit For
                    End If
                Next

                Length(i1Min, i2Min) += 1

                ' ReDim Preserve may change only the last dimension, which is the one grown here,
                ' so the first two stay at D1 and D2.
                If Length(i1Min, i2Min) > xValue.GetLength(2) Then
                    ReDim Preserve xValue(intD1 - 1, intD2 - 1, Length(i1Min, i2Min) - 1)
                    ReDim Preserve yValue(intD1 - 1, intD2 - 1, Length(i1Min, i2Min) - 1)
                End If

                ' Shifting from the end overwrites nothing. Continuing the example, Length is 4,
                ' index 2 moves to 3 and 4 goes into index 2, giving 1, 3, 4, 5.
                For i = (Length(i1Min, i2Min) - 1) To (add_loc + 1) Step -1
                    xValue(i1Min, i2Min, i) = xValue(i1Min, i2Min, (i - 1))
                    yValue(i1Min, i2Min, i) = yValue(i1Min, i2Min, (i - 1))
                Next i

                xValue(i1Min, i2Min, add_loc) = newPointPhysical.X
                yValue(i1Min, i2Min, add_loc) = newPointPhysical.Y


                strXValue = ""
                strYValue = ""
                For i = 0 To Length(i1Min, i2Min) - 1
                    strXValue = strXValue & xValue(i1Min, i2Min, i) & ","
                    strYValue = strYValue & yValue(i1Min, i2Min, i) & ","
                Next
                strXValue = strXValue.TrimEnd(","c)
                strYValue = strYValue.TrimEnd(","c)

                addAPoint = 0
            End If
        End If

        ' Every release lowers moveAPoint by one, so a drag in state 2 ends in state 1 and the
        ' next drag needs a fresh press near a point.
        moveAPoint = moveAPoint - 1
        Me.ZedGraphControl1.Refresh()

    End Sub

    ''' <summary>
    ''' Only while a move is in state 2, each mouse move puts the chosen point at the cursor's data
    ''' coordinates.
    ''' </summary>
    Private Sub ZedGraphControl1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZedGraphControl1.MouseMove
        xMouseMove = e.X
        yMouseMove = e.Y
        If moveAPoint < 2 Then

            Exit Sub

        End If
        Dim i As Integer
        Dim xValuePhysical, yValuePhysical As Double
        Dim pointPhysical As PointF = visualToPhysical(xMouseMove, yMouseMove)
        xValuePhysical = pointPhysical.X
        yValuePhysical = pointPhysical.Y

        xValue(i1Min, i2Min, i3Min) = xValuePhysical
        yValue(i1Min, i2Min, i3Min) = yValuePhysical

        strXValue = ""
        strYValue = ""
        For i = 0 To Length(i1Min, i2Min) - 1
            strXValue = strXValue & xValue(i1Min, i2Min, i) & ","
            strYValue = strYValue & yValue(i1Min, i2Min, i) & ","
        Next
        Me.ZedGraphControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Arms delete and turns move off; addAPoint keeps its value.
    ''' </summary>
    Private Sub DeleteAPointToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.deleteAPoint = 1
        Me.moveAPoint = 0

    End Sub

    ''' <summary>
    ''' Arms add and turns move and delete off, so MouseUp reaches the add branch.
    ''' </summary>
    Private Sub AddAPointToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.deleteAPoint = 0
        Me.moveAPoint = 0
        Me.addAPoint = 1
    End Sub

    ''' <summary>
    ''' Arms move and turns delete off, so MouseUp does not treat the drag as a delete.
    ''' </summary>
    Private Sub MoveAPointToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.moveAPoint = 1
        Me.deleteAPoint = 0
    End Sub

    ''' <summary>
    ''' Cancel or an empty entry returns with no change. Val reads the leading number, so text
    ''' without one gives 0; that width is applied at once, and CreateGraph later resets any width
    ''' below 0.1 to 2.0.
    ''' </summary>
    Private Sub SetLineWidthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetLineWidthToolStripMenuItem.Click
        Dim strInput As String = InputBox("Input line width:", "FORMAT", CStr(dbLineWidth))
        If strInput = "" Then
            Exit Sub
        End If
        dbLineWidth = Val(strInput)
        Dim aCurve As LineItem
        For Each aCurve In myPane.CurveList

            aCurve.Line.Width = Me.dbLineWidth
        Next

        Me.ZedGraphControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Follows the same rules as line width; CreateGraph resets any size below 1.0 to 5.0.
    ''' </summary>
    Private Sub SetSymbolSizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetSymbolSizeToolStripMenuItem.Click
        Dim strInput As String = InputBox("Input Symbol Size:", "FORMAT", CStr(dbSymbolSize))
        If strInput = "" Then
            Exit Sub
        End If
        dbSymbolSize = Val(strInput)
        Dim aCurve As LineItem
        For Each aCurve In myPane.CurveList

            aCurve.Symbol.Size = Me.dbSymbolSize
        Next
        Me.ZedGraphControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Arrow and numeric-pad keys move one bound of an axis, and Ctrl moves the maximum instead of
    ''' the minimum. On a log axis the bound is halved or doubled; on a linear axis it moves by a
    ''' fiftieth of the current span, so a range of 0 to 100 with Left gives a minimum of -2.
    ''' </summary>
    Private Sub fmplot_Keyup(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If bnXlog Then
            If (e.KeyCode = Keys.NumPad4 Or e.KeyCode = Keys.Left) And Not (e.Control) Then
                myPane.XAxis.Scale.Min = myPane.XAxis.Scale.Min / 2.0
            ElseIf (e.KeyCode = Keys.NumPad6 Or e.KeyCode = Keys.Right) And Not (e.Control) Then
                myPane.XAxis.Scale.Min = myPane.XAxis.Scale.Min * 2.0
            ElseIf (e.KeyCode = Keys.NumPad4 Or e.KeyCode = Keys.Left) And (e.Control) Then
                myPane.XAxis.Scale.Max = myPane.XAxis.Scale.Max / 2.0
            ElseIf (e.KeyCode = Keys.NumPad6 Or e.KeyCode = Keys.Right) And (e.Control) Then
                myPane.XAxis.Scale.Max = myPane.XAxis.Scale.Max * 2.0
            End If
        Else
            ' The span is kept in a field so the mouse wheel can reuse the same step.
            dx = myPane.XAxis.Scale.Max - myPane.XAxis.Scale.Min
            If (e.KeyCode = Keys.NumPad4 Or e.KeyCode = Keys.Left) And Not (e.Control) Then
                myPane.XAxis.Scale.Min = myPane.XAxis.Scale.Min - dx / 50.0
            ElseIf (e.KeyCode = Keys.NumPad6 Or e.KeyCode = Keys.Right) And Not (e.Control) Then
                myPane.XAxis.Scale.Min = myPane.XAxis.Scale.Min + dx / 50.0
            ElseIf (e.KeyCode = Keys.NumPad4 Or e.KeyCode = Keys.Left) And (e.Control) Then
                myPane.XAxis.Scale.Max = myPane.XAxis.Scale.Max - dx / 50.0
            ElseIf (e.KeyCode = Keys.NumPad6 Or e.KeyCode = Keys.Right) And (e.Control) Then
                myPane.XAxis.Scale.Max = myPane.XAxis.Scale.Max + dx / 50.0
            End If
        End If

        If Me.bnYlog Then
            If (e.KeyCode = Keys.NumPad2 Or e.KeyCode = Keys.Down) And Not (e.Control) Then
                myPane.YAxis.Scale.Min = myPane.YAxis.Scale.Min / 2.0
            ElseIf (e.KeyCode = Keys.NumPad8 Or e.KeyCode = Keys.Up) And Not (e.Control) Then
                myPane.YAxis.Scale.Min = myPane.YAxis.Scale.Min * 2.0
            ElseIf (e.KeyCode = Keys.NumPad2 Or e.KeyCode = Keys.Down) And (e.Control) Then
                myPane.YAxis.Scale.Max = myPane.YAxis.Scale.Max / 2.0
            ElseIf (e.KeyCode = Keys.NumPad8 Or e.KeyCode = Keys.Up) And (e.Control) Then
                myPane.YAxis.Scale.Max = myPane.YAxis.Scale.Max * 2.0
            End If
        Else
            dy = myPane.YAxis.Scale.Max - myPane.YAxis.Scale.Min
            If (e.KeyCode = Keys.NumPad2 Or e.KeyCode = Keys.Down) And Not (e.Control) Then
                myPane.YAxis.Scale.Min = myPane.YAxis.Scale.Min - dy / 50.0
            ElseIf (e.KeyCode = Keys.NumPad8 Or e.KeyCode = Keys.Up) And Not (e.Control) Then
                myPane.YAxis.Scale.Min = myPane.YAxis.Scale.Min + dy / 50.0
            ElseIf (e.KeyCode = Keys.NumPad2 Or e.KeyCode = Keys.Down) And (e.Control) Then
                myPane.YAxis.Scale.Max = myPane.YAxis.Scale.Max - dy / 50.0
            ElseIf (e.KeyCode = Keys.NumPad8 Or e.KeyCode = Keys.Up) And (e.Control) Then
                myPane.YAxis.Scale.Max = myPane.YAxis.Scale.Max + dy / 50.0
            End If
        End If
        Me.ZedGraphControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Zooms both axes by moving each bound a fiftieth of dx and dy, narrowing the view on wheel up
    ''' and widening it on wheel down. Those spans are the ones saved by the last linear-mode KeyUp;
    ''' before any such key they are 0, and the scales stay the same.
    ''' </summary>
    Private Sub fmPlot_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If e.Delta > 0 Then
            myPane.XAxis.Scale.Min = myPane.XAxis.Scale.Min + dx / 50.0
            myPane.YAxis.Scale.Min = myPane.YAxis.Scale.Min + dy / 50.0

            myPane.XAxis.Scale.Max = myPane.XAxis.Scale.Max - dx / 50.0
            myPane.YAxis.Scale.Max = myPane.YAxis.Scale.Max - dy / 50.0
        Else
            myPane.XAxis.Scale.Min = myPane.XAxis.Scale.Min - dx / 50.0
            myPane.YAxis.Scale.Min = myPane.YAxis.Scale.Min - dy / 50.0

            myPane.XAxis.Scale.Max = myPane.XAxis.Scale.Max + dx / 50.0
            myPane.YAxis.Scale.Max = myPane.YAxis.Scale.Max + dy / 50.0
        End If

        Me.ZedGraphControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Cancel or empty input leaves the scale unchanged. CInt rounds the parsed number to a whole
    ''' value with halves going to even, so 2.5 becomes 2. The value is refused when it equals xMin
    ''' or exceeds xMax, as those fields were last stored.
    ''' </summary>
    Private Sub SetMinXCoordinateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetMinXCoordinateToolStripMenuItem.Click
        Dim Xaxis_value As String = InputBox("Please minimum x coordinate:", "FORMAT", CStr(xMin))

        If Xaxis_value = "" Then
            Exit Sub
        End If

        Dim Xaxis_min_value As Integer = CInt(Val(Xaxis_value))
        If Not (Xaxis_min_value = xMin Or Xaxis_min_value > xMax) Then
            xMin = Xaxis_min_value
            myPane.XAxis.Scale.Min = xMin
        End If

        Me.ZedGraphControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Follows the same rules as the minimum X item, refusing a value equal to xMax or below xMin.
    ''' </summary>
    Private Sub SetMaxXCoordinateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetMaxXCoordinateToolStripMenuItem.Click
        Dim Xaxis_value As String = InputBox("Please maximum x coordinate:", "FORMAT", CStr(xMax))

        If Xaxis_value = "" Then
            Exit Sub
        End If

        Dim Xaxis_max_value As Integer = CInt(Val(Xaxis_value))
        If Not (Xaxis_max_value = xMax Or Xaxis_max_value < xMin) Then
            xMax = Xaxis_max_value
            myPane.XAxis.Scale.Max = xMax
        End If
        Me.ZedGraphControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Follows the same rules, refusing a value equal to yMin or above yMax.
    ''' </summary>
    Private Sub SetMinYCoordinateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetMinYCoordinateToolStripMenuItem.Click
        Dim Yaxis_value As String = InputBox("Please minimum y coordinate:", "FORMAT", CStr(yMin))

        If Yaxis_value = "" Then
            Exit Sub
        End If

        Dim Yaxis_min_value As Integer = CInt(Val(Yaxis_value))
        If Not (Yaxis_min_value = yMin Or Yaxis_min_value > Me.yMax) Then
            yMin = Yaxis_min_value
            myPane.YAxis.Scale.Min = Me.yMin
        End If
        Me.ZedGraphControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Follows the same rules, refusing a value equal to yMax or below yMin.
    ''' </summary>
    Private Sub SetMaxYCoordinateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetMaxYCoordinateToolStripMenuItem.Click
        Dim Yaxis_value As String = InputBox("Please maximum y coordinate:", "FORMAT", CStr(yMax))

        If Yaxis_value = "" Then
            Exit Sub
        End If

        Dim Yaxis_max_value As Integer = CInt(Val(Yaxis_value))
        If Not (Yaxis_max_value = yMax Or Yaxis_max_value < yMin) Then
            yMax = Yaxis_max_value
            myPane.YAxis.Scale.Max = Me.yMax
        End If


        Me.ZedGraphControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Maps a pixel linearly to data coordinates across the chart rectangle, flipping Y because
    ''' pixel rows grow downward. With chart left 100, right 500 and an x range of 0 to 40, pixel x
    ''' 300 gives 20; with top 50, bottom 450 and a y range of 0 to 8, pixel y 150 gives 6. The map
    ''' stays linear even when an axis uses a log scale.
    ''' </summary>
    Private Function visualToPhysical(ByVal xVisual As Integer, ByVal yVisual As Integer) As PointF
        Dim pointReturn As PointF = New PointF
        xMax = myPane.XAxis.Scale.Max
        xMin = myPane.XAxis.Scale.Min
        yMax = myPane.YAxis.Scale.Max
        yMin = myPane.YAxis.Scale.Min
        chartLeft = myPane.Chart.Rect.Left
        chartRight = myPane.Chart.Rect.Right
        chartTop = myPane.Chart.Rect.Top
        chartBottom = myPane.Chart.Rect.Bottom
        pointReturn.X = xMin + (xMax - xMin) / (chartRight - chartLeft) * (xVisual - chartLeft)
        pointReturn.Y = yMax - (yMax - yMin) / (chartBottom - chartTop) * (yVisual - chartTop)
        Return pointReturn
    End Function
    ''' <summary>
    ''' Inverse of visualToPhysical with the same side effects on the shared fields, rounded to
    ''' whole pixels; with the numbers above, data (20, 6) gives pixel (300, 150).
    ''' </summary>
    Private Function physicalToVisual(ByVal xPhysical As Double, ByVal yPhysical As Double) As Point
        Dim pointReturn As Point = New Point
        xMax = myPane.XAxis.Scale.Max
        xMin = myPane.XAxis.Scale.Min
        yMax = myPane.YAxis.Scale.Max
        yMin = myPane.YAxis.Scale.Min
        chartLeft = myPane.Chart.Rect.Left
        chartRight = myPane.Chart.Rect.Right
        chartTop = myPane.Chart.Rect.Top
        chartBottom = myPane.Chart.Rect.Bottom
        pointReturn.X = chartLeft + (xPhysical - xMin) * (chartRight - chartLeft) / (xMax - xMin)
        pointReturn.Y = chartTop + (yMax - yPhysical) * (chartBottom - chartTop) / (yMax - yMin)
        Return pointReturn
    End Function
    ''' <summary>
    ''' Copies the form's client-area pixels into a new bitmap of the same size with BitBlt between
    ''' two device contexts. The copy is placed 90 pixels higher, so the top 90 rows of the form
    ''' fall outside the bitmap. Both HDCs are released before their Graphics objects are disposed,
    ''' and the caller owns the returned bitmap.
    ''' </summary>
    Public Function CaptureForm() As Bitmap
        Dim formGraphics As Graphics = Me.CreateGraphics()
        Dim captureBitmap As Bitmap = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height, formGraphics)
        Dim captureGraphics As Graphics = Graphics.FromImage(captureBitmap)
        Dim hdcFrom As IntPtr = formGraphics.GetHdc()
        Dim hdcto As IntPtr = captureGraphics.GetHdc()
        BitBlt(hdcto, 0, -100 + 10, Me.ClientRectangle.Width, Me.ClientRectangle.Height, hdcFrom, 0, 0, 13369376)
        formGraphics.ReleaseHdc(hdcFrom)
        captureGraphics.ReleaseHdc(hdcto)
        formGraphics.Dispose()
        captureGraphics.Dispose()
        Return captureBitmap
    End Function

    ''' <summary>
    ''' Draws the bitmap captured before printing at the top-left margin, unscaled, on a single
    ''' page. img must be set before Print is called, as both print menu items do. The document
    ''' stays the same, so one shown in Print Preview keeps this handler when printed from there.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim leftMargin As Integer = e.MarginBounds.X
        Dim topMargin As Integer = e.MarginBounds.Y

        Me.PrintDocument1.DefaultPageSettings = Me.psd.PageSettings
        Me.PrintDocument1.PrinterSettings = Me.psd.PrinterSettings

        e.Graphics.DrawImage(Me.img, leftMargin, topMargin)
        e.HasMorePages = False
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Dim printPreviewDialog1 As New PrintPreviewDialog()
        ' Mono's preview leaves its own controller on the document; Print needs the one it had.
        Dim controller As PrintController = Me.PrintDocument1.PrintController
        ' The capture is taken before the dialog opens, because PrintPage draws whatever img
        ' holds.
        Me.img = Me.CaptureForm

        printPreviewDialog1.Document = Me.PrintDocument1
        Dim previewed As DialogResult = printPreviewDialog1.ShowDialog()
        Me.PrintDocument1.PrintController = controller
        If (previewed = DialogResult.OK) Then
            Me.PrintDocument1.Print()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The dialog starts from the document's printer settings. On OK the choice is also copied to
    ''' psd, because PrintPage copies psd's settings back onto the document.
    ''' </summary>
    Private Sub PrintToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem1.Click
        Dim printDialog1 As New PrintDialog()
        Me.img = CaptureForm()
        With printDialog1
            .PrinterSettings = Me.PrintDocument1.PrinterSettings
        End With
        If (printDialog1.ShowDialog() = DialogResult.OK) Then
            Me.psd.PrinterSettings = printDialog1.PrinterSettings
            Me.PrintDocument1.PrinterSettings = printDialog1.PrinterSettings
            Me.PrintDocument1.Print()
        Else
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Seeds the dialog with the document's current settings, so Cancel leaves both unchanged and
    ''' OK copies the edited settings back to the document.
    ''' </summary>
    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click
        With Me.psd
            .Document = Me.PrintDocument1
            .PageSettings = Me.PrintDocument1.DefaultPageSettings
            .PrinterSettings = Me.PrintDocument1.PrinterSettings
        End With
        If (psd.ShowDialog() = DialogResult.OK) Then
            Me.PrintDocument1.DefaultPageSettings = psd.PageSettings
            Me.PrintDocument1.PrinterSettings = psd.PrinterSettings
        End If
    End Sub

    ''' <summary>
    ''' Saves a capture of the form in the format that matches the file extension. The extension is
    ''' the text from the last dot, matched only against the spellings listed, so any other, for
    ''' example .png, keeps the Gif default.
    ''' </summary>
    Private Sub ExportFigureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportFigureToolStripMenuItem.Click
        Me.SaveFileDialog1.Filter = "All Image Formats(*.gif,*.bmp,*.jpg,*.wmf)|*.gif|Graphic Interchange Format(*.GIF)|*.gif|Windows Bitmap(*.BMP)|*.bmp|JPEG File Interchange Format (*.jpg,*.jpeg)|*.jpg"
        Dim FileName As String
        Dim img As Bitmap = Me.CaptureForm
        ' A cancelled dialog keeps its last file name, so only OK names the file.
        If Me.SaveFileDialog1.ShowDialog() = DialogResult.OK Then FileName = Me.SaveFileDialog1.FileName Else FileName = ""
        If Not FileName = "" Then
            Dim strExt As String
            strExt = FileName.Substring(FileName.LastIndexOf("."), FileName.Length - FileName.LastIndexOf("."))
            Dim iFormat As ImageFormat = ImageFormat.Gif
            Select Case strExt
                Case ".GIF", ".gif"
                    iFormat = ImageFormat.Gif
                Case ".Jpeg", ".JPEG", ".jpg", ".JPG"
                    iFormat = ImageFormat.Jpeg
                Case ".bmp", ".BMP"
                    iFormat = ImageFormat.Bmp
                Case ".Wmf", ".wmf"
                    iFormat = ImageFormat.Wmf
            End Select
            img.Save(FileName, iFormat)

        End If
        ' The capture is disposed whether or not a file was saved.
        img.Dispose()
    End Sub

    ''' <summary>
    ''' Toggles a log scale on X. The menu text names the mode the next click would switch to, and
    ''' CreateGraph reapplies the scale type and range.
    ''' </summary>
    Private Sub MenuXlog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuXlog.Click
        Me.bnXlog = Not (Me.bnXlog)
        If Me.bnXlog Then
            Me.MenuXlog.Text = "Use Linear X"
        Else
            Me.MenuXlog.Text = "Use Log X  "
        End If
        Call Me.CreateGraph()
    End Sub

    ''' <summary>
    ''' Applies the same toggle to the Y axis.
    ''' </summary>
    Private Sub MenuYlog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuYlog.Click
        Me.bnYlog = Not (Me.bnYlog)

        If Me.bnYlog Then
            Me.MenuYlog.Text = "Use Linear Y"
        Else
            Me.MenuYlog.Text = "Use Log Y  "
        End If
        Call Me.CreateGraph()

    End Sub

    Private Sub ZedGraphControl1_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZedGraphControl1.Click


    End Sub

    Private Sub ZedGraphControl1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZedGraphControl1.Load

    End Sub

End Class
