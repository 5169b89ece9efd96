''' <summary>
''' What funciones.ChechSessionsLicences does with the user's session on this computer.
''' </summary>
Public Enum SessionCheckType
    ''' <summary>Closes the session: the user leaves the program or the project.</summary>
    Close = 0
    ''' <summary>Opens the session, after checking the sessions the licence allows and those of the same user elsewhere.</summary>
    Duplicity = 1
End Enum
