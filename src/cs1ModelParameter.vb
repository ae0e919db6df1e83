''' <summary>
''' Holds project-level settings behind plain get/set properties: the main input/output file name, a
''' project title that starts as a prompt string, and an integer metric setting that starts at 0.
''' The shared Copy overwrites these three fields of an existing target instance with the source's
''' values, so the target must already be constructed and is changed in place.
''' </summary>
Public Class cs1ModelParameter
    Private strFileName As String = "" 'Main input/output file name 
    Private strTitle As String = "Please input your project title here." 'Title of the project
    Private IntMetric As Integer = 0

    Public Shared Sub Copy(ByRef ModelParameterOld As cs1ModelParameter, ByVal ModelParameterNew As cs1ModelParameter)
        With ModelParameterNew
            'For the item defined in cs1ModelParameter
            .strFileName = ModelParameterOld.strFileName
            .strTitle = ModelParameterOld.strTitle
            .IntMetric = ModelParameterOld.IntMetric
        End With
    End Sub


    Public Property FileName() As String
        Get
            Return strFileName
        End Get
        Set(ByVal Value As String)
            strFileName = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return strTitle
        End Get
        Set(ByVal Value As String)
            strTitle = Value
        End Set
    End Property

    Public Property iMetric() As Integer
        Get
            Return IntMetric
        End Get
        Set(ByVal Value As Integer)
            IntMetric = Value
        End Set
    End Property
End Class
