''' <summary>
''' The steps CLS_SatelliteInstaller posts through its callback (StepCustom) while it checks
''' requirements, downloads and updates satellites.
''' </summary>
Public Class CLS_ProductIDs
    Public Const ProcessVerifyRequirements As String = "ProcessVerifyRequirements"
    Public Const ProcessDownload As String = "ProcessDownload"
    Public Const ProcessUPDATE As String = "ProcessUPDATE"
    Public Const ProgressCompleted As String = "ProgressCompleted"
    Public Const ProgressERROR As String = "ProgressERROR"
    Public Const ProgressSTOPPED As String = "ProgressSTOPPED"
End Class
