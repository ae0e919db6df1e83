''' <summary>
''' Runs checkInputData on the README example read through the program's own reader, first as given
''' and then with one field broken per case, and compares the message string it fills. Each case
''' starts from a fresh Load, so no fault carries over into the next case. Each fault is placed so
''' that exactly one rule breaks, and the expected text is a single message line ending in vbCrLf.
''' </summary>
Public Class CheckTests

    <Fact>
    Public Sub Example_PassesWithAnEmptyMessage()
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Load(Example, mp, sed, flow, hyd)
        ' The check fills this string; an empty string after the call is what counts as passing.
        Dim msg = ""
        checkInputData(mp, sed, flow, hyd, msg, 0)
        ' Even a lone vbCrLf would fail here, so a clean input must add no line at all.
        Assert.Equal("", msg)
    End Sub

    ''' <summary>
    ''' One bad value in each group of records gives one message that names the record and the row.
    ''' </summary>
    <Theory>
    <InlineData("size class not above zero", "YSG row 2: drl must be above 0 and below dru")>
    <InlineData("size classes out of order", "YSG row 3: size classes must be in ascending order")>
    <InlineData("negative fraction", "BPL row 1: fraction 2 is negative")>
    <InlineData("fractions not adding to 1", "BPL row 2: fractions add up to 1.1, not 1")>
    <InlineData("no equation", "SEQ: no sediment transport equation selected")>
    <InlineData("sensitivity with three equations", "SEC: sensitivity analysis needs exactly one equation, 3 selected")>
    <InlineData("sensitivity on an equation without coefficients", "SEC: equation ENGELUND takes no coefficients")>
    <InlineData("sensitivity without coefficient counts", "SEC: coef1No and coef2No must be at least 1")>
    <InlineData("zero velocity", "XST row 3 (R1-high): velocity must be above 0")>
    <InlineData("reach without bed material", "XST row 5 (R2-high): reach index must be within 1 to 2")>
    <InlineData("probability above 1", "XHY row 2 (mid): probability must be within 0 to 1")>
    <InlineData("reach without a cross section", "XHY row 6 (high): reach 2 has no cross section")>
    Public Sub OneBadValue_GivesOneMessageNamingIt(ByVal fault As String, ByVal expected As String)
        Dim mp As cs1ModelParameter = Nothing, sed As cs2Sediment = Nothing, flow As cs3Flow = Nothing, hyd As cs4Hydrology = Nothing
        Load(Example, mp, sed, flow, hyd)
        Select Case fault
            ' Row 2 is index 1: arrays start at 0 and messages count rows from 1. Making drl equal
            ' to dru breaks the "below dru" half of the rule.
            Case "size class not above zero" : sed.drl(1) = sed.dru(1)
            ' Row 3 stays valid on its own (0 < 0.3 < 0.5), so only the order across rows can
            ' fail.
            Case "size classes out of order" : sed.dru(2) = 0.5 : sed.drl(2) = 0.3
            ' The first fraction is raised as well, so only the sign rule breaks; fraction 2 is
            ' index 1.
            Case "negative fraction" : sed.fraction_BPL(0, 1) = -0.1 : sed.fraction_BPL(0, 0) = 0.7
            ' Layer 2 sums to 1 in the example, so adding 0.1 gives the 1.1 that the message
            ' names.
            Case "fractions not adding to 1" : sed.fraction_BPL(1, 0) += 0.1
            ' The example selects equations 0, 9 and 16 only, so clearing these three leaves none.
            Case "no equation" : sed.seq(0) = False : sed.seq(9) = False : sed.seq(16) = False
            ' The coefficient counts are set to 1 so that only the equation count, 3, is reported.
            Case "sensitivity with three equations" : sed.SensitivityAnalysis = True : sed.coefUsed.coef1No = 1 : sed.coefUsed.coef2No = 1
            Case "sensitivity on an equation without coefficients"
                ' Only seq(0) is left, which the message names ENGELUND.
                sed.SensitivityAnalysis = True : sed.seq(9) = False : sed.seq(16) = False : sed.coefUsed.coef1No = 1 : sed.coefUsed.coef2No = 1
            ' Only seq(16) is left; the counts keep the values read from the example, which has no
            ' SEC record.
            Case "sensitivity without coefficient counts" : sed.SensitivityAnalysis = True : sed.seq(0) = False : sed.seq(9) = False
            ' Index 2 is row 3, and the message adds the row's description, R1-high.
            Case "zero velocity" : flow.velocity(2) = 0
            ' The range 1 to 2 matches the example's two bed layers, so 3 falls outside it.
            Case "reach without bed material" : flow.indexRiverReach(4) = 3
            Case "probability above 1" : hyd.Probability(1) = 1.5
            ' Both cross sections of reach 2 move to reach 1. Hydrology step 5 moves too, so that
            ' step 6 is the only step named in the message.
            Case "reach without a cross section" : flow.indexRiverReach(3) = 1 : flow.indexRiverReach(4) = 1 : hyd.indexRiverReach(4) = 1
        End Select
        Dim msg = ""
        checkInputData(mp, sed, flow, hyd, msg, 0)
        ' Each message ends with its own vbCrLf.
        Assert.Equal(expected & vbCrLf, msg)
    End Sub

End Class
