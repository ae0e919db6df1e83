''' <summary>
''' Splits one text line at its first "!" into a data part and a comment part, then collapses mixed
''' runs of spaces, tabs and commas in the data to single spaces and splits it into fields. The
''' fields land in strDataArr, and Size holds their count. Text keeps the raw data part with its
''' first three characters removed, trimmed.
''' </summary>
Public Class csStrLine
    ''' <summary>
    ''' The constructor replaces this 101-slot array with the Split result, so its length follows
    ''' the field count.
    ''' </summary>
    Public strDataArr(100) As String ' Array data from string text
    Private intSize As Int16  ' Size of strDataArr (array)
    Private strText As String  ' Real data
    Private strData As String  ' String of data
    Private strComment As String 'String of comment
    Sub New(ByVal Line As String)
        Dim delimiteChar() As Char = {" ", ",", vbTab}
        Dim intPos As Int16
        Dim intLength As Int16
        ' The comment part keeps the "!" and everything after it, and the data part is everything
        ' before it.
        intPos = Line.IndexOf("!")
        If intPos >= 0 Then
            intLength = Line.Length - intPos
            strText = Line.Substring(0, intPos)
            strComment = Line.Substring(intPos, intLength)
        Else
            strText = Line
            strComment = ""
        End If
        strData = RemoveDelimite(strText)
        ' A lone comma with no space or tab beside it survives RemoveDelimite but is still a split
        ' point here. A leading space or tab also survives, because only the end is trimmed, so it
        ' gives an empty first field.
        strDataArr = strData.Split(delimiteChar)
        intSize = strDataArr.Length
        ' Get the name of Data processing; a data part shorter than the record name leaves it empty
        strText = Mid(strText, 4).Trim()
    End Sub

#Region "Methods of class"
    ''' <summary>
    ''' Setting Size changes only the stored count, not strDataArr.
    ''' </summary>
    Public Property Size() As Int16
        Set(ByVal Value As Int16)
            intSize = Value
        End Set
        Get
            Return intSize
        End Get
    End Property
    ' String of data
    Public Property Data() As String
        Set(ByVal Value As String)
            strData = Value
        End Set
        Get
            Return strData
        End Get
    End Property
    Public Property Comment() As String
        Set(ByVal Value As String)
            strComment = Value
        End Set
        Get
            Return strComment
        End Get
    End Property
    'Real data
    Public Property Text() As String
        Set(ByVal Value As String)
            strText = Value
        End Set
        Get
            Return strText
        End Get
    End Property
#End Region

    '------------------< Remove all delimiters in string text(original data) >---------------
    Private Function RemoveDelimite(ByVal value As String) As String

        Dim strArr(8) As String ' All valid delimiters in value
        Dim bolIsText As Boolean = True
        strArr(0) = "  "
        strArr(1) = " " & vbTab
        strArr(2) = " ,"
        strArr(3) = vbTab & " "
        strArr(4) = vbTab & vbTab
        strArr(5) = vbTab & ","
        strArr(6) = ", "
        strArr(7) = "," & vbTab
        Dim strTemp As String = value

        ' Each pass replaces every occurrence of the first pair found with one space and starts
        ' again, until no pair is left. For example, "a ,<tab>b" becomes "a <tab>b", then "a b".
        ' Longer runs shrink by one character per pass.
        Do While bolIsText
            If InStr(strTemp, strArr(0)) > 0 Then
                strTemp = strTemp.Replace(strArr(0), " ")
            Else
                If InStr(strTemp, strArr(1)) > 0 Then
                    strTemp = strTemp.Replace(strArr(1), " ")
                Else
                    If InStr(strTemp, strArr(2)) > 0 Then
                        strTemp = strTemp.Replace(strArr(2), " ")
                    Else
                        If InStr(strTemp, strArr(3)) > 0 Then
                            strTemp = strTemp.Replace(strArr(3), " ")
                        Else
                            If InStr(strTemp, strArr(4)) > 0 Then
                                strTemp = strTemp.Replace(strArr(4), " ")
                            Else
                                If InStr(strTemp, strArr(5)) > 0 Then
                                    strTemp = strTemp.Replace(strArr(5), " ")
                                Else
                                    If InStr(strTemp, strArr(6)) > 0 Then
                                        strTemp = strTemp.Replace(strArr(6), " ")
                                    Else
                                        If InStr(strTemp, strArr(7)) > 0 Then
                                            strTemp = strTemp.Replace(strArr(7), " ")
                                        Else
                                            bolIsText = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Loop
        Return strTemp.TrimEnd
    End Function

End Class
