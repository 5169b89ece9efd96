''' <summary>
''' Splits a stored line into pieces and hands them out one by one. SetInput stores the line and
''' splits it on a default separator, SetDelimiter re-splits with another separator and restarts,
''' and NextToken walks the pieces in order.
''' </summary>
Public NotInheritable Class Tokenizer

#Region "Variables"
    Private sLine As String
    Private nPos As Integer
    Private sSeparator As String
    Private sArr() As String
#End Region

    Public Sub New()
        sSeparator = ResourceStrings.a(566411726)
    End Sub

#Region "Functions and Subs"
    Public Sub SetInput(ByVal Line As String)
        sLine = Line
        SetDelimiter(ResourceStrings.a(566411726))
    End Sub

    Public Sub SetDelimiter(ByVal Separator As String)
        sSeparator = Separator
        sArr = Split(sLine, sSeparator)
        ' Starting at -1 makes the next NextToken call return piece 0.
        nPos = -1
    End Sub

    Public Function NextToken() As String
        ' After the last piece, each call returns String.Empty, so an empty piece and the end look
        ' alike.
        If nPos < UBound(sArr) Then
            nPos += 1
            Return sArr(nPos)
        Else
            Return String.Empty
        End If
    End Function
#End Region

End Class
