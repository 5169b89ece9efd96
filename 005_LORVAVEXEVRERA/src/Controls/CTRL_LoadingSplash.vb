Imports DevExpress.Utils

Namespace Controls
''' <summary>
''' "Please wait" panel laid over a window or control while a task runs: a caption, a
''' description and, by type, a running bar, a progress bar (Downloads, moved by
''' SetProgressValue) or no bar (None). It is added to its owner on the first Show and kept on
''' top of the owner's other controls; HorzAlignment places it left (Near), right (Far) or in the
''' middle (Center, Default). Calls from another thread are passed to the owner's thread.
''' </summary>
Public Class CTRL_LoadingSplash
    Inherits Panel

    Public Enum eLoadingType
        None
        Normal
        Panel
        Ring
        Waiting
        WaitingProcess
        Downloads
    End Enum

    Private ReadOnly Owner As Control
    Private ReadOnly Alignment As HorzAlignment
    Private ReadOnly CaptionLabel As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Tahoma", 9.75!, FontStyle.Bold)}
    Private ReadOnly DescriptionLabel As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Private ReadOnly Bar As ProgressBar

    Public Sub New(ByVal Owner As Control, ByVal LoadingType As eLoadingType, ByVal Alignment As HorzAlignment)
        Me.Owner = Owner
        Me.Alignment = Alignment
        Me.Size = New Size(320, 96)
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.BackColor = SystemColors.Window
        Me.Padding = New Padding(8)
        Me.Visible = False
        Me.CaptionLabel.Text = "Espere..."
        Me.DescriptionLabel.Text = "Cargando datos..."
        Me.Controls.Add(DescriptionLabel)
        If LoadingType <> eLoadingType.None Then
            Bar = New ProgressBar With {.Dock = DockStyle.Bottom, .Height = 16, .Minimum = 0, .Maximum = 100,
                                        .Style = If(LoadingType = eLoadingType.Downloads, ProgressBarStyle.Continuous, ProgressBarStyle.Marquee)}
            Me.Controls.Add(Bar)
        End If
        Me.Controls.Add(CaptionLabel)
    End Sub

    Private Function OnOwnerThread(ByVal Action As Action) As Boolean
        If Owner IsNot Nothing AndAlso Owner.InvokeRequired Then
            Owner.BeginInvoke(Action)
            Return True
        End If
        Return False
    End Function

    Private Sub Place()
        If Owner Is Nothing Then Return
        Dim area As Rectangle = Owner.ClientRectangle
        Dim left As Integer
        Select Case Alignment
            Case HorzAlignment.Near : left = 0
            Case HorzAlignment.Far : left = area.Width - Width
            Case Else : left = (area.Width - Width) \ 2
        End Select
        Location = New Point(Math.Max(0, left), Math.Max(0, (area.Height - Height) \ 2))
    End Sub

    Public Shadows Sub Show()
        If OnOwnerThread(AddressOf Show) Then Return
        If Owner IsNot Nothing AndAlso Not Owner.Controls.Contains(Me) Then Owner.Controls.Add(Me)
        Place()
        Visible = True
        BringToFront()
        Update()
    End Sub

    Public Shadows Sub Show(ByVal Caption As String, ByVal Description As String)
        If OnOwnerThread(Sub() Show(Caption, Description)) Then Return
        SetCaption(Caption)
        SetDescription(Description)
        Show()
    End Sub

    Public Shadows Sub Hide()
        If OnOwnerThread(AddressOf Hide) Then Return
        Visible = False
    End Sub

    Public Sub SetCaption(ByVal Caption As String)
        If OnOwnerThread(Sub() SetCaption(Caption)) Then Return
        CaptionLabel.Text = Caption
    End Sub

    Public Sub SetDescription(ByVal Description As String)
        If OnOwnerThread(Sub() SetDescription(Description)) Then Return
        DescriptionLabel.Text = Description
    End Sub

    ''' <summary>
    ''' Percentage shown by a Downloads bar; values outside 0 to 100 are held at the limits.
    ''' </summary>
    Public Sub SetProgressValue(ByVal Value As Integer)
        If OnOwnerThread(Sub() SetProgressValue(Value)) Then Return
        If Bar IsNot Nothing AndAlso Bar.Style <> ProgressBarStyle.Marquee Then Bar.Value = Math.Min(100, Math.Max(0, Value))
    End Sub

End Class
End Namespace
