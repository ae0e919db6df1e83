Option Strict Off
Imports VB = Microsoft.VisualBasic
Module Functions_mod

    Public Function diam(ByVal nf As Integer, ByVal pp() As Double, _
        ByVal ppd As Double, ByVal dru() As Double, ByVal drl() As Double) As Double

        'DIAM FINDS A REPRESENTATIVE DIAMETER FOR A DISCRETE
        'DISTRIBUTION FROM THE DISCRETE DISTRIBUTION DATA,
        'ASSUMING THE PERCENT FINER IS LOG LINEAR ON ARITHMIETIC
        'SCALE

        'NOTES
        '   THE SIZE-RANGES MUST BE DEFINED AS
        '       d(i-1)<D<=d(i)       i=1,nf
        '       WHERE d(0)=dmin IS THE LOWER LIMIT OF THE
        '       SMALLEST SIZE RANGE
        '
        'ON INPUT:
        'nf     = number of size fractions
        'pp     = size fractions in order, sum(pp(i),i=1,nf)=1
        'ppd    = representative fraction, 0.<ppd<1.0
        'dru    = size range upper limit, dru(i-1)<D<=dru(i)
        'drl    = size range lower limit,dru(i-1)<-D<=dru(i)

        'DECLARATIONS

        Dim ppsum As Double
        Dim i As Integer
        Dim z As Double
        Dim dtemp As Double
        Dim j As Integer


        'INITIALIZE SUMS
        ppsum = 0.0

        'CHECK FOR ERROR
        If (ppd > 1.0) Then
            ' A ppd above 1.0 can never be met by the cumulative sum. The message is shown and a
            ' result is still returned, with z = 0.5 on the last size range.
            MsgBox("Error in diam: improper representative diameter")
            j = nf - 1   'not defined
            z = 0.5
        Else
            'LOOP OVER THE SIZE FRACTIONS
            'TO FIND THE RANGE CONTAINING ppd

            ' When round-off keeps the sum just below ppd, the upper limit of the last range is
            ' returned (z = 0).
            j = nf - 1
            For i = 0 To nf - 1
                ppsum = ppsum + pp(i)
                If (ppsum >= ppd) Then
                    If (pp(i) > 0.0) Then
                        ' z is the part of fraction i that lies above ppd. The diameter is then
                        ' interpolated on log scale between drl and dru. Example: drl = 1, dru =
                        ' 2, pp(i) = 0.4 and 0.3 finer below, with ppd = 0.5, give ppsum = 0.7, z
                        ' = 0.5 and diam = sqrt(2) = 1.414.
                        z = (ppsum - ppd) / pp(i)
                        ' The clamp keeps round-off in ppsum from pushing the result outside the
                        ' size range.
                        z = Math.Max(Math.Min(1.0, z), 0.0)
                    Else
                        ' An empty fraction can only be reached when the sum already meets ppd, so
                        ' its lower limit is returned.
                        z = 1.0
                    End If
                    j = i
                    Exit For
                End If
            Next i      'next, do not exit loop, go to next i

        End If

        dtemp = z * Math.Log(drl(j)) + (1.0 - z) * Math.Log(dru(j))
        diam = Math.Exp(dtemp)
        Exit Function   'return

    End Function

    Public Function find_geo_mean(ByVal nf As Integer, ByVal d() As Double, ByVal p() As Double) As Double

        'FIND_geo_mean finds the geometric mean (exp of the mean
        'of the natural log of the diameters) of the given size
        'distribution.

        'nf = number of sizes in gradation
        'd = diameters of gradation in ascending order
        'p = fraction of gradation at diameter<d(i)

        Dim temp As Double
        Dim i As Integer

        Try

            'INITIALIZE SUMS
            temp = 0.0

            'LOOP OVER THE SIZE FRACTIONS
            For i = 0 To nf - 1
                ' The weights are not normalised, so p should sum to 1. Example: d = 1 and 4 with
                ' p = 0.5 each gives exp(0.5*ln 4) = 2. A zero diameter gives -Infinity rather
                ' than an exception, so the Catch does not see it.
                temp = temp + Math.Log(d(i)) * p(i)
            Next i

            find_geo_mean = Math.Exp(temp)
            Exit Function   'return

        Catch ex As Exception
            find_geo_mean = 0.0
            MsgBox("error find_sig_g.")
        Finally
            'nothing
        End Try


    End Function

    Public Function find_sig_g(ByVal nf As Integer, ByVal d() As Double, ByVal p() As Double, ByVal dmean As Double) As Double

        'FIND_SIG_G finds the geometric stand. deviation of the given size distribution

        'nf = number of sizes in gradation
        'd = diameters of gradation in ascending order
        'p = fraction of gradation at diameter<d(i)

        Dim temp As Double
        Dim i As Integer

        Try

            'INITIALIZE SUMS
            temp = 0.0

            For i = 0 To nf - 1
                ' 0.69314718056 is ln 2, so each term is log2(d/dmean) squared, weighted by p; the
                ' square root below gives the deviation in log2 units. Example: half at dmean/4 and
                ' half at 4*dmean gives 2.
                temp = temp + (Math.Log(d(i) / dmean) / 0.69314718056) ^ 2 * p(i)
            Next i

            find_sig_g = Math.Sqrt(temp)

        Catch ex As Exception
            find_sig_g = 0.0
            MsgBox("error find_sig_g.")
        Finally
            'nothing
        End Try

    End Function

    Public Sub water_properties(ByVal temperature As Double, ByVal metric As Boolean, _
            ByRef viscosity As Double, ByRef water_density As Double)

        '   WATER_PROPERTIES computes the kinematic viscosity, and fresh water density
        '   for the give temperature

        '   NOTES
        '   1.  Density is only approximately correct and has unit weight = 1.0 at 39 deg F
        '   2.  Not corrected for atmospheric pressure or variable air content

        'INPUTS:
        'temperature = temperature in degrees F or C
        'metric = true, if dimensions are MKS
        '         false, if dimensions are FPS

        'OUTPUT:
        'viscosity     =  kinematic viscosity (m^2/sec or ft^2/sec)
        'water_density =  density of water (kg/m^3 or slugs/ft^3)

        Dim gg As Double
        Dim tmp As Double
        Dim tc As Double

        'SET CONSTANTS
        If (metric = True) Then
            gg = 9.8
        Else
            gg = 32.174
        End If

        'CONVERT TEMPERATURE TO CELCIUS
        tc = temperature
        If (metric = False) Then
            tc = (tc - 32.0) * 5.0 / 9.0
        End If

        'COMPUTE VISCOSITY and water density
        viscosity = 0.000001792 / (1.0 + 0.0337 * tc + 0.000221 * tc * tc)
        If (metric = False) Then viscosity = viscosity * 10.758

        water_density = 999.842594 + 0.06793952 * tc _
                    - 0.00909529 * tc * tc _
                    + 0.0001001685 * (tc ^ 3) _
                    - 0.000001120083 * (tc ^ 4) _
                    + 0.000000006536332 * (tc ^ 5)

        If (metric = False) Then
            ' 0.06243 turns kg/m^3 into lb/ft^3, and dividing by gg gives slugs/ft^3. Example:
            ' 999.84 * 0.06243 / 32.174 = 1.940.
            water_density = water_density * 0.06243 / gg
        End If

    End Sub
    Public Sub fallvel(ByVal nf As Integer, ByVal x() As Double, ByVal d() As Double, _
            ByVal temperature As Double, ByVal metric As Boolean, ByVal lprn As Integer, _
            ByRef fv() As Double)

        'FALLVEL computes the settling velocity of natural sediment grains

        'NOTES
        '   1.  Stokes equation is used for very small diameter grains
        '   2.  Fractal model dimensions of rough spheres is utilized
        '   3.  For sand-size and greater grains, a universal curve is
        '       realized by interpolation of a matrix

        'On INPUT:
        'nf = number of size fractions
        'x()     = sediment sizes (mm)
        'd()     = equivalent sediment diameter (m or ft, the units of gg)
        'temperature = temperature in degrees F or C
        'metric  = true, if dimensions are MKS
        '          false, if dimensions are FPS
        'lprn    = level of print (0 = none,> 0 = max)

        'On OUTPUT:
        'fv(*)   = settling velocity of sediment grain (m/sec or ft/sec)

        'Declarations
        Dim i As Integer
        Dim gg As Double
        Dim tc As Double

        If (lprn >= 1) Then
            MsgBox("entry FALLVEL")
        End If

        'Convert english units to metric
        If (metric = True) Then
            gg = 9.8
        Else
            gg = 32.174
        End If

        'Convert temperature in degree F to C
        tc = temperature
        If (metric = False) Then
            tc = (tc - 32.0) * 5.0 / 9.0
        End If

        'Loop over grain sizes
        For i = 0 To nf - 1

            ' Grains finer than 0.0625 mm get a fixed 0.002, whatever the temperature or unit
            ' system.
            If (x(i) < 0.0625) Then 'Stokes equation is used for very small diameter grains
                fv(i) = 0.002

            ElseIf (x(i) > 10.0) Then  'drag coefficient is constant for large grains
                ' This branch uses d(i), not x(i), and its units follow gg.
                fv(i) = 1.1 * Math.Sqrt(1.65 * gg * d(i))

            Else    'for sand-size diameter and larger, use the universal curves
                ' The table value is scaled by 0.01 to give m/sec. The 3.28 factor turns m/sec
                ' into ft/sec. tc is always passed in Celsius.
                fv(i) = fallv(x(i), tc) * 0.01
                If (metric = False) Then fv(i) = fv(i) * 3.28
            End If

        Next i

        If (lprn >= 1) Then
            MsgBox("exit FALLVEL")
        End If

    End Sub
    Public Function fallv(ByVal xx As Double, ByVal trc As Double) As Double


        '       FUNCTION USED BY FALLVEL
        ' COMPUTES THE DIMENSIONLESS GRAIN SETTLING
        ' IN METRIC UNITS (MKS).  FOR ENGLISH UNITS, MULTIPLY BY FACTOR 3.28
        '
        'NOTES
        '  1.  A MATRIX IS USED TO IMPLEMENT THE UNIVERSAL CURVE
        '      FOR 0.1<CS<10.
        '  2.  LINEAR INTERPOLATION IS USED FOR INTERMEDIATE DIAMETERS
        '      AND TEMPERATURES
        '  3.  CLEMENT (1948): SIZE RANGE LOWER LIMIT = 0.1
        '      NEMENYI (1971): SIZE RANGE LOWER LIMIT = 1000.
        '
        'ON INPUT:
        'xx     = particle diameter (mm)
        'trc    = temperatur (deg Celsius)
        '
        'ON RETURN:
        'fallv  = settling velocity of grain sizes
        '         greater than 0.1cm (dimensionless)
        '
        'DECLARATIONS
        'internal fv - reduced velocity
        '         dd - log10(xx)
        '         i1 - lower temperature index
        '         i2 - upper temperature index
        '         i3 - general temperature index
        '         dl - log10(a(l1,1))
        '         du - log10(a(l+1,1))
        '         alpha - interpolation factor for diameter
        '         beta - interolation factor for temperature
        '         dv - intermediate value for fv

        Dim a(13, 5) As Double

        a(0, 0) = 0.004
        a(0, 1) = 0.002
        a(0, 2) = 0.003
        a(0, 3) = 0.005
        a(0, 4) = 0.007
        a(0, 5) = 0.009
        a(1, 0) = 0.03
        a(1, 1) = 0.069
        a(1, 2) = 0.099
        a(1, 3) = 0.129
        a(1, 4) = 0.164
        a(1, 5) = 0.194
        a(2, 0) = 0.06
        a(2, 1) = 0.24
        a(2, 2) = 0.32
        a(2, 3) = 0.4
        a(2, 4) = 0.49
        a(2, 5) = 0.57
        a(3, 0) = 0.1
        a(3, 1) = 0.6
        a(3, 2) = 0.76
        a(3, 3) = 0.92
        a(3, 4) = 1.1
        a(3, 5) = 1.26
        a(4, 0) = 0.2
        a(4, 1) = 1.8
        a(4, 2) = 2.2
        a(4, 3) = 2.5
        a(4, 4) = 2.85
        a(4, 5) = 3.2
        a(5, 0) = 0.4
        a(5, 1) = 4.6
        a(5, 2) = 5.3
        a(5, 3) = 5.8
        a(5, 4) = 6.3
        a(5, 5) = 6.7
        a(6, 0) = 0.8
        a(6, 1) = 9.5
        a(6, 2) = 10.5
        a(6, 3) = 11.0
        a(6, 4) = 11.6
        a(6, 5) = 12.0
        a(7, 0) = 1.5
        a(7, 1) = 16.1
        a(7, 2) = 16.9
        a(7, 3) = 17.5
        a(7, 4) = 17.9
        a(7, 5) = 18.1
        a(8, 0) = 2.0
        a(8, 1) = 19.9
        a(8, 2) = 20.3
        a(8, 3) = 20.7
        a(8, 4) = 21.1
        a(8, 5) = 21.5
        a(9, 0) = 3.0
        a(9, 1) = 25.3
        a(9, 2) = 25.6
        a(9, 3) = 25.9
        a(9, 4) = 26.2
        a(9, 5) = 26.5
        a(10, 0) = 7.0
        a(10, 1) = 39.5
        a(10, 2) = 39.5
        a(10, 3) = 39.5
        a(10, 4) = 39.5
        a(10, 5) = 39.5
        a(11, 0) = 8.0
        a(11, 1) = 41.5
        a(11, 2) = 41.5
        a(11, 3) = 41.5
        a(11, 4) = 41.5
        a(11, 5) = 41.5
        a(12, 0) = 9.0
        a(12, 1) = 43.5
        a(12, 2) = 43.5
        a(12, 3) = 43.5
        a(12, 4) = 43.5
        a(12, 5) = 43.5
        a(13, 0) = 10.0
        a(13, 1) = 45.0
        a(13, 2) = 45.0
        a(13, 3) = 45.0
        a(13, 4) = 45.0
        a(13, 5) = 45.0

        Dim fv(1) As Double
        Dim x1 As Double
        Dim x2 As Double
        Dim dd As Double
        Dim dl As Double
        Dim du As Double
        Dim i1 As Integer
        Dim i As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim alpha As Double
        Dim beta As Double
        Dim dv As Double

        ' Temperature columns 1 to 5 are 10 deg C apart, column k holding 10*(k-1) deg C. Example:
        ' trc = 25 gives x1 = 2.5, i2 = 3 and x2 = 0.5, so columns 3 and 4 are blended equally.
        x1 = trc / 10.0
        i2 = Fix(x1 + 1.0)
        x2 = x1 - i2 + 1.0

        '   Compute log base 10 of particle grain size
        dd = Math.Log10(xx)

        '       LOOK FOR LOWER DIAMETER INDEX

        If (xx < a(0, 0)) Then
            ' nvar = 0, so xx is not printed. When err_sub returns, the computation carries on.
            err_sub("fvel", "diameter too small", -1, 0, xx)
        End If

        If (trc > 50.0 Or trc < 1.0) Then
            err_sub("fvel", "temperature is not valid", -1, 0, xx)
        End If

        ' Column 0 holds diameters in ascending order. The downward search stops at the last row
        ' whose diameter does not exceed xx, below the top row so that row i1 + 1 exists; 10 mm
        ' then takes row 13 with alpha = 1.
        For i1 = 12 To 0 Step -1
            If (xx >= a(i1, 0)) Then Exit For
        Next i1

        ' Interpolation is linear in log10 of diameter and log10 of velocity. Example: xx = 0.3
        ' takes rows 4 and 5 (0.2 and 0.4 mm) with alpha = log10(1.5)/log10(2) = 0.585.
        dl = Math.Log10(a(i1, 0))
        du = Math.Log10(a(i1 + 1, 0))
        alpha = (dd - dl) / (du - dl)

        For i = 0 To 1

            i3 = i2 + i
            ' The clamp keeps trc up to 50 inside the table. At trc = 50, i2 = 6, both columns
            ' become 5 and x2 = 0, so the 40 deg C column is used unchanged.
            i3 = System.Math.Min(i3, 5)
            fv(i) = (1.0 - alpha) * Math.Log10(a(i1, i3)) _
                        + alpha * Math.Log10(a(i1 + 1, i3))

        Next i

        dv = (1.0 - x2) * fv(0) + x2 * fv(1)
        fallv = 10.0 ^ dv

    End Function
    Sub err_sub(ByRef sub_name As String, ByRef err_statement As String, _
                ByVal flag As Integer, ByVal nvar As Integer, _
                ByVal var1 As Double, Optional ByVal var2 As Double = 0.0)


        'This subroutine handles errors, and terminates program if flag = -1
        'Shows the name of the error subroutine and the error statement

        'INPUT
        'sub_name = String name of subroutine in which the error occurred
        'err_statement = Character string typed by the user to describe the error
        'flag = Type of error
        'nvar = Number of variables to be printed
        'var1 = value of first variable to be printed
        'var2 = value of second variable to be printed

        Dim str As String

        str = "ERROR in: " & sub_name & ":" & err_statement & vbNewLine

        Select Case nvar

            Case 1
                str = str & var1
            Case 2
                str = str & var1 & var2
            Case Else
                'nothing
        End Select

        MsgBox(str)

        If (flag = -1) Then
            MsgBox("....TERMINATING PROGRAM....")
            System.Diagnostics.Debugger.Break()
        End If

    End Sub

    Public Function replaceWhitespace(ByVal _string As String) As String

        ' Nothing, an empty string and white space alone all return vbNullString.
        If (_string = vbNullString OrElse _string.Trim() = "") Then
            replaceWhitespace = vbNullString
            Exit Function
        End If
        ' Runs of spaces collapse into one underscore, but each tab becomes its own underscore.
        ' Example: "a  b" + tab + "c" gives "a_b_c".
        _string = _string.Trim()
        Dim parts() As String = _string.Split(New Char() {" "c})
        Dim result As String = vbNullString
        For Each s As String In parts
            If s <> "" Then
                If result = vbNullString Then
                    result = s
                Else
                    result &= "_" & s
                End If
            End If
        Next
        parts = result.Split(New Char() {vbTab})
        result = vbNullString
        For Each s As String In parts
            If result = vbNullString Then
                result = s
            Else : result &= "_" & s
            End If
        Next
        replaceWhitespace = result
    End Function

    ''' <summary>
    ''' Blanks every cell in the bounding rectangle, including unselected cells inside it. Nothing
    ''' goes to the clipboard here. At least one cell must be selected.
    ''' </summary>
    Friend Sub cutCells(ByVal dataGridView1 As System.Windows.Forms.DataGridView)

        Dim startCell As DataGridViewCell = GetStartCell(dataGridView1)
        Dim endCell As DataGridViewCell = GetEndCell(dataGridView1)
        Dim minSelectedRow As Integer = startCell.RowIndex
        Dim minSelectedColumn As Integer = startCell.ColumnIndex
        Dim maxSelectedRow As Integer = endCell.RowIndex
        Dim maxSelectedColumn As Integer = endCell.ColumnIndex
        Dim rowIndex As Integer
        Dim columnIndex As Integer
        For rowIndex = minSelectedRow To maxSelectedRow
            For columnIndex = minSelectedColumn To maxSelectedColumn
                dataGridView1.Rows(rowIndex).Cells(columnIndex).Value = ""
            Next
        Next
    End Sub
    Friend Sub deleteRows(ByVal dataGridView1 As System.Windows.Forms.DataGridView)

        Dim startCell As DataGridViewCell = GetStartCell(dataGridView1)
        Dim endCell As DataGridViewCell = GetEndCell(dataGridView1)
        Dim minSelectedRow As Integer = startCell.RowIndex
        Dim minSelectedColumn As Integer = startCell.ColumnIndex
        Dim maxSelectedRow As Integer = endCell.RowIndex
        Dim maxSelectedColumn As Integer = endCell.ColumnIndex
        Dim rowIndex As Integer
        Dim columnIndex As Integer
        ' Rows are removed bottom-up so that each removal leaves the indices still to be visited
        ' unchanged. The new-row placeholder cannot be removed and is skipped.
        For rowIndex = maxSelectedRow To minSelectedRow Step -1
            If Not (dataGridView1.Rows(rowIndex).IsNewRow) Then
                dataGridView1.Rows.Remove(dataGridView1.Rows(rowIndex))
            End If
        Next
        ' Headers are renumbered 1-based after every change in row count.
        For rowIndex = 0 To dataGridView1.Rows.Count - 1
            dataGridView1.Rows(rowIndex).HeaderCell.Value = CStr(rowIndex + 1)
        Next
    End Sub
    Friend Sub insertRows(ByVal dataGridView1 As System.Windows.Forms.DataGridView)

        Dim startCell As DataGridViewCell = GetStartCell(dataGridView1)
        Dim endCell As DataGridViewCell = GetEndCell(dataGridView1)
        Dim minSelectedRow As Integer = startCell.RowIndex
        Dim minSelectedColumn As Integer = startCell.ColumnIndex
        Dim maxSelectedRow As Integer = endCell.RowIndex
        Dim maxSelectedColumn As Integer = endCell.ColumnIndex
        Dim rowIndex As Integer
        Dim columnIndex As Integer
        For rowIndex = minSelectedRow To maxSelectedRow
            ' All max - min + 1 blank rows go in at the top selected row, pushing the selection
            ' down.
            dataGridView1.Rows.Insert(minSelectedRow)
        Next
        For rowIndex = 0 To dataGridView1.Rows.Count - 1
            dataGridView1.Rows(rowIndex).HeaderCell.Value = CStr(rowIndex + 1)
        Next
    End Sub
    Friend Sub CopyToClipboard(ByVal dataGridView1 As System.Windows.Forms.DataGridView)

        Dim clipboardContent As DataObject = dataGridView1.GetClipboardContent()
        ' Nothing is placed on the clipboard when the grid returns no content.
        If Not clipboardContent Is Nothing Then
            Clipboard.SetDataObject(clipboardContent)
        End If
    End Sub
    Friend Sub PasteClipboardValue(ByVal dataGridView1 As System.Windows.Forms.DataGridView)

        If dataGridView1.SelectedCells.Count = 0 Then
            MsgBox("Please select a cell to be pasted")

            Exit Sub
        End If

        Dim startCell As DataGridViewCell = GetStartCell(dataGridView1)
        Dim clipboardResult As String(,) = ClipboardTable(Clipboard.GetText())

        Dim iRowIndex As Integer = startCell.RowIndex
        Dim iColumnIndex As Integer = startCell.ColumnIndex
        Dim iMaxRowIndex As Integer = iRowIndex + clipboardResult.GetLength(0) - 1
        ' Columns past the grid's last one are dropped, while missing rows are added below.
        Dim iMaxColumnIndex As Integer = Math.Min(dataGridView1.Columns.Count - 1, iColumnIndex + clipboardResult.GetLength(1) - 1)

        If (dataGridView1.Rows.Count < (iMaxRowIndex + 1)) Then
            dataGridView1.RowCount = iMaxRowIndex + 1
        End If

        Dim iRow As Integer = iRowIndex
        Dim iCol As Integer = iColumnIndex
        For iRow = iRowIndex To iMaxRowIndex
            For iCol = iColumnIndex To iMaxColumnIndex
                Dim clipboardValue As String = clipboardResult(iRow - iRowIndex, iCol - iColumnIndex)
                ' Empty clipboard cells leave the existing grid value untouched.
                If (clipboardValue <> "" And Not (clipboardValue Is Nothing)) Then
                    dataGridView1.Rows(iRow).Cells(iCol).Value = clipboardValue
                End If
            Next
        Next
    End Sub
    Friend Sub setRowNumber(ByVal dataGridView1 As System.Windows.Forms.DataGridView)

        Dim RowNumber As String
        Dim RowNumberInteger As Integer

        RowNumber = InputBox("Please input the number of rows, ranging from 1 to 10,000,000:", "", dataGridView1.RowCount)

        If (RowNumber = "") Then
            Exit Sub
        Else
            ' Val reads only a leading number, so text gives 0, which is rejected. An empty reply,
            ' including Cancel, leaves the grid untouched.
            ' Numbers outside the range are held to just outside it, so CInt cannot overflow.
            RowNumberInteger = CInt(Math.Max(0, Math.Min(Val(RowNumber), 10000001)))
            If (RowNumberInteger = dataGridView1.RowCount Or RowNumberInteger < 1 Or RowNumberInteger > 10000000) Then
                'keep the current row count
            Else
                dataGridView1.RowCount = RowNumberInteger
            End If
            Dim rowIndex As Integer
            For rowIndex = 0 To dataGridView1.Rows.Count - 1
                dataGridView1.Rows(rowIndex).HeaderCell.Value = CStr(rowIndex + 1)
            Next
        End If
    End Sub
    Friend Sub clearAllCells(ByVal dataGridView1 As System.Windows.Forms.DataGridView)

        Dim rowIndex As Integer
        Dim columnIndex As Integer
        For rowIndex = 0 To dataGridView1.Rows.Count - 1
            For columnIndex = 0 To dataGridView1.Columns.Count - 1
                dataGridView1.Rows(rowIndex).Cells(columnIndex).Value = ""
            Next
        Next
    End Sub

    Public Function ClipboardTable(ByVal clipboardValue As String) As String(,)

        Dim table(1, 1) As String

        Dim lines = clipboardValue.Split(vbCr)
        Dim rows = lines.Length
        Dim columns = 1

        ReDim table(rows - 1, columns - 1)
        For x = 0 To lines.Length - 1
            Dim line = lines(x)
            Dim cells = line.Split(vbTab)
            If columns < cells.Length Then
                columns = cells.Length
                ' ReDim Preserve may only resize the last dimension, which is why columns are the
                ' second index. Cells beyond a shorter line stay Nothing.
                ReDim Preserve table(rows - 1, columns - 1)
            End If
            For y = 0 To cells.Length - 1
                ' Lines are split on CR only, so a CRLF leaves an LF at the start of the next
                ' line, and Trim removes it. A trailing line break yields a last row of empty
                ' strings.
                table(x, y) = cells(y).Trim()
            Next
        Next
        ClipboardTable = table
    End Function
    Public Function GetStartCell(ByVal dgView As DataGridView) As DataGridViewCell

        If (dgView.SelectedCells.Count = 0) Then
            GetStartCell = Nothing
            Exit Function
        End If

        Dim rowIndex As Integer = dgView.Rows.Count - 1
        Dim colIndex As Integer = dgView.Columns.Count - 1

        ' Row and column minima are taken independently, so the result is the top-left corner of
        ' the selection's bounding rectangle, which may itself be unselected.
        For Each dgvCell As DataGridViewCell In dgView.SelectedCells
            If dgvCell.RowIndex < rowIndex Then rowIndex = dgvCell.RowIndex
            If dgvCell.ColumnIndex < colIndex Then colIndex = dgvCell.ColumnIndex
        Next

        GetStartCell = dgView(colIndex, rowIndex)

    End Function
    Public Function GetEndCell(ByVal dgView As DataGridView) As DataGridViewCell

        If (dgView.SelectedCells.Count = 0) Then
            GetEndCell = Nothing
            Exit Function
        End If

        Dim rowIndex As Integer = 0
        Dim colIndex As Integer = 0

        ' This gives the bottom-right corner of the bounding rectangle, by the same rule as
        ' GetStartCell.
        For Each dgvCell As DataGridViewCell In dgView.SelectedCells
            If dgvCell.RowIndex > rowIndex Then rowIndex = dgvCell.RowIndex
            If dgvCell.ColumnIndex > colIndex Then colIndex = dgvCell.ColumnIndex
        Next

        GetEndCell = dgView(colIndex, rowIndex)

    End Function

End Module
