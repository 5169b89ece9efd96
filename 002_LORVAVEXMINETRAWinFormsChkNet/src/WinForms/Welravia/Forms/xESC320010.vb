Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Global.LORVAVEX.MINETRA.WinForms.Welravia.Forms
''' <summary>
''' The client's configuration of the project (Config99): the client's name, the mail server the
''' program sends with, whether it sends usage statistics, and the background image of the main
''' window. Aceptar needs the client's name and stores the configuration.
''' </summary>
Public Class xESC320010

    ''' <summary>
    ''' Read in OnLoad and written back whole by Aceptar, so values the form does not show keep what
    ''' was stored.
    ''' </summary>
    Private m_Config As CLS_WelraviaConfigurationInfo
    ''' <summary>
    ''' Stays empty unless an image is picked; Aceptar replaces the stored image only when this is
    ''' set.
    ''' </summary>
    Private m_ImagePath As String = String.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Without a stored configuration, a new empty one is edited, and Save then stores it.
        m_Config = If(New CLS_ClientConfiguration().GetConfig(), New CLS_WelraviaConfigurationInfo)
        Me.ClientNameTextBox.Text = m_Config.ClientName
        Me.SmtpServerTextBox.Text = m_Config.SmtpServer
        ' Clamped to 0–65535 so that an odd stored port still loads; for example, 70000 shows as
        ' 65535.
        Me.SmtpPortNumericUpDown.Value = Math.Max(0, Math.Min(65535, m_Config.SmtpPort))
        Me.SmtpLoginTextBox.Text = m_Config.SmtpLogin
        Me.SmtpPassTextBox.Text = m_Config.SmtpPass
        Me.SmtpSSLCheckBox.Checked = m_Config.SmtpSSL
        Me.SendStatisticsCheckBox.Checked = m_Config.SendStatistics
        If m_Config.Image IsNot Nothing AndAlso m_Config.Image.Length > 0 Then
            Using stream As New IO.MemoryStream(m_Config.Image)
                ' Copying into a new Bitmap lets the stream be disposed, which an image from
                ' Image.FromStream cannot survive on its own.
                Me.ImagePictureBox.Image = New Bitmap(Image.FromStream(stream))
            End Using
        End If
    End Sub

    Private Sub ImageButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImageButton.Click
        If Me.ImageOpenFileDialog.ShowDialog(Me) = DialogResult.OK Then
            m_ImagePath = Me.ImageOpenFileDialog.FileName
            ' Preview only; the file's bytes are read when Aceptar is pressed.
            Me.ImagePictureBox.Image = New Bitmap(m_ImagePath)
        End If
    End Sub

    Private Sub AcceptButtonControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AcceptButtonControl.Click
        If String.IsNullOrWhiteSpace(Me.ClientNameTextBox.Text) Then
            Me.ErrorLabel.Text = "Escriba el nombre del cliente."
            Me.ClientNameTextBox.Focus()
            Return
        End If
        With m_Config
            .ClientName = Me.ClientNameTextBox.Text.Trim()
            .SmtpServer = Me.SmtpServerTextBox.Text.Trim()
            .SmtpPort = CInt(Me.SmtpPortNumericUpDown.Value)
            .SmtpLogin = Me.SmtpLoginTextBox.Text.Trim()
            .SmtpPass = Me.SmtpPassTextBox.Text
            .SmtpSSL = Me.SmtpSSLCheckBox.Checked
            .SendStatistics = Me.SendStatisticsCheckBox.Checked
            If m_ImagePath.Length > 0 Then
                .Image = IO.File.ReadAllBytes(m_ImagePath)
                .ImageName = m_ImagePath
            End If
        End With
        ' A failed save keeps the dialog open with the reason. m_Config already holds the edited
        ' values, so another Aceptar tries again with them.
        Try
            Call New CLS_ClientConfiguration().Save(m_Config)
        Catch ex As Exception
            Me.ErrorLabel.Text = String.Format("No se pudo guardar la configuración: {0}", ex.Message)
            Return
        End Try
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace
