''' <summary>
''' Steps (StepCustom) that xCNC280010 receives from CLS_SatelliteInstaller and from itself.
''' VERIFY_REQUIREMENTS_INSTALL and STEP_CUSTOM.VerifyRequirementstInstall are the steps that
''' CLS_Processes.SetProgressStatus and SetRequirementStatus post.
''' </summary>
Public Module ConstantesInstalador
    Public Const VERIFY_REQUIREMENTS_INSTALL As String = "UpdateStatusProcess"
    Public Const THROBBER_RUN_BACKGROUND_PLEASE_WAIT As String = "ThrobberRunBackgroundPleaseWait"
    Public Const THROBBER_STOP_BACKGROUND_PLEASE_WAIT_2 As String = "ThrobberStopBackgroundPleaseWait"
    ''' <summary>
    ''' The start of the message of every installer step cancelled by the user.
    ''' </summary>
    Public Const CANCELAR_PROCESO As String = "Proceso cancelado"
End Module

Public Class STEP_CUSTOM
    Public Const InstallDependencies As String = "InstallDependencies"
    Public Const VerifyRequirementstInstall As String = "UpdateRequirementsStepInfo"
End Class
