Imports System.ComponentModel

''' <summary>
''' Hydraulics for each flow pair and cross section, kept as parallel arrays that all hold nXST
''' entries.
''' </summary>
Public Class cs3Flow
    Private strFileName As String 'File name for time series hydrology data
    Private intnXST As Integer    'Number of cross sections

    Friend description() As String      'Description of the pair of discharges
    Friend flow_tot() As Double         'Total flow(Discharge Q [cfs in US System])
    Friend flow_chan() As Double        'Flow in channel [cfs in US System]
    Friend velocity() As Double         'Mean cross-section velocity [fps? in US System]
    Friend width() As Double            'River surface width [ft? in US System]
    Friend hydraulicRadius() As Double  'Hydraulic radius [ft? in US System]
    Friend fSlope() As Double           'Friction slope [dimensionless]
    Friend slope() As Double            'Total channel slope [dimensionless]
    Friend temperature() As Double      'Water temperatuare  [F in US System]
    Friend coef1() As Double            'First Coefficient (sinuosity)
    Friend coef2() As Double            'Second Coefficient (number of lines per grain)
    Friend indexRiverReach() As Integer 'index of Cross-section numbers

    Public Sub New()
        intnXST = 0
        strFileName = ""
    End Sub

    ''' <summary>
    ''' Copies the file name, the count and every per-section array into FlowNew. FlowOld's arrays
    ''' must hold at least nXST entries.
    ''' </summary>
    Public Shared Sub Copy(ByRef FlowOld As cs3Flow, ByVal FlowNew As cs3Flow)
        Dim i As Integer
        With FlowNew
            .strFileName = FlowOld.strFileName
            .intnXST = FlowOld.intnXST

            ' Sized from the count copied just above. A count of zero gives empty arrays.
            ReDim .description(.intnXST - 1)
            ReDim .flow_tot(.intnXST - 1)
            ReDim .flow_chan(.intnXST - 1)
            ReDim .velocity(.intnXST - 1)
            ReDim .width(.intnXST - 1)
            ReDim .hydraulicRadius(.intnXST - 1)
            ReDim .fSlope(.intnXST - 1)
            ReDim .slope(.intnXST - 1)
            ReDim .temperature(.intnXST - 1)
            ReDim .coef1(.intnXST - 1)
            ReDim .coef2(.intnXST - 1)
            ReDim .indexRiverReach(.intnXST - 1)
            For i = 0 To .intnXST - 1 Step 1
                .description(i) = FlowOld.description(i)
                .flow_tot(i) = FlowOld.flow_tot(i)
                .flow_chan(i) = FlowOld.flow_chan(i)
                .velocity(i) = FlowOld.velocity(i)
                .width(i) = FlowOld.width(i)
                .hydraulicRadius(i) = FlowOld.hydraulicRadius(i)
                .fSlope(i) = FlowOld.fSlope(i)
                .slope(i) = FlowOld.slope(i)
                .coef1(i) = FlowOld.coef1(i)
                .coef2(i) = FlowOld.coef2(i)
                .temperature(i) = FlowOld.temperature(i)
                .indexRiverReach(i) = FlowOld.indexRiverReach(i)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Compares the file name, the count and every per-section value. The loop runs even when the
    ''' counts differ and uses FlowNew's count, so FlowOld's arrays must be at least that long.
    ''' </summary>
    Public Shared Function Equal(ByRef FlowOld As cs3Flow, ByVal FlowNew As cs3Flow) As Boolean
        Equal = True
        Dim i As Integer
        With FlowNew
            If .strFileName <> FlowOld.strFileName Then Equal = False
            If .intnXST <> FlowOld.intnXST Then Equal = False

            For i = 0 To .intnXST - 1 Step 1
                If .description(i) <> FlowOld.description(i) Then Equal = False
                If .flow_tot(i) <> FlowOld.flow_tot(i) Then Equal = False
                If .flow_chan(i) <> FlowOld.flow_chan(i) Then Equal = False
                If .velocity(i) <> FlowOld.velocity(i) Then Equal = False
                If .width(i) <> FlowOld.width(i) Then Equal = False
                If .hydraulicRadius(i) <> FlowOld.hydraulicRadius(i) Then Equal = False
                If .fSlope(i) <> FlowOld.fSlope(i) Then Equal = False
                If .slope(i) <> FlowOld.slope(i) Then Equal = False
                If .temperature(i) <> FlowOld.temperature(i) Then Equal = False
                If .coef1(i) <> FlowOld.coef1(i) Then Equal = False
                If .coef2(i) <> FlowOld.coef2(i) Then Equal = False
                If .indexRiverReach(i) <> FlowOld.indexRiverReach(i) Then Equal = False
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

    'Number of cross sections
    Public Property nXST() As Integer
        Get
            Return intnXST
        End Get
        Set(ByVal Value As Integer)
            intnXST = Value
        End Set
    End Property

End Class
