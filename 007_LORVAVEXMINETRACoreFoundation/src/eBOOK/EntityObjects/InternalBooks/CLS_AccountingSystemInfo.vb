' Describes one configured accounting system: its code, name and description, plus the identifiers
' of the books and reports it uses, such as the chart of accounts, vouchers, balances, budgets and
' monthly or annual ledgers. CLS_DataBaseFields gives the column name for each property. Most
' names match the property, but a few differ, so mapping by property name would miss those
' columns.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_AccountingSystemInfo

#Region "Propiedades"
    Property Id As Int32
    Property Clave As String
    Property Nombre As String
    Property Descripcion As String
    Property IdBalanzaComprobacion As Int32
    Property IdBalanzaComprobacionAnual As Int32
    Property IdCatalogoCuentas As Int32
    Property IdCatalogoDeptos As Int32
    Property IdBookPolizas As Int32
    Property IdBookSaldos As Int32
    Property IdBookPresupuestos As Int32
    Property IdCapturaContable As Int32
    Property IdPolizasPorFecha As Int32
    Property IdPolizasXFechaResumen As Int32
    Property IdAuxMensual As Int32
    Property IdAuxAnual As Int32
    ''' <summary>
    ''' This flag and lBloquearEditarPolizas are held as String, not Boolean, so callers work with
    ''' their text.
    ''' </summary>
    Property EsEmpresaConsolidadora As String
    Property lBloquearEditarPolizas As String
    Property BookRelacionCuentaDepto As Int32
    ''' <summary>
    ''' From here on, several book identifiers are String while the earlier ones are Int32, so code
    ''' must convert them before comparing them with the integer Ids.
    ''' </summary>
    Property IdAuxiliarMensualDepto As String
    Property IdAuxiliarMensualDeptoNivel As String
    Property IdAuxiliarAnualDepto As String
    Property IdAuxiliarAnualDeptoNivel As String
    Property IdPolizasXFechaResumenDepto As String
    Property IdEstadoResultados As String
    Property IdEstadoResultadosxDepto As String
    Property IdBalanceGeneral As String

#End Region

    Public Class CLS_DataBaseFields
        ''' <summary>
        ''' The key property Id is stored in column Num_Doc, not Id.
        ''' </summary>
        Public Const Id As String = "Num_Doc"
        Public Const Clave As String = "Clave"
        Public Const Nombre As String = "Nombre"
        Public Const Descripcion As String = "Descripcion"
        Public Const IdBalanzaComprobacion = "IdBalanzaComprobacion"
        Public Const IdBalanzaComprobacionAnual = "IdBalanzaComprobacionAnual"
        Public Const IdCatalogoCuentas = "IdCatalogoCuentas"
        Public Const IdCatalogoDeptos = "IdCatalogoDeptos"
        Public Const IdBookPolizas = "IdBookPolizas"
        Public Const IdBookSaldos = "IdBookSaldos"
        Public Const IdBookPresupuestos = "IdBookPresupuestos"
        Public Const IdCapturaContable = "IdCapturaContable"
        Public Const IdPolizasPorFecha = "IdPolizasPorFecha"
        Public Const IdPolizasXFechaResumen = "IdPolizasXFechaResumen"
        Public Const IdAuxMensual = "IdAuxMensual"
        Public Const IdAuxAnual = "IdAuxAnual"
        ''' <summary>
        ''' Property BookRelacionCuentaDepto maps to column BookRelCuentaDepto; the constant's name
        ''' has an Id prefix that the property lacks.
        ''' </summary>
        Public Const IdBookRelacionCuentaDepto = "BookRelCuentaDepto"
        Public Const IdAuxiliarMensualDepto = "IdAuxiliarMensualDepto"
        Public Const IdAuxiliarMensualDeptoNivel = "IdAuxiliarMensualDeptoNivel"
        Public Const IdAuxiliarAnualDepto = "IdAuxiliarAnualDepto"
        Public Const IdAuxiliarAnualDeptoNivel = "IdAuxiliarAnualDeptoNivel"
        ''' <summary>
        ''' The column name uses a lowercase x, unlike the property's uppercase X, which matters
        ''' wherever name lookups are case-sensitive.
        ''' </summary>
        Public Const IdPolizasXFechaResumenDepto = "IdPolizasxFechaResumenDepto"
        Public Const IdEstadoResultados = "IdEstadoResultados"
        Public Const IdEstadoResultadosxDepto = "IdEstadoResultadosxDepto"
        Public Const IdBalanceGeneral = "IdBalanceGeneral"
        Public Const EsEmpresaConsolidadora = "EsEmpresaConsolidadora"
        ''' <summary>
        ''' Property lBloquearEditarPolizas is read from and written to column lEditarPolizas.
        ''' </summary>
        Public Const lBloquearEditarPolizas = "lEditarPolizas"
    End Class
End Class
End Namespace
