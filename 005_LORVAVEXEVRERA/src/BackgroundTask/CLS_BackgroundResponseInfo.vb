' Carries one report from a background worker: message texts, one value slot per type, a SQL
' stage, a free-text stage, and optional dictionary and object payloads. Strings start empty and
' numbers zero, so unset fields read as blank.
Namespace BackgroundTask
Public Class CLS_BackgroundResponseInfo
    Public Enum StepSQLType
        None = 0
        Selecting = 1
        Inserting = 2
        Updating = 3
        Deleting = 4
    End Enum
    ''' <summary>
    ''' Stages of a download and verification task, for StepCustom.
    ''' </summary>
    Public Enum StepType
        Start = 0
        CheckDownload = 1
        CheckVerify = 2
        Completed = 3
        Cancel = 4
    End Enum
    Public Property IsProcessing As Boolean = False
    Public Property MssgGral As String = String.Empty
    Public Property MssgDet As String = String.Empty
    Public Property MssgError As String = String.Empty

    Public Property StrValue As String = String.Empty
    Public Property IntValue As Integer = 0
    Public Property DoubleValue As Double = 0
    Public Property DecimalValue As Decimal = 0
    Public Property BoolValue As Boolean = False
    ''' <summary>
    ''' Each instance gets its own empty DataTable.
    ''' </summary>
    Public Property TableValue As DataTable = New DataTable


    Public Property StepSQL As StepSQLType = StepSQLType.None
    ''' <summary>
    ''' Typed String rather than StepType and left without a default, so an unset value is Nothing.
    ''' </summary>
    Public Property StepCustom As String

    ''' <summary>
    ''' DictionaryEntry is a structure, so Nothing here yields an entry with null Key and Value.
    ''' </summary>
    Public Property DictionaryPair As DictionaryEntry = Nothing
    Public Property DictionaryList As List(Of DictionaryEntry) = Nothing

    Public Property Obj As Object = Nothing
    Public Property ObjList As List(Of Object) = Nothing

    Public Sub New()

    End Sub

End Class
End Namespace
