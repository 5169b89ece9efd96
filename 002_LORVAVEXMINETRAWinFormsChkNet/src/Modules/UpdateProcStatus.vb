''' <summary>
''' Result of updating one product of a project (CLS_SatelliteInstaller.CLS_ProductInfo.UpdateCompleted).
''' The values are those CLS_ProjectInfo.UpdateCompleted sums up: 2 when every product completed,
''' 3 otherwise, and the same numbers as CLS_Process.StatusStepType._Completed and _Error.
''' </summary>
Public Enum UpdateProcStatus
    Completed = 2
    Failed = 3
End Enum
