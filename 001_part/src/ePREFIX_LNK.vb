''' <summary>
''' The option codes of the main window's menu. A code is a prefix (PREFIX_BOOK or PREFIX_LINK)
''' followed by what the option opens: a window of this program, by its class name, or else an
''' eBook book, by its name in the book registry (CONF_BLOQ.NOMBRE). clsOption reads it.
''' </summary>
Public Module ePREFIX_LNK

    ''' <summary>
    ''' PerformOption tests PREFIX_BOOK before PREFIX_LINK, ignoring case, and strips only the first
    ''' prefix that matches; a code that is nothing but a prefix leaves an empty name, which it
    ''' refuses with an exception.
    ''' </summary>
    Public Const PREFIX_BOOK As String = "eBOOK_"
    Public Const PREFIX_LINK As String = "e_"

    ''' <summary>
    ''' Example: "e_SRVCNS" loses "e_" and becomes "SRVCNS". That opens a window class of this
    ''' assembly named SRVCNS, in any case, if it has a parameterless constructor. Otherwise it
    ''' opens the registry book named SRVCNS.
    ''' </summary>
    Public Const e_SRVCNS As String = "e_SRVCNS"
    ''' <summary>
    ''' For these codes the part after "eBOOK_", here "Ac010030", is first matched against window
    ''' class names, ignoring case, and only then looked up as a book, so a form with the same name
    ''' as a book opens instead of the book.
    ''' </summary>
    Public Const eBOOK_Ac010030 As String = "eBOOK_Ac010030"
    Public Const eBOOK_Acc010070 As String = "eBOOK_Acc010070"
    Public Const eBOOK_AceitesQuemados As String = "eBOOK_AceitesQuemados"
    Public Const eBOOK_Clientes As String = "eBOOK_Clientes"
    Public Const eBOOK_Complaint As String = "eBOOK_Complaint"
    Public Const eBOOK_Corrosivas As String = "eBOOK_Corrosivas"
    Public Const eBOOK_DesactivarMetales As String = "eBOOK_DesactivarMetales"
    Public Const eBOOK_DimPotPi As String = "eBOOK_DimPotPi"
    Public Const eBOOK_eAB_PER As String = "eBOOK_eAB_PER"
    Public Const eBOOK_eBook As String = "eBOOK_eBook"
    Public Const eBOOK_EMA As String = "eBOOK_EMA"
    Public Const eBOOK_EquiposLab As String = "eBOOK_EquiposLab"
    Public Const eBOOK_Figuras As String = "eBOOK_Figuras"
    Public Const eBOOK_Frecuencia As String = "eBOOK_Frecuencia"
    Public Const eBOOK_Gases As String = "eBOOK_Gases"
    Public Const eBOOK_GraficosAuditoria As String = "eBOOK_GraficosAuditoria"
    Public Const eBOOK_HORARIOS As String = "eBOOK_HORARIOS"
    Public Const eBOOK_inmediatosespcial As String = "eBOOK_inmediatosespcial"
    Public Const eBOOK_LIE_CICLE As String = "eBOOK_LIE_CICLE"
    Public Const eBOOK_LIFEC As String = "eBOOK_LIFEC"
    Public Const eBOOK_MatPrimas As String = "eBOOK_MatPrimas"
    Public Const eBOOK_Metales As String = "eBOOK_Metales"
    Public Const eBOOK_mezcla As String = "eBOOK_mezcla"
    Public Const eBOOK_mtt001 As String = "eBOOK_mtt001"
    Public Const eBOOK_Multielementales As String = "eBOOK_Multielementales"
    Public Const eBOOK_NormasInternas As String = "eBOOK_NormasInternas"
    Public Const eBOOK_OfComercial As String = "eBOOK_OfComercial"
    Public Const eBOOK_ParametrosEspeciales As String = "eBOOK_ParametrosEspeciales"
    Public Const eBOOK_PatronesIndiv As String = "eBOOK_PatronesIndiv"
    Public Const eBOOK_PedidoServicios As String = "eBOOK_PedidoServicios"
    Public Const eBOOK_Personal As String = "eBOOK_Personal"
    Public Const eBOOK_PHI As String = "eBOOK_PHI"
    Public Const eBOOK_Plantas As String = "eBOOK_Plantas"
    Public Const eBOOK_Preparaciones As String = "eBOOK_Preparaciones"
    Public Const eBOOK_Price As String = "eBOOK_Price"
    Public Const eBOOK_Promedios As String = "eBOOK_Promedios"
    Public Const eBOOK_QUERY As String = "eBOOK_QUERY"
    Public Const eBOOK_R7 As String = "eBOOK_R7"
    Public Const eBOOK_recepciondeimmediatosempleado As String = "eBOOK_recepciondeimmediatosempleado"
    Public Const eBOOK_Rechazos1 As String = "eBOOK_Rechazos1"
    ''' <summary>
    ''' "Renumerar Líneas": the table editor, which saves the rows renumbered in steps of 100.
    ''' </summary>
    Public Const eBOOK_RENUMERAR As String = "eBOOK_TableEditorForm"
    ''' <summary>
    ''' Only a constant's value reaches clsOption; its name is never read, as eBOOK_RENUMERAR shows
    ''' with a value that differs from its name.
    ''' </summary>
    Public Const eBOOK_RetornodeMuestras As String = "eBOOK_RetornodeMuestras"
    Public Const eBOOK_SHIPMENT_LET As String = "eBOOK_SHIPMENT_LET"
    Public Const eBOOK_shipmentmuestrasdespacho As String = "eBOOK_shipmentmuestrasdespacho"
    Public Const eBOOK_solTrabajo As String = "eBOOK_solTrabajo"
    Public Const eBOOK_TIME_DELV As String = "eBOOK_TIME_DELV"
    Public Const eBOOK_TimeT001 As String = "eBOOK_TimeT001"
    Public Const eBOOK_Tipospapp As String = "eBOOK_Tipospapp"
    Public Const eBOOK_TiposporAplicacion As String = "eBOOK_TiposporAplicacion"
    Public Const eBOOK_ViscosityM As String = "eBOOK_ViscosityM"
    ''' <summary>
    ''' When the name matches no window and the registry returns no book with an Id above 0,
    ''' PerformOption throws "No existe el libro" with that name.
    ''' </summary>
    Public Const eBOOK_WELRAVIA As String = "eBOOK_WELRAVIA"

End Module
