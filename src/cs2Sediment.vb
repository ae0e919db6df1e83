''' <summary>
''' Holds the sediment input data for a model run: grain-size and bed-layer counts, the chosen
''' transport equation index, per-grain-size and per-layer arrays, one flag per equation, and
''' coefficient ranges for several equation families. The shared Copy and Equal methods work field
''' by field between two instances. Both size or index the arrays from the counts nYSG and nBPL, so
''' those counts must be kept in step with the arrays whenever either is changed. A second group of
''' shared functions converts an equation between its integer index 0 to 26, its short tag string
''' and a numbered display name. These converters rely on the two enums listing the tags in the same
''' order as those indices, and unknown or out-of-range input shows a message box before a fallback
''' value is returned.
''' </summary>
Public Class cs2Sediment
    'Input data for cs2Sediment
    'CENTER LINEar sediment input data file
    'Four variables received from cs1
    Private strFileName As String 'File name for sediment data
    ''' <summary>
    ''' Copy and Equal take from this count the length of drl, dru and bdin and the second dimension
    ''' of fraction_BPL.
    ''' </summary>
    Private intnYSG As Integer 'Number of grain sizes for sediment
    ''' <summary>
    ''' Copy and Equal take from this count the first dimension of fraction_BPL.
    ''' </summary>
    Private intnBPL As Integer 'Number of bed material layers
    ''' <summary>
    ''' Index of the chosen equation, in the same 0-to-26 numbering that the enums and converters
    ''' below use.
    ''' </summary>
    Private intnSEQ As Integer 'Equation number used
    'Other variables
    Private intnSEC As Integer 'Maximum number of sections
    Private bnSensitivityAnalysis As Boolean 'Flag to see if sensitivity analysis performed
    ''' <summary>
    ''' Each coef holds a min, max and count for two coefficients; Copy copies all five of these
    ''' sets field by field into the target's own objects.
    ''' </summary>
    Friend coefParker As New coef 'Coefficients' min., max., and number
    Friend coefWilcock As New coef 'Coefficients' min., max., and number
    Friend coefGaeuman As New coef 'Coefficients' min., max., and number
    Friend coefWu As New coef 'Coefficients' min., max., and number
    Friend coefUsed As New coef 'Coefficients' min., max., and number

    '******************New added variables******************
    Friend drl() As Double
    ''' <summary>
    ''' drl, dru and bdin hold one value per grain size; they stay Nothing until assigned, and Copy
    ''' reallocates them to nYSG entries.
    ''' </summary>
    Friend dru() As Double
    Friend bdin() As Double
    ''' <summary>
    ''' Indexed as (layer, grain size), that is nBPL rows by nYSG columns when Copy reallocates it.
    ''' </summary>
    Friend fraction_BPL(,) As Double
    ''' <summary>
    ''' Equals the member count of each equation enum, 27 for indices 0 to 26, so seq holds one flag
    ''' per equation.
    ''' </summary>
    Friend Const MaxSEQ As Integer = 27
    ''' <summary>
    ''' Unlike the other arrays, this one is allocated with every instance, so Copy and Equal can
    ''' loop over it without reallocating it.
    ''' </summary>
    Friend seq(MaxSEQ - 1) As Boolean
    'Wu et al. (2000) method
    Friend xx16() As Double             'd16 for Wu et al. (2000)
    Friend xx50() As Double             'd50 for Wu et al. (2000)
    Friend xx65() As Double             'd65 for Wu et al. (2000)
    Friend xx84() As Double             'd84 for Wu et al. (2000)
    Friend xx90() As Double             'd90 for Wu et al. (2000)
    Friend xx100() As Double            'Largest grain size for Wu et al. (2000)

    '******************End New added variables******************

    'Default initialization
    Public Sub New()
        ' With both counts at 0, Copy and Equal on a fresh instance run none of their grain-size
        ' or layer loops, even though those arrays are still Nothing.
        intnYSG = 0
        intnBPL = 0
        strFileName = ""
    End Sub

    ''' <summary>
    ''' Overwrites the existing target in place. SedimentOld's arrays must hold at least nYSG
    ''' entries, and nBPL by nYSG for fraction_BPL, or the indexing raises an exception.
    ''' </summary>
    Public Shared Sub Copy(ByRef SedimentOld As cs2Sediment, ByVal SedimentNew As cs2Sediment)
        Dim i As Integer, j As Integer
        With SedimentNew
            .strFileName = SedimentOld.strFileName
            .intnYSG = SedimentOld.intnYSG
            .intnBPL = SedimentOld.intnBPL
            .intnSEQ = SedimentOld.intnSEQ
            .intnSEC = SedimentOld.intnSEC

            ' coef.Copy writes into the target's own coef objects, so afterwards the two instances
            ' do not share them.
            coef.Copy(SedimentOld.coefParker, .coefParker)
            coef.Copy(SedimentOld.coefWilcock, .coefWilcock)
            coef.Copy(SedimentOld.coefGaeuman, .coefGaeuman)
            coef.Copy(SedimentOld.coefWu, .coefWu)
            coef.Copy(SedimentOld.coefUsed, .coefUsed)

            ' ReDim without Preserve gives fresh zeroed arrays sized from the counts just copied.
            ' With a count of 0 the upper bound is -1, which gives empty arrays and loops that do
            ' not run.
            ReDim .drl(.intnYSG - 1)
            ReDim .dru(.intnYSG - 1)
            ReDim .bdin(.intnYSG - 1)
            ReDim .fraction_BPL(.intnBPL - 1, .intnYSG - 1)
            For i = 0 To .intnYSG - 1 Step 1
                .drl(i) = SedimentOld.drl(i)
                .dru(i) = SedimentOld.dru(i)
                .bdin(i) = SedimentOld.bdin(i)
            Next
            For i = 0 To .intnBPL - 1 Step 1
                For j = 0 To .intnYSG - 1 Step 1
                    .fraction_BPL(i, j) = SedimentOld.fraction_BPL(i, j)
                Next
            Next
            ' seq is not reallocated, since both instances already hold MaxSEQ entries.
            For i = 0 To MaxSEQ - 1 Step 1
                .seq(i) = SedimentOld.seq(i)
            Next
            .bnSensitivityAnalysis = SedimentOld.bnSensitivityAnalysis
        End With
    End Sub

    ''' <summary>
    ''' Starts True and clears the flag on any difference. Scalars are checked first, so differing
    ''' counts end the function before the arrays are indexed with SedimentNew's counts. For
    ''' example, nYSG 3 against 4 returns False at the first exit without reading drl.
    ''' </summary>
    Public Shared Function Equal(ByRef SedimentOld As cs2Sediment, ByVal SedimentNew As cs2Sediment) As Boolean
        Equal = True
        Dim i As Integer, j As Integer
        With SedimentNew
            If .strFileName <> SedimentOld.strFileName Then Equal = False
            If .intnYSG <> SedimentOld.intnYSG Then Equal = False
            If .intnBPL <> SedimentOld.intnBPL Then Equal = False
            If .intnSEQ <> SedimentOld.intnSEQ Then Equal = False
            If .intnSEC <> SedimentOld.intnSEC Then Equal = False

            ' Only coefUsed is compared here, so the four named coefficient sets may differ while
            ' Equal still returns True.
            If .coefUsed.coef1Min <> SedimentOld.coefUsed.coef1Min Then Equal = False
            If .coefUsed.coef1Max <> SedimentOld.coefUsed.coef1Max Then Equal = False
            If .coefUsed.coef1No <> SedimentOld.coefUsed.coef1No Then Equal = False
            If .coefUsed.coef2Min <> SedimentOld.coefUsed.coef2Min Then Equal = False
            If .coefUsed.coef2Max <> SedimentOld.coefUsed.coef2Max Then Equal = False
            If .coefUsed.coef2No <> SedimentOld.coefUsed.coef2No Then Equal = False

            If .bnSensitivityAnalysis <> SedimentOld.bnSensitivityAnalysis Then Equal = False
            If Not Equal Then Exit Function


            ' The counts are known to match here, so both instances are read over the same range;
            ' each array must hold at least nYSG entries.
            For i = 0 To .intnYSG - 1 Step 1
                If .drl(i) <> SedimentOld.drl(i) Then Equal = False
                If .dru(i) <> SedimentOld.dru(i) Then Equal = False
                If .bdin(i) <> SedimentOld.bdin(i) Then Equal = False
            Next
            ' Exits before the layer loop if any grain-size value differs. For example, with nYSG
            ' 3, drl(1) of 0.5 against 0.6 returns False without reading fraction_BPL.
            If Not Equal Then Exit Function

            For i = 0 To .intnBPL - 1 Step 1
                For j = 0 To .intnYSG - 1 Step 1
                    If .fraction_BPL(i, j) <> SedimentOld.fraction_BPL(i, j) Then Equal = False
                Next
            Next
            If Not Equal Then Exit Function

            ' Reached only when every earlier check matched, so the equation flags alone decide
            ' the result.
            For i = 0 To MaxSEQ - 1 Step 1
                If .seq(i) <> SedimentOld.seq(i) Then Equal = False
            Next

        End With
    End Function

    '*** Public Properties here ***
    Public Property FileName() As String
        Get
            Return strFileName
        End Get
        Set(ByVal Value As String)
            strFileName = Value
        End Set
    End Property

    '*** Input data here ***
    '1. Number of grain sizes for the sediment
    Public Property nYSG() As Integer
        Get
            Return intnYSG
        End Get
        Set(ByVal Value As Integer)
            ' Setting a count does not resize any array; the arrays must be reallocated to match
            ' before Copy or Equal runs.
            intnYSG = Value
        End Set
    End Property

    '2. Number of bed material layers
    Public Property nBPL() As Integer
        Get
            Return intnBPL
        End Get
        Set(ByVal Value As Integer)
            ' This setter likewise leaves fraction_BPL untouched, even though Copy and Equal take
            ' its first dimension from this value.
            intnBPL = Value
        End Set
    End Property

    '3. Sediment equation to be used 0=ENGELUND, 1=LAURSEN, 2=LAURSENM, 3=ACKERS, 4=ACKERSR, 5=BROWNLIE, 6=YANG73,
    '                                7=YANG79, 8=YANGY, 9=MEYER, 10=MEYERS, 11=PARKER, 12=PARKERT, 13=PARKER1, 14=PARKER2, 15=PARKER3,
    '                               16=WILCOCK, 17=WILCOCKT, 18=WILCOCK1, 19=WILCOCK2, 20=WILCOCK3,
    '                               21=GAEUMAN, 22=GAEUMANT, 23=GAEUMAN1, 24=GAEUMAN2, 25=GAEUMAN3, 26=WU
    Public Property nSEQ() As Integer
        Get
            Return intnSEQ
        End Get
        Set(ByVal Value As Integer)
            intnSEQ = Value
        End Set
    End Property

    '4. Maximum number of sections
    Public Property nSEC() As Integer
        Get
            Return intnSEC
        End Get
        Set(ByVal Value As Integer)
            intnSEC = Value
        End Set
    End Property

    '5. Sensitivity analysis performed or not (True/False)
    Public Property SensitivityAnalysis() As Boolean
        Get
            Return bnSensitivityAnalysis
        End Get
        Set(ByVal Value As Boolean)
            bnSensitivityAnalysis = Value
        End Set
    End Property


    ''' <summary>
    ''' Member order gives each tag its index, from 0 for ENGELUND up to 26 for WU, matching the
    ''' numbering listed above nSEQ.
    ''' </summary>
    Public Enum sedEqTags
        ENGELUND
        LAURSEN
        LAURSENM
        ACKERS
        ACKERSR
        BROWNLIE
        YANG73
        YANG79
        YANGY
        MEYER
        MEYERS
        PARKER
        PARKERT
        PARKER1
        PARKER2
        PARKER3
        WILCOCK
        WILCOCKT
        WILCOCK1
        WILCOCK2
        WILCOCK3
        GAEUMAN
        GAEUMANT
        GAEUMAN1
        GAEUMAN2
        GAEUMAN3
        WU
    End Enum

    ''' <summary>
    ''' Holds the same members in the same order as sedEqTags. isedToFullName and FullNameToised
    ''' parse and cast through this enum, so reordering it would change the numbered names.
    ''' </summary>
    Public Enum sedEqUsed
        ENGELUND
        LAURSEN
        LAURSENM
        ACKERS
        ACKERSR
        BROWNLIE
        YANG73
        YANG79
        YANGY
        MEYER
        MEYERS
        PARKER
        PARKERT
        PARKER1
        PARKER2
        PARKER3
        WILCOCK
        WILCOCKT
        WILCOCK1
        WILCOCK2
        WILCOCK3
        GAEUMAN
        GAEUMANT
        GAEUMAN1
        GAEUMAN2
        GAEUMAN3
        WU
    End Enum

    ''' <summary>
    ''' Maps an index to its tag; any value outside 0 to 26 shows a message box and returns an empty
    ''' string.
    ''' </summary>
    Public Shared Function isedToSsed(ByVal ised As Integer) As String
        Select Case ised
            Case 0
                Return "ENGELUND"
            Case 1
                Return "LAURSEN"
            Case 2
                Return "LAURSENM"
            Case 3
                Return "ACKERS"
            Case 4
                Return "ACKERSR"
            Case 5
                Return "BROWNLIE"
            Case 6
                Return "YANG73"
            Case 7
                Return "YANG79"
            Case 8
                Return "YANGY"
            Case 9
                Return "MEYER"
            Case 10
                Return "MEYERS"
            Case 11
                Return "PARKER"
            Case 12
                Return "PARKERT"
            Case 13
                Return "PARKER1"
            Case 14
                Return "PARKER2"
            Case 15
                Return "PARKER3"
            Case 16
                Return "WILCOCK"
            Case 17
                Return "WILCOCKT"
            Case 18
                Return "WILCOCK1"
            Case 19
                Return "WILCOCK2"
            Case 20
                Return "WILCOCK3"
            Case 21
                Return "GAEUMAN"
            Case 22
                Return "GAEUMANT"
            Case 23
                Return "GAEUMAN1"
            Case 24
                Return "GAEUMAN2"
            Case 25
                Return "GAEUMAN3"
            Case 26
                Return "WU"
            Case Else
                MsgBox("Error in ssedToised: Sediment transport equation not supported: ENGELUND is choosen instead.")
                ' The empty result makes isedToFullName return an empty name as well.
                Return ""
        End Select
    End Function


    ''' <summary>
    ''' Inverse of isedToSsed; any string it does not match shows a message box and yields 0, the
    ''' ENGELUND index.
    ''' </summary>
    Public Shared Function ssedToised(ByVal ssed As String) As Integer
        Select Case ssed
            Case "ENGELUND"
                Return 0
            Case "LAURSEN"
                Return 1
            Case "LAURSENM"
                Return 2
            Case "ACKERS"
                Return 3
            Case "ACKERSR"
                Return 4
            Case "BROWNLIE"
                Return 5
            Case "YANG73"
                Return 6
            Case "YANG79"
                Return 7
            Case "YANGY"
                Return 8
            Case "MEYER"
                Return 9
            Case "MEYERS"
                Return 10
            Case "PARKER"
                Return 11
            Case "PARKERT"
                Return 12
            Case "PARKER1"
                Return 13
            Case "PARKER2"
                Return 14
            Case "PARKER3"
                Return 15
            Case "WILCOCK"
                Return 16
            Case "WILCOCKT"
                Return 17
            Case "WILCOCK1"
                Return 18
            Case "WILCOCK2"
                Return 19
            Case "WILCOCK3"
                Return 20
            Case "GAEUMAN"
                Return 21
            Case "GAEUMANT"
                Return 22
            Case "GAEUMAN1"
                Return 23
            Case "GAEUMAN2"
                Return 24
            Case "GAEUMAN3"
                Return 25
            Case "WU"
                Return 26
            Case Else
                MsgBox("Error in ssedToised: Sediment transport equation not supported: ENGELUND is choosen instead.")
                Return 0
        End Select
    End Function


    ''' <summary>
    ''' Builds a display name prefixed by the two-digit index. For example, ised 7 gives the tag
    ''' YANG79, Enum.Parse returns sedEqUsed.YANG79 with value 7, and formatting gives "07",
    ''' producing "07. Yang’s 1979 sand and 1984 gravel formulas".
    ''' </summary>
    Public Shared Function isedToFullName(ByVal ised As Integer) As String
        Dim ssed As String = isedToSsed(ised)
        ' Guards the Parse, which throws on a name that is not an enum member; an out-of-range
        ' ised arrives here after isedToSsed's message box and returns an empty string.
        If [Enum].IsDefined(GetType(sedEqUsed), ssed) Then
            Dim prefix As String = CInt([Enum].Parse(GetType(sedEqUsed), ssed, True)).ToString("00")
            Select Case ised
                Case 0
                    Return prefix + ". Engelund and Hansen’s method"
                Case 1
                    Return prefix + ". Laursen method"
                Case 2
                    Return prefix + ". Laursen-Madden method"
                Case 3
                    Return prefix + ". Ackers and White’s 1973 method"
                Case 4
                    Return prefix + ". Ackers and White’s method with revised (1990) coefficients"
                Case 5
                    Return prefix + ". Brownlie’s method"
                Case 6
                    Return prefix + ". Yang’s 1973 sand and 1984 gravel formulas"
                Case 7
                    Return prefix + ". Yang’s 1979 sand and 1984 gravel formulas"
                Case 8
                    Return prefix + ". Yang’s 1996 modified formula for Yellow River"
                Case 9
                    Return prefix + ". Meyer-Peter and Muller’s method"
                Case 10
                    Return prefix + ". Meyer-Peter and Muller’s method modified"
                Case 11
                    Return prefix + ". Parker’s (1990) method using Einstein’s method to correct shear stress"
                Case 12
                    Return prefix + ". Parker’s (1990) method for bed load without shear stress correction"
                Case 13
                    Return prefix + ". Parker’s (1990) method in combination with Engelund and Hansen’s sand coupled option 1"
                Case 14
                    Return prefix + ". Parker’s (1990) method in combination with Engelund and Hansen’s sand coupled option 2"
                Case 15
                    Return prefix + ". Parker’s (1990) method in combination with Engelund and Hansen’s sand coupled option 3"
                Case 16
                    Return prefix + ". Wilcock and Crowe’s (2003) method using Einstein’s method to correct shear stress"
                Case 17
                    Return prefix + ". Wilcock and Crowe’s (2003) method for bed load without shear stress correction"
                Case 18
                    Return prefix + ". Wilcock and Crowe’s (2003) method in combination with Engelund and Hansen’s sand coupled option 1"
                Case 19
                    Return prefix + ". Wilcock and Crowe’s (2003) method in combination with Engelund and Hansen’s sand coupled option 2"
                Case 20
                    Return prefix + ". Wilcock and Crowe’s (2003) method in combination with Engelund and Hansen’s sand coupled option 3"
                Case 21
                    Return prefix + ". Wilcock bed load transport as modified by Gaeuman et al (2009) using Einstein’s method to correct shear stress"
                Case 22
                    Return prefix + ". Wilcock bed load transport as modified by Gaeuman et al (2009) without shear stress correction"
                Case 23
                    Return prefix + ". Wilcock bed load transport as modified by Gaeuman et al (2009) in combination with Engelund and Hansen’s sand coupled option 1"
                Case 24
                    Return prefix + ". Wilcock bed load transport as modified by Gaeuman et al (2009) in combination with Engelund and Hansen’s sand coupled option 2"
                Case 25
                    Return prefix + ". Wilcock bed load transport as modified by Gaeuman et al (2009) in combination with Engelund and Hansen’s sand coupled option 3"
                Case 26
                    Return prefix + ". Wu et al. (2000) method"
                Case Else
                    MsgBox("Error in ssedToised: Sediment transport equation not supported: ENGELUND is choosen instead.")
                    Return "        "
            End Select
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Reverses isedToFullName by reading the first two characters as a number. For example, "07.
    ''' Yang…" gives 7, which casts to sedEqUsed.YANG79, whose name "YANG79" maps back to 7. The
    ''' string needs two leading digits, or Substring or CInt throws.
    ''' </summary>
    Public Shared Function FullNameToised(ByVal fullName As String) As Integer
        Dim order As Integer
        Dim item As sedEqUsed

        order = CInt(fullName.Substring(0, 2))
        ' CType does no range check. For a prefix such as "30", the enum value's name is "30",
        ' which ssedToised does not match, so it shows a message box and returns 0.
        item = CType(order, sedEqUsed)

        Dim ssed As String = item.ToString
        Return ssedToised(ssed)
    End Function

#Region "coef of cs2Sedient"
    ''' <summary>
    ''' Range settings for two coefficients: a minimum, a maximum and a count for each.
    ''' </summary>
    Friend Class coef
        Friend coef1Min As Double 'Minimum first coefficient
        Friend coef1Max As Double 'Maximum first coefficient
        Friend coef1No As Integer 'Number of First coefficients
        Friend coef2Min As Double 'Minimum second coefficient
        Friend coef2Max As Double 'Maximum second coefficient
        Friend coef2No As Integer 'Number of Second coefficients

        ''' <summary>
        ''' Copies all six fields into an existing target, which is changed in place and must not be
        ''' Nothing.
        ''' </summary>
        Public Shared Sub Copy(ByRef coefOld As coef, ByVal coefNew As coef)
            With coefNew
                .coef1Min = coefOld.coef1Min
                .coef1Max = coefOld.coef1Max
                .coef1No = coefOld.coef1No
                .coef2Min = coefOld.coef2Min
                .coef2Max = coefOld.coef2Max
                .coef2No = coefOld.coef2No
            End With
        End Sub
    End Class
#End Region
End Class
