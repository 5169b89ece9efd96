Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects
Imports Xunit

Public Class DorvovikLayerTests
    <Fact>
    Public Sub AFlagThatEndsBeforeItStartsLastsHalfAnHour()
        Dim Start As New Date(2024, 3, 1, 10, 0, 0)
        Dim Flag As New CLS_MessageInfo With {.MessageType = CLS_MessageInfo.eMessageType.Flag, .DestinationId = 2, .SenderId = 1, .SenderName = "Ana",
                                              .Message = "Junta", .InitialDate = Start, .FinalDate = Start.AddHours(-1)}
        ' ConfigurationIsValid accepts the flag and also rewrites its FinalDate. A final date one
        ' hour before the start (9:00 for a 10:00 start) comes out as the start plus 30 minutes,
        ' 10:30, which the next line checks.
        Assert.True(New CLS_Message().ConfigurationIsValid(Flag))
        Assert.Equal(Start.AddMinutes(30), Flag.FinalDate)
    End Sub

    <Fact>
    Public Sub AMailNeedsASubject()
        Dim Mail As New CLS_MessageInfo With {.MessageType = CLS_MessageInfo.eMessageType.Mail, .DestinationId = 2, .SenderId = 1, .SenderName = "Ana",
                                              .HTMLField = "<p>Hola</p>"}
        ' A mail that has a sender, a destination and an HTML body but no subject is rejected. The
        ' expected message must match the exception's text exactly, including its prefix.
        Dim ex = Assert.Throws(Of Exception)(Function() New CLS_Message().ConfigurationIsValid(Mail))
        Assert.Equal("CLS_Message.ConfigurationIsValid: CLS_Message.ConfigurationIsValid: Debe especificar el asunto del mensaje.", ex.Message)
    End Sub

    <Fact>
    Public Sub AUserWithoutLoginIsNotSaved()
        ' Save rejects a user whose Login is unset, here one with only Initials. Assert.Throws(Of
        ' Exception) passes only for that exact type, not for a subclass.
        Dim ex = Assert.Throws(Of Exception)(Function() New CLS_User().Save(New CLS_UserInfo With {.Initials = "AG"}))
        Assert.Equal("CLS_Usuario: User login must be defined before save.", ex.Message)
    End Sub
End Class
