''' <summary>
''' Tells the user of a fault the program found; the text goes in xVerifyDuplicityForm.
''' </summary>
Public Class ErrorDialog

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
