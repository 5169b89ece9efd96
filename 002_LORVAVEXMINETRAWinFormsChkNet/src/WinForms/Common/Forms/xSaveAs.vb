Namespace Global.LORVAVEX.MINETRA.WinForms.Common.Forms
''' <summary>
''' Asks for a name. Aceptar takes a name that is not blank and is not one of NotAllowedNames
''' (compared without case and surrounding spaces) and closes with OK; SelectedName is the name
''' without surrounding spaces. A name it refuses stays, with the reason under it.
''' </summary>
Public Class xSaveAs

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Names already in use; Nothing when there are none.
    ''' </summary>
    Public Property NotAllowedNames As List(Of String)

    ''' <summary>
    ''' The accepted name; String.Empty until the user accepts one.
    ''' </summary>
    Public Property SelectedName As String = String.Empty

    Private Sub AcceptButtonControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AcceptButtonControl.Click
        Dim name As String = Me.NameTextBox.Text.Trim()
        If name.Length = 0 Then
            Me.ErrorLabel.Text = "Escriba un nombre."
        ElseIf Me.NotAllowedNames IsNot Nothing AndAlso Me.NotAllowedNames.Exists(Function(used) String.Equals(If(used, String.Empty).Trim(), name, StringComparison.OrdinalIgnoreCase)) Then
            Me.ErrorLabel.Text = String.Format("El nombre {0} ya está en uso.", name)
        Else
            Me.SelectedName = name
            Me.DialogResult = DialogResult.OK
            Me.Close()
            Return
        End If
        Me.NameTextBox.Focus()
    End Sub

End Class
End Namespace
