' Pairs a book source field with a target prompt; the only constructor takes both values.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ComplementaryTemplateControlRelationInfo

    Public Sub New(ByVal pBookSourceField As String, ByVal pTargetPrompt As String)
        BookSourceField = pBookSourceField
        TargetPrompt = pTargetPrompt
    End Sub

    Public Property BookSourceField As String

    Public Property TargetPrompt As String

End Class
End Namespace
