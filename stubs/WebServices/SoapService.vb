' Stand-in, not the real services: the base of each stand-in endpoint. It reads the operation's
' wrapped request element and gives back its wrapped response element (SOAP document/literal).
Public MustInherit Class SoapService
    ''' <summary>Answers one operation; an exception becomes a SOAP fault.</summary>
    Public MustOverride Function Answer(ByVal operation As String, ByVal request As XElement) As XElement

    ''' <summary>The text of a request parameter, Nothing when the caller sent none.</summary>
    Protected Shared Function Param(ByVal request As XElement, ByVal name As String) As String
        Dim element As XElement = Arg(request, name)
        Return If(element Is Nothing, Nothing, element.Value)
    End Function

    Protected Shared Function Arg(ByVal request As XElement, ByVal name As String) As XElement
        Return request.Elements().FirstOrDefault(Function(e) e.Name.LocalName = name)
    End Function

    ''' <summary>The response element of the operation, holding its result.</summary>
    Protected Shared Function Reply(ByVal request As XElement, ByVal result As Object) As XElement
        Dim ns As XNamespace = request.Name.Namespace
        Dim operation As String = request.Name.LocalName
        Return New XElement(ns + (operation & "Response"), New XElement(ns + (operation & "Result"), result))
    End Function

    Protected Shared Function Unknown(ByVal operation As String) As Exception
        Return New NotSupportedException("Unknown operation " & operation)
    End Function
End Class
