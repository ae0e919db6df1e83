Imports System.ComponentModel
''' <summary>
''' Flow-duration steps, held as parallel arrays of nXHY entries, each tied to a river reach through
''' indexRiverReach.
''' </summary>
Public Class cs4Hydrology
    Private strFileName As String 'File name for time series hydrology data
    Private intnXHY As Integer    'Number of pseud hydrograph duration steps at any cross section
    Friend description() As String      'Description of discharge hydrograph period
    Friend discharge() As Double        'Project discharge Q (CFS in US) for each hydrograph step at all XS
    Friend Probability() As Double      'Probability of each discharge occurence
    Friend indexRiverReach() As Integer 'River Reach index for each discharge pair

    'Discharge real ranges
    Friend Shared ndq As Integer = 15
    Friend Shared qdq(ndq - 1) As Double

    Public Sub New()
        intnXHY = 0
        strFileName = ""

        ' Every constructor call rewrites the same shared ascending discharge table, from 0 to
        ' 70000.
        qdq(0) = 0.0#
        qdq(1) = 500.0#
        qdq(2) = 1000.0#
        qdq(3) = 1500.0#
        qdq(4) = 2000.0#
        qdq(5) = 3000.0#
        qdq(6) = 5000.0#
        qdq(7) = 7500.0#
        qdq(8) = 10000.0#
        qdq(9) = 15000.0#
        qdq(10) = 20000.0#
        qdq(11) = 30000.0#
        qdq(12) = 40000.0#
        qdq(13) = 50000.0#
        qdq(14) = 70000.0#
    End Sub

    ''' <summary>
    ''' Copies the count and the per-step arrays into HydrologyNew. HydrologyOld's arrays must hold
    ''' at least nXHY entries. The shared qdq table is not part of an instance and is not copied.
    ''' </summary>
    Public Shared Sub Copy(ByRef HydrologyOld As cs4Hydrology, ByVal HydrologyNew As cs4Hydrology)
        Dim i As Integer
        With HydrologyNew
            .strFileName = HydrologyOld.strFileName
            .intnXHY = HydrologyOld.intnXHY

            ReDim .description(.intnXHY - 1)
            ReDim .discharge(.intnXHY - 1)
            ReDim .Probability(.intnXHY - 1)
            ReDim .indexRiverReach(.intnXHY - 1)
            For i = 0 To .intnXHY - 1 Step 1
                .description(i) = HydrologyOld.description(i)
                .discharge(i) = HydrologyOld.discharge(i)
                .Probability(i) = HydrologyOld.Probability(i)
                .indexRiverReach(i) = HydrologyOld.indexRiverReach(i)
            Next
        End With
    End Sub

    ''' <summary>
    ''' The loop does not stop when the counts differ and uses HydrologyNew's count, so
    ''' HydrologyOld's arrays must be at least that long.
    ''' </summary>
    Public Shared Function Equal(ByRef HydrologyOld As cs4Hydrology, ByVal HydrologyNew As cs4Hydrology) As Boolean
        Equal = True
        Dim i As Integer
        With HydrologyNew
            If .strFileName <> HydrologyOld.strFileName Then Equal = False
            If .intnXHY <> HydrologyOld.intnXHY Then Equal = False

            For i = 0 To .intnXHY - 1 Step 1
                If .description(i) <> HydrologyOld.description(i) Then Equal = False
                If .discharge(i) <> HydrologyOld.discharge(i) Then Equal = False
                If .Probability(i) <> HydrologyOld.Probability(i) Then Equal = False
                If .indexRiverReach(i) <> HydrologyOld.indexRiverReach(i) Then Equal = False
            Next
        End With
    End Function

    Public Property FileName() As String
        Get
            Return strFileName
        End Get
        Set(ByVal Value As String)
            strFileName = Value
        End Set
    End Property

    'Number of pseud hydrograph duration steps at any cross section
    Public Property nXHY() As Integer
        Get
            Return intnXHY
        End Get
        Set(ByVal Value As Integer)
            intnXHY = Value
        End Set
    End Property

End Class
