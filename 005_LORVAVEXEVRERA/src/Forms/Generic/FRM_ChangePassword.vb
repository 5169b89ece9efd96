Namespace Forms.Generic
''' <summary>
''' The dialog of Funciones.ChPass_: current password, new password and its confirmation.
''' </summary>
Friend Class FRM_ChangePassword
    Inherits Form

    ''' <summary>
    ''' All three boxes mask what is typed.
    ''' </summary>
    Private ReadOnly CurrentTextBox As New TextBox With {.UseSystemPasswordChar = True, .Width = 200}
    Private ReadOnly NewTextBox As New TextBox With {.UseSystemPasswordChar = True, .Width = 200}
    Private ReadOnly ConfirmTextBox As New TextBox With {.UseSystemPasswordChar = True, .Width = 200}

    ''' <summary>
    ''' Returns the text exactly as typed, untrimmed. Checking it is left to the caller, as ChPass_
    ''' does through ValidatePasswordChange.
    ''' </summary>
    Public ReadOnly Property CurrentPassword As String
        Get
            Return CurrentTextBox.Text
        End Get
    End Property

    Public ReadOnly Property NewPassword As String
        Get
            Return NewTextBox.Text
        End Get
    End Property

    Public ReadOnly Property ConfirmPassword As String
        Get
            Return ConfirmTextBox.Text
        End Get
    End Property

    Public Sub New()
        Me.Text = "Cambiar contraseña"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.AutoSize = True
        Me.AutoSizeMode = AutoSizeMode.GrowAndShrink

        ' With two columns, controls fill row by row, so each label lands left of its box and the
        ' two buttons share the last row.
        Dim layout As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Padding = New Padding(10)}
        layout.Controls.Add(New Label With {.Text = "Contraseña actual:", .AutoSize = True})
        layout.Controls.Add(CurrentTextBox)
        layout.Controls.Add(New Label With {.Text = "Nueva contraseña:", .AutoSize = True})
        layout.Controls.Add(NewTextBox)
        layout.Controls.Add(New Label With {.Text = "Confirmar contraseña:", .AutoSize = True})
        layout.Controls.Add(ConfirmTextBox)
        ' OK closes the dialog whatever was typed. ChPass_ then validates and reshows the same
        ' instance, so the typed text is kept for correction.
        Dim okButton As New Button With {.Text = "Aceptar", .DialogResult = DialogResult.OK}
        Dim cancelButtonControl As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}
        layout.Controls.Add(okButton)
        layout.Controls.Add(cancelButtonControl)
        Me.Controls.Add(layout)
        ' Enter acts as OK and Escape as Cancel.
        Me.AcceptButton = okButton
        Me.CancelButton = cancelButtonControl
    End Sub

End Class
End Namespace
