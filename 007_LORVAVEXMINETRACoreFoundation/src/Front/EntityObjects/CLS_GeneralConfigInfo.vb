' Holds one general configuration record: BookName names its store, each Field_ constant gives a
' column key, and each integer property holds the value for one key. Constants and properties pair
' one to one, so adding a value means adding both.
Namespace Front.EntityObjects
    Public Class CLS_GeneralConfigInfo

        '======================================================================
        ' Files
        '======================================================================
        Public Const BookName As String = "iFrontGeneralConfig"

        '======================================================================
        ' Fields
        '======================================================================

        Public Const Field_Id As String = "num_doc"
        ''' <summary>
        ''' From here on, each key string spells its property name exactly; only Field_Id differs,
        ''' mapping Id to "num_doc".
        ''' </summary>
        Public Const Field_Tab_EstBookId As String = "Tab_EstBookId"
        Public Const Field_Tabcia73BookId As String = "Tabcia73BookId"
        Public Const Field_Db_DatosBookId As String = "Db_DatosBookId"
        Public Const Field_Db_CapctBookId As String = "Db_CapctBookId"
        Public Const Field_Tab_tcBookId As String = "Tab_tcBookId"
        Public Const Field_Tab_htBookId As String = "Tab_htBookId"
        Public Const Field_TabConfBookId As String = "TabConfBookId"
        Public Const Field_FR240010BookId As String = "FR240010BookId"

        '----------------------------------------------------------------------
        ' Entity Fields
        '----------------------------------------------------------------------

        Public Property Id As Integer
        ''' <summary>
        ''' Each property is an Integer that reads zero until it is set, so an unset value and a
        ''' stored zero look alike.
        ''' </summary>
        Public Property Tab_EstBookId As Integer
        Public Property Tabcia73BookId As Integer
        Public Property Db_DatosBookId As Integer
        Public Property Db_CapctBookId As Integer
        Public Property Tab_tcBookId As Integer
        Public Property Tab_htBookId As Integer
        Public Property TabConfBookId As Integer
        Public Property FR240010BookId As Integer

    End Class

End Namespace
