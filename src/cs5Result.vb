Public Class cs5Result
    Private strFileName As String = "" 'Get file name and save when read project CPP file
    Private strUnitFlow As String
    Private strUnitSediment As String
    Private strUnitLength As String
    Private strUnitTemperature As String
    Private strUnitSlope As String
    Private strUnitVelocity As String
    Private strUnitShearStress As String
    Private intNoCase As Integer
#Region "For total calculations"
    'Loop 1.Range 1 <Q<Q100
    '     2.Dq: Number of Dq: loop of sediment grain sieve
    'Loop 3.Cs: NoCase = Loop of Profile(Point). => Number of points
    Friend QsCapacityTotal(,) As Double  'Qs Capacity Total (Q,Cs)
    ''' <summary>
    ''' Totals are indexed (Q, Cs) while per-grain arrays are (Cs, Q, Dq), so swapping the first two
    ''' indices reads the wrong cell. None of these arrays are sized here; they stay Nothing until
    ''' ReDim.
    ''' </summary>
    Friend QsPotentialTotal(,) As Double  'Qs Potential Total (Q,Cs)
    Friend QsPotential(,,) As Double   'Qs Potential (Cs,Q,Dq)
    Friend QsCapacity(,,) As Double    'Qs Capacity (Cs,Q,Dq)

    'Loop 4.QIncipition Initial capacity of sediment
    Friend QsAnnual(,,) As Double      'Ouput Qs Annual (Cs,Q,Dq)
    Friend QsAnnualTotal(,) As Double  'Ouput Qs Annual Total(Q,Cs)
    Friend QsD50(,) As Double          'Qs D50 (Q,Cs)
    ''' <summary>
    ''' The first index here is i, not Cs, and QD50Incipition has no Q dimension: (i, Dq).
    ''' </summary>
    Friend QIncipition(,,) As Double   'Q Initial Incipition (i,Q,Dq)
    Friend QD50Incipition(,) As Double  'Q D50 Incipition (i,Dq)

    'Loop 5.Q: Output Q: Range 2 of flow
    Friend Caseised() As Integer
    Friend CaseCoef0() As Double
    Friend CaseCoef1() As Double

    '------For Final Calculation
    Friend QsAnnualDq(,,,) As Double   'Qs CsQDqy (Cs, Q, Dq, Year)
    Friend QsAnnualTotalDq(,,) As Double   'Qs CsQy (Cs, Q, Year)
#End Region

#Region "Properties"
    'File name CPP where all CaseResults have be saved
    ' and read mode.
    Public Property FileName() As String
        Get
            Return strFileName
        End Get
        Set(Value As String)
            strFileName = Value
        End Set
    End Property
    'Title and Label for Chart
    Public Property UnitFlow() As String
        Get
            ' Unit labels start as Nothing, unlike FileName, which starts as "".
            Return strUnitFlow
        End Get
        Set(Value As String)
            strUnitFlow = Value
        End Set
    End Property
    Public Property UnitSediment() As String
        Get
            Return strUnitSediment
        End Get
        Set(Value As String)
            strUnitSediment = Value
        End Set
    End Property
    Public Property UnitLength() As String
        Get
            Return strUnitLength
        End Get
        Set(Value As String)
            strUnitLength = Value
        End Set
    End Property
    Public Property UnitTemperature() As String
        Get
            Return strUnitTemperature
        End Get
        Set(Value As String)
            strUnitTemperature = Value
        End Set
    End Property
    Public Property UnitSlope() As String
        Get
            Return strUnitSlope
        End Get
        Set(Value As String)
            strUnitSlope = Value
        End Set
    End Property
    Public Property UnitVelocity() As String
        Get
            Return strUnitVelocity
        End Get
        Set(Value As String)
            strUnitVelocity = Value
        End Set
    End Property
    Public Property UnitShearStress() As String
        Get
            Return strUnitShearStress
        End Get
        Set(Value As String)
            strUnitShearStress = Value
        End Set
    End Property
    'Total number of profiles(All cases)
    Public Property NoCase() As Integer
        Get
            Return intNoCase
        End Get
        Set(Value As Integer)
            ' NoCase is only a stored count; setting it does not resize any Cs-indexed array.
            intNoCase = Value
        End Set
    End Property
#End Region

End Class
