Namespace eBOOK.EntityObjects.InternalBooks
''' <summary>
''' One background process run: header values, ten content fields and a list of detail rows. Both
''' constructors stamp the start time, so a new instance already reads as started.
''' </summary>
Public Class CLS_ResultadoProceso_Info

    ''' <summary>
    ''' ProcessCode is stored as given, with no check for Nothing or empty.
    ''' </summary>
    Public Sub New(ByVal ProcessCode As String)
        ' Me is required because the parameter shadows the property. A bare ProcessCode =
        ' ProcessCode would assign the parameter to itself and leave the property Nothing.
        Me.ProcessCode = ProcessCode
        ' Date.Now is local time, taken when the object is built rather than when the process
        ' begins. Set StartDate again if the object is created early.
        StartDate = Date.Now
        ' Date is a value type, so Nothing becomes Date.MinValue, not null. Detect an unfinished
        ' run by comparing EndDate with Date.MinValue.
        EndDate = Nothing
        ' The list starts empty so detail rows can be added at once. The setter is public, so a
        ' caller can still replace the list with Nothing.
        FieldsRelations = New List(Of CLS_FieldRelation_Info)
    End Sub
    ''' <summary>
    ''' This constructor leaves ProcessCode as Nothing. Its other defaults match the constructor
    ''' above, and a change to one must be copied to the other.
    ''' </summary>
    Public Sub New()
        StartDate = Date.Now
        EndDate = Nothing
        FieldsRelations = New List(Of CLS_FieldRelation_Info)
    End Sub
    ''' <summary>
    ''' EJECUCION - ID
    ''' </summary>
    ''' <value>PK_IDRP</value>
    ''' <returns>PK_IDRP</returns>
    Public Property Id As Int32

    ''' <summary>
    ''' EJECUCION - ID
    ''' </summary>
    ''' <value>CAE_EXEC</value>
    ''' <returns>CAE_EXEC</returns>
    Public Property ExecutionKey As String

    ''' <summary>
    ''' EJECUCION - PROCESO
    ''' </summary>
    ''' <value>CAE_PROC</value>
    ''' <returns>CAE_PROC</returns>
    Public Property ProcessCode As String

    ''' <summary>
    ''' EJECUCION - FECHAINICIO
    ''' </summary>
    ''' <value>FEC_INI</value>
    ''' <returns>FEC_INI</returns>
    Public Property StartDate As Date

    ''' <summary>
    ''' EJECUCION - FECHAFIN
    ''' </summary>
    ''' <value>FEC_FIN</value>
    ''' <returns>FEC_FIN</returns>
    Public Property EndDate As Date
    ''' <summary>
    ''' EJECUCION - Titulo
    ''' </summary>
    ''' <value>TIT_TITU</value>
    ''' <returns>TIT_TITU</returns>
    Public Property Caption As String

    ''' <summary>
    ''' EJECUCION - DESCRIPCION
    ''' </summary>
    ''' <value>DSC_DESC</value>
    ''' <returns>DSC_DESC</returns>
    Public Property Description As String
    ''' <summary>
    ''' EJECUCION - ESTADO
    ''' </summary>
    ''' <value>IND_SUCC</value>
    ''' <returns>IND_SUCC</returns>
    ''' <remarks>Operaciones = true, Errores = false</remarks>
    Public Property SuccessExecution As Boolean

    ''' <summary>
    ''' EJECUCION - ARCHIVOS ADJUNTOS
    ''' </summary>
    ''' <value>ARC_ATTA</value>
    ''' <returns>ARC_ATTA</returns>
    Public Property AttachedFiles As String

    ''' <summary>
    ''' CONTENIDO - DATA0
    ''' </summary>
    ''' <value>COT_DAT0</value>
    ''' <returns>COT_DAT0</returns>
    Public Property Data0 As String

    ''' <summary>
    ''' CONTENIDO - DATA1
    ''' </summary>
    ''' <value>COT_DAT1</value>
    ''' <returns>COT_DAT1</returns>
    Public Property Data1 As String

    ''' <summary>
    ''' CONTENIDO - DATA2
    ''' </summary>
    ''' <value>COT_DAT2</value>
    ''' <returns>COT_DAT2</returns>
    Public Property Data2 As String

    ''' <summary>
    ''' CONTENIDO - DATA3
    ''' </summary>
    ''' <value>COT_DAT3</value>
    ''' <returns>COT_DAT3</returns>
    Public Property Data3 As String

    ''' <summary>
    ''' CONTENIDO - DATA4
    ''' </summary>
    ''' <value>COT_DAT4</value>
    ''' <returns>COT_DAT4</returns>
    Public Property Data4 As String

    ''' <summary>
    ''' CONTENIDO - DATA5
    ''' </summary>
    ''' <value>COT_DAT5</value>
    ''' <returns>COT_DAT5</returns>
    Public Property Data5 As String

    ''' <summary>
    ''' CONTENIDO - DATA6
    ''' </summary>
    ''' <value>COT_DAT6</value>
    ''' <returns>COT_DAT6</returns>
    Public Property Data6 As String

    ''' <summary>
    ''' CONTENIDO - DATA7
    ''' </summary>
    ''' <value>COT_DAT7</value>
    ''' <returns>COT_DAT7</returns>
    Public Property Data7 As String

    ''' <summary>
    ''' CONTENIDO - DATA8
    ''' </summary>
    ''' <value>COT_DAT8</value>
    ''' <returns>COT_DAT8</returns>
    Public Property Data8 As String

    ''' <summary>
    ''' CONTENIDO - DATA9
    ''' </summary>
    ''' <value>COT_DAT9</value>
    ''' <returns>COT_DAT9</returns>
    Public Property Data9 As String

    ''' <summary>
    ''' OTROS - PROYECTO ASOCIADO AL EXECUTION KEY
    ''' </summary>
    ''' <value>PK_IDPY</value>
    ''' <returns>PK_IDPY</returns>
    Public Property ProjectId As Int32


    'DETALLES DE LA EJECUCION
    ''Para leer documentaciones de los 20 Detalles leer el resumen de Execution en el tipo
    ''CLS_FieldRelation_Info
    ''' <summary>
    ''' Detalles de la ejecución del proceso (FieldsRelations)
    ''' </summary>
    Public Property FieldsRelations As List(Of CLS_FieldRelation_Info)

    ''' <summary>
    ''' One detail row of a run, with twenty text fields (DetData0 to DetData19), twice the parent's
    ''' ten. Its documented values reuse the parent's COT_DAT names, so only the keys in
    ''' FieldName.Details tell the two apart.
    ''' </summary>
    Public Class CLS_FieldRelation_Info
        ''' <summary>
        ''' CONTENIDO - ID_DETALLE_RP
        ''' </summary>
        ''' <value>FK_IDRP</value>
        ''' <returns>FK_IDRP</returns>
        Public Property Id As Int32

        ''' <summary>
        ''' CONTENIDO - EXECUTION_KEY_DETALLE
        ''' </summary>
        ''' <value>CAE_EXEC</value>
        ''' <returns>CAE_EXEC</returns>
        Public Property DetExecutionKey As String

        ''' <summary>
        ''' CONTENIDO - DATA0
        ''' </summary>
        ''' <value>COT_DAT0</value>
        ''' <returns>COT_DAT0</returns>
        Public Property DetData0 As String

        ''' <summary>
        ''' CONTENIDO - DATA1
        ''' </summary>
        ''' <value>COT_DAT1</value>
        ''' <returns>COT_DAT1</returns>
        Public Property DetData1 As String

        ''' <summary>
        ''' CONTENIDO - DATA2
        ''' </summary>
        ''' <value>COT_DAT2</value>
        ''' <returns>COT_DAT2</returns>
        Public Property DetData2 As String

        ''' <summary>
        ''' CONTENIDO - DATA3
        ''' </summary>
        ''' <value>COT_DAT3</value>
        ''' <returns>COT_DAT3</returns>
        Public Property DetData3 As String

        ''' <summary>
        ''' CONTENIDO - DATA4
        ''' </summary>
        ''' <value>COT_DAT4</value>
        ''' <returns>COT_DAT4</returns>
        Public Property DetData4 As String

        ''' <summary>
        ''' CONTENIDO - DATA5
        ''' </summary>
        ''' <value>COT_DAT5</value>
        ''' <returns>COT_DAT5</returns>
        Public Property DetData5 As String

        ''' <summary>
        ''' CONTENIDO - DATA6
        ''' </summary>
        ''' <value>COT_DAT6</value>
        ''' <returns>COT_DAT6</returns>
        Public Property DetData6 As String

        ''' <summary>
        ''' CONTENIDO - DATA7
        ''' </summary>
        ''' <value>COT_DAT7</value>
        ''' <returns>COT_DAT7</returns>
        Public Property DetData7 As String

        ''' <summary>
        ''' CONTENIDO - DATA8
        ''' </summary>
        ''' <value>COT_DAT8</value>
        ''' <returns>COT_DAT8</returns>
        Public Property DetData8 As String

        ''' <summary>
        ''' CONTENIDO - DATA9
        ''' </summary>
        ''' <value>COT_DAT9</value>
        ''' <returns>COT_DAT9</returns>
        Public Property DetData9 As String

        ''' <summary>
        ''' CONTENIDO - DATA10
        ''' </summary>
        ''' <value>COT_DAT10</value>
        ''' <returns>COT_DAT10</returns>
        Public Property DetData10 As String

        ''' <summary>
        ''' CONTENIDO - DATA11
        ''' </summary>
        ''' <value>COT_DAT11</value>
        ''' <returns>COT_DAT11</returns>
        Public Property DetData11 As String

        ''' <summary>
        ''' CONTENIDO - DATA12
        ''' </summary>
        ''' <value>COT_DAT12</value>
        ''' <returns>COT_DAT12</returns>
        Public Property DetData12 As String

        ''' <summary>
        ''' CONTENIDO - DATA13
        ''' </summary>
        ''' <value>COT_DAT13</value>
        ''' <returns>COT_DAT13</returns>
        Public Property DetData13 As String

        ''' <summary>
        ''' CONTENIDO - DATA14
        ''' </summary>
        ''' <value>COT_DAT14</value>
        ''' <returns>COT_DAT14</returns>
        Public Property DetData14 As String

        ''' <summary>
        ''' CONTENIDO - DATA15
        ''' </summary>
        ''' <value>COT_DAT15</value>
        ''' <returns>COT_DAT15</returns>
        Public Property DetData15 As String

        ''' <summary>
        ''' CONTENIDO - DATA16
        ''' </summary>
        ''' <value>COT_DAT16</value>
        ''' <returns>COT_DAT16</returns>
        Public Property DetData16 As String

        ''' <summary>
        ''' CONTENIDO - DATA17
        ''' </summary>
        ''' <value>COT_DAT17</value>
        ''' <returns>COT_DAT17</returns>
        Public Property DetData17 As String

        ''' <summary>
        ''' CONTENIDO - DATA18
        ''' </summary>
        ''' <value>COT_DAT18</value>
        ''' <returns>COT_DAT18</returns>
        Public Property DetData18 As String

        ''' <summary>
        ''' CONTENIDO - DATA19
        ''' </summary>
        ''' <value>COT_DAT19</value>
        ''' <returns>COT_DAT19</returns>
        Public Property DetData19 As String
    End Class

    ''' <summary>
    ''' Keys that name the run's values. Apart from Id, each key equals its property name, not the
    ''' column name in the property docs. Id maps to "NUM_DOC", the same key CLS_Sender_Info uses
    ''' for its Id. FieldsRelations has no key; detail rows use the nested Details keys.
    ''' </summary>
    Public Class FieldName

        ''' <summary>
        ''' EJECUCION - ID
        ''' </summary>
        Public Const Id As String = "NUM_DOC"

        ''' <summary>
        ''' EJECUCION - ID
        ''' </summary>
        Public Const ExecutionKey As String = "ExecutionKey"

        ''' <summary>
        ''' EJECUCION - PROCESO
        ''' </summary>
        Public Const ProcessCode As String = "ProcessCode"

        ''' <summary>
        ''' EJECUCION - FECHAINICIO
        ''' </summary>
        Public Const StartDate As String = "StartDate"

        ''' <summary>
        ''' EJECUCION - FECHAFIN
        ''' </summary>
        Public Const EndDate As String = "EndDate"
        ''' <summary>
        ''' EJECUCION - Titulo
        ''' </summary>
        Public Const Caption As String = "Caption"

        ''' <summary>
        ''' EJECUCION - DESCRIPCION
        ''' </summary>
        Public Const Description As String = "Description"
        ''' <summary>
        ''' EJECUCION - ESTADO
        ''' </summary>
        ''' <remarks>Operaciones = true, Errores = false</remarks>
        Public Const SuccessExecution As String = "SuccessExecution"

        ''' <summary>
        ''' EJECUCION - ARCHIVOS ADJUNTOS
        ''' </summary>
        Public Const AttachedFiles As String = "AttachedFiles"

        ''' <summary>
        ''' CONTENIDO - DATA0
        ''' </summary>
        Public Const Data0 As String = "Data0"

        ''' <summary>
        ''' CONTENIDO - DATA1
        ''' </summary>
        Public Const Data1 As String = "Data1"

        ''' <summary>
        ''' CONTENIDO - DATA2
        ''' </summary>
        Public Const Data2 As String = "Data2"

        ''' <summary>
        ''' CONTENIDO - DATA3
        ''' </summary>
        Public Const Data3 As String = "Data3"

        ''' <summary>
        ''' CONTENIDO - DATA4
        ''' </summary>
        Public Const Data4 As String = "Data4"

        ''' <summary>
        ''' CONTENIDO - DATA5
        ''' </summary>
        Public Const Data5 As String = "Data5"

        ''' <summary>
        ''' CONTENIDO - DATA6
        ''' </summary>
        Public Const Data6 As String = "Data6"

        ''' <summary>
        ''' CONTENIDO - DATA7
        ''' </summary>
        Public Const Data7 As String = "Data7"

        ''' <summary>
        ''' CONTENIDO - DATA8
        ''' </summary>
        Public Const Data8 As String = "Data8"

        ''' <summary>
        ''' CONTENIDO - DATA9
        ''' </summary>
        Public Const Data9 As String = "Data9"

        ''' <summary>
        ''' OTROS - PROYECTO ASOCIADO AL EXECUTION KEY
        ''' </summary>
        Public Const ProjectId As String = "ProjectId"

        ''' <summary>
        ''' Keys for CLS_FieldRelation_Info. Each carries a Det prefix and Id is "idDet", so no
        ''' detail key equals any parent key above.
        ''' </summary>
        Public Class Details
            ''' <summary>
            ''' CONTENIDO - ID_DETALLE_RP
            ''' </summary>
            Public Const Id As String = "idDet"

            ''' <summary>
            ''' CONTENIDO - EXECUTION_KEY_DETALLE
            ''' </summary>
            Public Const DetExecutionKey As String = "DetExecutionKey"

            ''' <summary>
            ''' CONTENIDO - DATA0
            ''' </summary>
            Public Const DetData0 As String = "DetData0"

            ''' <summary>
            ''' CONTENIDO - DATA1
            ''' </summary>
            Public Const DetData1 As String = "DetData1"

            ''' <summary>
            ''' CONTENIDO - DATA2
            ''' </summary>
            Public Const DetData2 As String = "DetData2"

            ''' <summary>
            ''' CONTENIDO - DATA3
            ''' </summary>
            Public Const DetData3 As String = "DetData3"

            ''' <summary>
            ''' CONTENIDO - DATA4
            ''' </summary>
            Public Const DetData4 As String = "DetData4"

            ''' <summary>
            ''' CONTENIDO - DATA5
            ''' </summary>
            Public Const DetData5 As String = "DetData5"

            ''' <summary>
            ''' CONTENIDO - DATA6
            ''' </summary>
            Public Const DetData6 As String = "DetData6"

            ''' <summary>
            ''' CONTENIDO - DATA7
            ''' </summary>
            Public Const DetData7 As String = "DetData7"

            ''' <summary>
            ''' CONTENIDO - DATA8
            ''' </summary>
            Public Const DetData8 As String = "DetData8"

            ''' <summary>
            ''' CONTENIDO - DATA9
            ''' </summary>
            Public Const DetData9 As String = "DetData9"

            ''' <summary>
            ''' CONTENIDO - DATA10
            ''' </summary>
            Public Const DetData10 As String = "DetData10"

            ''' <summary>
            ''' CONTENIDO - DATA11
            ''' </summary>
            Public Const DetData11 As String = "DetData11"

            ''' <summary>
            ''' CONTENIDO - DATA12
            ''' </summary>
            Public Const DetData12 As String = "DetData12"

            ''' <summary>
            ''' CONTENIDO - DATA13
            ''' </summary>
            Public Const DetData13 As String = "DetData13"

            ''' <summary>
            ''' CONTENIDO - DATA14
            ''' </summary>
            Public Const DetData14 As String = "DetData14"

            ''' <summary>
            ''' CONTENIDO - DATA15
            ''' </summary>
            Public Const DetData15 As String = "DetData15"

            ''' <summary>
            ''' CONTENIDO - DATA16
            ''' </summary>
            Public Const DetData16 As String = "DetData16"

            ''' <summary>
            ''' CONTENIDO - DATA17
            ''' </summary>
            Public Const DetData17 As String = "DetData17"

            ''' <summary>
            ''' CONTENIDO - DATA18
            ''' </summary>
            Public Const DetData18 As String = "DetData18"

            ''' <summary>
            ''' CONTENIDO - DATA19
            ''' </summary>
            Public Const DetData19 As String = "DetData19"
        End Class

    End Class

End Class
End Namespace
