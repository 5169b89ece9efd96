' Dialog that lets the user enter a code and a name. It reports through IsConfirmed whether it was
' closed by a valid Accept, which requires a non-blank name, rather than by any other means.
Partial Public NotInheritable Class SectionSearchForm
    Inherits LORVAVEX.EVRERA.Forms.Generic.FRM_EBook_Grl1


    ''' <summary>
    ''' Set only by a successful Accept and read through IsConfirmed after the form closes.
    ''' </summary>
    Private rw As Boolean = False

    Public Sub New()
        'El Diseñador de Windows Forms requiere esta llamada.
        MyBase.New()
        'Agregar cualquier código de inicialización después de llamar a InitializeComponent
        InitializeComponent()
    End Sub

    Public Function IsConfirmed() As Boolean
        Return Me.rw
    End Function

#Region " Eventos "

    Private Sub SearchButton_Click( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles SearchButton.Click

        ' Search only unlocks the code box for typing; no lookup runs here.
        CodeTextBox.ReadOnly = False

    End Sub

    Private Sub AcceptButton_Click( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles AcceptButton.Click

        Try
            ' bContinua, inherited, blocks re-entry while a click is being handled; Finally sets
            ' it back to True on every exit, including the Exit Sub taken for an empty name.
            If bContinua Then
                Me.Cursor = Cursors.WaitCursor
                bContinua = False
                ' A blank name shows a message, keeps the form open and leaves rw False.
                If (NameTextBox.Text.Trim = String.Empty) Then
                    MessageBox.Show(LORVAVEX.EVRERA.Notifications.Messages.MSG0035)
                    Exit Sub
                End If
                rw = True
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("Error presentado en el método: " & _
                            ex.TargetSite.Name & _
                            " El mensaje de error es: " & ex.Message, _
                            "Error", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            bContinua = True
        End Try
    End Sub

#End Region

End Class
