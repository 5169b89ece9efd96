Namespace Global.LORVAVEX.MINETRA.WinForms
''' <summary>
''' Conductímetro: brings a conductivity measured at the sample's temperature to the reference
''' temperature of 25 °C with a linear temperature coefficient, κ25 = κT / (1 + α (T - 25)).
''' The result follows the values as they are typed.
''' </summary>
Public Class xEBC550010

    Private Const ReferenceTemperature As Decimal = 25D

    Public Sub New()
        InitializeComponent()
        Me.ShowCompensated()
    End Sub

    Private Sub Values_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MeasuredNumericUpDown.ValueChanged, TemperatureNumericUpDown.ValueChanged, CoefficientNumericUpDown.ValueChanged
        Me.ShowCompensated()
    End Sub

    Private Sub ShowCompensated()
        Dim factor As Decimal = 1D + Me.CoefficientNumericUpDown.Value / 100D * (Me.TemperatureNumericUpDown.Value - ReferenceTemperature)
        Me.ResultLabel.Text = If(factor <= 0D, "-", (Me.MeasuredNumericUpDown.Value / factor).ToString("N2"))
    End Sub

End Class
End Namespace
