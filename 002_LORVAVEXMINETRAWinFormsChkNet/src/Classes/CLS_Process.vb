' Tracks the progress of an install, update and requirement-check workflow as DataTables of step
' rows that a grid can bind to, each row holding a step number, a label, a PNG status icon, a
' progress value and a message. The Fill methods build or reset the shared ProcessTable and
' VerifyTable, or return a fresh table in the per-product and per-project overloads. They must run
' before the instance step methods, which find a row by the step enum's integer minus one. Status
' icons come from StatusImageCollection, indexed by StatusStepType. Step transitions are appended
' as lines to a log file whose name is built lazily from PathFiles.MainPath and SatelliteInfo, and
' since all of this state is Shared, every instance edits the same tables and log.
Imports System.IO
Imports System.Text
Imports DevExpress.Utils

Namespace Classes
   ''' <summary>
   ''' Holds the step definitions, the shared tables and the logging helpers. Its instance methods
   ''' keep no state of their own and only touch Shared members, so any instance works on the same
   ''' tables.
   ''' </summary>
   Public Class CLS_Process
#Region "Nested Types"
      ''' <summary>
      ''' Steps of the install flow. Each value is also the 1-based row position in the table built
      ''' by FillDefaultSteps, so MoveFiles (4) addresses row index 3. Wrong (99) has no row, so any
      ''' row lookup with it throws.
      ''' </summary>
      Public Enum StepType
         SearchSatellite = 1
         DownloadSatellite = 2
         UnzipSatellite = 3
         MoveFiles = 4
         BackupDB = 5
         CHK = 6
         DeleteZip = 7
         Wrong = 99
      End Enum



      ''' <summary>
      ''' Steps of the update flow, numbered as the rows FillDefaultStepsUpdate(Boolean, Boolean)
      ''' creates: ten rows, so DeleteZip (10) is row index 9. The per-product and per-project
      ''' tables store these members as Tarea values, but their rows do not follow this numbering.
      ''' </summary>
      Public Enum StepTypeUpdate
         SearchSatellite = 1
         DownloadSatellite = 2
         KillProcess = 3
         BackupFiles = 4
         CompressFiles = 5

         BackupDB = 6
         UnzipSatellite = 7
         MoveFiles = 8
         CHK = 9
         DeleteZip = 10
         Wrong = 99
      End Enum
#End Region

#Region "Constants"
      ''' <summary>
      ''' Column names shared by the step tables. Tarea, Proceso, Estatus and Mensaje appear in
      ''' every table built here. ID appears only in the per-product table, ProyectoId only in the
      ''' per-project table, and Producto, Version and NombreLargo appear in both of those.
      ''' </summary>
      Public Class ColumnNames
         ''' <summary>
         ''' Table 1 Tareas 
         ''' </summary>
         Public Const ID = "ID"
         Public Const Tarea = "Tarea"
         Public Const Estatus = "Estatus"
         Public Const Proceso = "Proceso"
         Public Const Mensaje = "Mensaje"

         ''' <summary>
         ''' Table 2 Verificaciones
         ''' </summary>
         Public Const Producto = "Producto"
         Public Const Version = "Version"

         ''' <summary>
         ''' Table 3 Projects list
         ''' </summary>
         Public Const ProyectoId = "ProyectoId"
         Public Const NombreLargo = "NombreLargo"
      End Class

      ''' <summary>
      ''' Requirement checks, numbered as VerifyTable rows. FillDefaultStepsVerify creates all five,
      ''' while FillDefaultVerifyRequirement creates only the first four, so Dependence (5) has no
      ''' row after the latter. _Completed (99) never has a row.
      ''' </summary>
      Public Enum VerifySteps
         Connection = 1
         PermissionFolder = 2
         AvaliableSpace = 3
         BackupPermission = 4
         Dependence = 5
         _Completed = 99
      End Enum

      ''' <summary>
      ''' Holds the file locations used during the process as shared values, so every part of the
      ''' program reads the same paths.
      ''' </summary>
      Public Class PathFiles
         ''' <summary>
         ''' While this is empty or Nothing, the next CreateLogFile or WriteOnLog call builds a new
         ''' name. Once set, it is reused until something assigns it again.
         ''' </summary>
         Public Shared _LogFullFileName As String

         ''' <summary>
         ''' Instance property over the shared field, so setting it on any PathFiles instance
         ''' changes the log file for the whole program.
         ''' </summary>
         Public Property LogFullFileName As String
            Get
               Return _LogFullFileName
            End Get
            Set(value As String)
               _LogFullFileName = value
            End Set
         End Property

         ''' <summary>
         ''' Base folder for the log file; the log helpers append a backslash and create the folder.
         ''' If it is Nothing, the interpolated folder becomes just "\", the root of the current
         ''' drive.
         ''' </summary>
         Public Shared Property MainPath As String
         Public Shared Property DownloadFullFolderName As String
         Public Shared Property DownloadFullFileName As String
         Public Shared Property BackupFullFolderName As String
         ''' <summary>
         ''' Public backing field for BackupFullFileName, so code can bypass the property; both read
         ''' and write the same value.
         ''' </summary>
         Public Shared _BackupFullFileName As String
         Public Shared Property BackupFullFileName As String
            Get
               Return _BackupFullFileName
            End Get
            Set(value As String)
               _BackupFullFileName = value
            End Set
         End Property
         ''' <summary>
         ''' Prefix of the log file name; CreateLogFile and WriteOnLog append satellite, version,
         ''' timestamp and ".txt" to it.
         ''' </summary>
         Public Const LogFileName As String = "LogInstall_"
         ''' <summary>
         ''' VB does not treat backslash as an escape character, so each doubled backslash here and
         ''' in BakupFolderName is two literal characters in the resulting path.
         ''' </summary>
         Public Const DownloadFolderName As String = "\\_VersionesMinetra\\Downloads\\"
         ''' <summary>
         ''' Ends with "BackUp_", so text appended to it extends the folder name itself rather than
         ''' adding a subfolder.
         ''' </summary>
         Public Const BakupFolderName As String = "\\_VersionesMinetra\\VersionAnterior\\BackUp_"
         Public Const LorvavexSys As String = "Lorvavex.sys"
      End Class

#End Region

      ''' <summary>
      ''' Status of a step. Each value is also the index of its icon in the image collection, so the
      ''' collection needs at least four images, ordered waiting, processing, completed, error.
      ''' </summary>
      Public Enum StatusStepType
         _Waiting = 0
         _Processing = 1
         _Completed = 2
         _Error = 3
      End Enum
#Region "Variables"
      ''' <summary>
      ''' Shared table of install or update steps, filled by FillDefaultSteps or
      ''' FillDefaultStepsUpdate(Boolean, Boolean). Whichever fill ran last decides which enum
      ''' numbering the row lookups must follow.
      ''' </summary>
      Shared Property ProcessTable As DataTable
      ''' <summary>
      ''' Shared table of requirement checks, filled by FillDefaultStepsVerify or
      ''' FillDefaultVerifyRequirement and edited by the verify methods.
      ''' </summary>
      Shared Property VerifyTable As DataTable
      ''' <summary>
      ''' Icon source for the one-argument GetImageFromCollection. It must be assigned before any
      ''' fill or status change, otherwise that method returns Nothing instead of icon bytes.
      ''' </summary>
      Shared Property StatusImageCollection As DevExpress.Utils.ImageCollection
      ''' <summary>
      ''' Supplies the Satellite and Version parts of the log file name. If it is Nothing when the
      ''' name is first built, the swallowed exception leaves the name empty and that line is not
      ''' written.
      ''' </summary>
      Shared Property SatelliteInfo As CLS_SatelliteInfo
#End Region


      ''' <summary>
      ''' Moves the install flow from one step to the next. The old row gets the given final status
      ''' icon and a "Finalizada" log line; then the new row gets the processing icon, the comment
      ''' is appended to its message, and an "Iniciada" line is logged. Both rows are found as enum
      ''' value minus one, so ProcessTable must already be filled, and an out-of-range step surfaces
      ''' as an exception prefixed "ChangeStep:".
      ''' </summary>
      Public Sub ChangeStep(oldStep As StepType, StatusOldStep As StatusStepType, NewStep As StepType, comment As String)
         Try

            ProcessTable.Rows(CInt(oldStep) - 1).BeginEdit()
            ProcessTable.Rows(CInt(oldStep) - 1).Item("Estatus") = GetImageFromCollection(StatusOldStep)
            ProcessTable.Rows(CInt(oldStep) - 1).EndEdit()
            ' The timestamp in the log line uses the current culture's default date and time
            ' format.
            Dim old_message As String = $"{ProcessTable.Rows(CInt(oldStep) - 1).Item("Tarea").ToString} - {ProcessTable.Rows(CInt(oldStep) - 1).Item("Proceso").ToString} - Finalizada:{Date.Now.ToLocalTime}"
            WriteOnLog(old_message)
            ' A non-empty comment gets a leading space so it stays separate from the existing
            ' message when appended below.
            If Not String.IsNullOrEmpty(comment) Then
               comment = $" {comment}"
            End If


            ' The new step always gets the processing icon; the status passed for the old step has
            ' no effect on it.
            ProcessTable.Rows(CInt(NewStep) - 1).BeginEdit()
            ProcessTable.Rows(CInt(NewStep) - 1).Item("Estatus") = GetImageFromCollection(StatusStepType._Processing)

            ' Skips appending when the message already equals the prefixed comment. Example: with
            ' message "" and comment "x", the comment becomes " x", the two differ, and the
            ' message becomes "" + " " + " x", i.e. "  x" with two leading spaces. With an empty
            ' comment and an empty message, nothing changes.
            If Not ProcessTable.Rows(CInt(NewStep) - 1).Item("Mensaje") = comment Then

               ProcessTable.Rows(CInt(NewStep) - 1).Item("Mensaje") = $"{ProcessTable.Rows(CInt(NewStep) - 1).Item("Mensaje")} {comment}"
            End If

            ProcessTable.Rows(CInt(NewStep) - 1).EndEdit()
            Dim message = $"{ProcessTable.Rows(CInt(NewStep) - 1).Item("Tarea").ToString} - {ProcessTable.Rows(CInt(NewStep) - 1).Item("Proceso").ToString} - Iniciada: {Date.Now.ToLocalTime}"
            WriteOnLog(message)
         Catch ex As Exception
            ' The rethrown exception carries only the message text; the original exception type
            ' and stack trace are not attached.
            Throw New Exception($"ChangeStep: {ex.Message}")
         End Try
      End Sub

      ''' <summary>
      ''' Same transition as ChangeStep, but on VerifyTable. StatusOldStep is declared as
      ''' VerifySteps yet is converted through its integer to StatusStepType, so callers pass a
      ''' number from 0 to 3 (for example 2 for completed). An oldStep of 0 skips closing a previous
      ''' row, which lets the first check start without one.
      ''' </summary>
      Public Sub ChangeStepVerify(oldStep As VerifySteps, StatusOldStep As VerifySteps, NewStep As VerifySteps, comment As String)
         Try
            If oldStep > 0 Then
               VerifyTable.Rows(CInt(oldStep) - 1).BeginEdit()
               VerifyTable.Rows(CInt(oldStep) - 1).Item("Estatus") = GetImageFromCollection(CType(CInt(StatusOldStep), StatusStepType))

               VerifyTable.Rows(CInt(oldStep) - 1).EndEdit()
               Dim old_message As String = $"{VerifyTable.Rows(CInt(oldStep) - 1).Item("Tarea").ToString} - {VerifyTable.Rows(CInt(oldStep) - 1).Item("Proceso").ToString} - Finalizada:{Date.Now.ToLocalTime}"
               WriteOnLog(old_message)
            End If


            If Not String.IsNullOrEmpty(comment) Then
               comment = $" {comment}"
            End If

            ' NewStep must have a row: Dependence after FillDefaultVerifyRequirement, or
            ' _Completed at any time, points past the last row and throws.
            VerifyTable.Rows(CInt(NewStep) - 1).BeginEdit()
            VerifyTable.Rows(CInt(NewStep) - 1).Item("Estatus") = GetImageFromCollection(StatusStepType._Processing)

            If Not VerifyTable.Rows(CInt(NewStep) - 1).Item("Mensaje") = comment Then

               VerifyTable.Rows(CInt(NewStep) - 1).Item("Mensaje") = $"{VerifyTable.Rows(CInt(NewStep) - 1).Item("Mensaje")} {comment}"
            End If

            VerifyTable.Rows(CInt(NewStep) - 1).EndEdit()
            Dim message = $"{VerifyTable.Rows(CInt(NewStep) - 1).Item("Tarea").ToString} - {VerifyTable.Rows(CInt(NewStep) - 1).Item("Proceso").ToString} - Iniciada: {Date.Now.ToLocalTime}"
            WriteOnLog(message)
         Catch ex As Exception
            Throw New Exception($"ChangeStep: {ex.Message}")
         End Try
      End Sub


      ''' <summary>
      ''' Sets one check's icon and replaces, rather than appends to, its message, then logs the
      ''' check together with that message. Unlike ChangeStepVerify, it touches no other row.
      ''' </summary>
      Public Sub ChangeVerifyStatusStep(_Step As VerifySteps, StatusStep As StatusStepType, msg As String)
         Try
            VerifyTable.Rows(CInt(_Step) - 1).BeginEdit()
            VerifyTable.Rows(CInt(_Step) - 1).Item("Estatus") = GetImageFromCollection(StatusStep)
            VerifyTable.Rows(CInt(_Step) - 1).Item("Mensaje") = msg
            VerifyTable.Rows(CInt(_Step) - 1).EndEdit()

            Dim message As String = $"{VerifyTable.Rows(CInt(_Step) - 1).Item("Tarea").ToString} - {VerifyTable.Rows(CInt(_Step) - 1).Item("Proceso")} - {Date.Now.ToLocalTime} {msg}"

            Me.WriteOnLog(message)
         Catch ex As Exception
            Throw New Exception($"ChangeStatusStep: {ex.Message}")
         End Try
      End Sub

      ''' <summary>
      ''' Updates only the icon of one install step and logs it; the message column is left as it
      ''' was.
      ''' </summary>
      Public Sub ChangeStatusStep(_Step As StepType, StatusStep As StatusStepType)
         Try
            ProcessTable.Rows(CInt(_Step) - 1).BeginEdit()
            ProcessTable.Rows(CInt(_Step) - 1).Item("Estatus") = GetImageFromCollection(StatusStep)
            ProcessTable.Rows(CInt(_Step) - 1).EndEdit()

            ' The log line ends with "Iniciada:" for every status except completed, so waiting,
            ' processing and error are all logged as started. IIf evaluates both branches, which
            ' here are plain constants.
            Me.WriteOnLog($"{ProcessTable.Rows(CInt(_Step) - 1).Item("Tarea").ToString} - {ProcessTable.Rows(CInt(_Step) - 1).Item("Proceso")}  - {Date.Now.ToLocalTime} {IIf(StatusStep <> StatusStepType._Completed, "Iniciada:", String.Empty)}")
         Catch ex As Exception
            Throw New Exception($"ChangeStatusStep: {ex.Message}")
         End Try
      End Sub

      ''' <summary>
      ''' Marks a step as failed: its message is replaced by the error text and its icon set to the
      ''' error image. There is no Try here, so a step without a row raises the row collection's own
      ''' exception, unwrapped.
      ''' </summary>
      Public Sub InterruptStep(paso As StepType, ErrorMessage As String)

         ProcessTable.Rows(CInt(paso) - 1).BeginEdit()
         ProcessTable.Rows(CInt(paso) - 1).Item("Mensaje") = ErrorMessage
         ProcessTable.Rows(CInt(paso) - 1).Item("Estatus") = GetImageFromCollection(StatusStepType._Error)
         ProcessTable.Rows(CInt(paso) - 1).EndEdit()
         Me.WriteOnLog($"{ProcessTable.Rows(CInt(paso) - 1).Item("Tarea").ToString} - {ProcessTable.Rows(CInt(paso) - 1).Item("Proceso")} Interrumpida: {ErrorMessage} {Date.Now.ToLocalTime}")
      End Sub


      Public Sub SetStepAsCurrent(paso As StepType)

         For Each row As DataRow In ProcessTable.Rows
            row.BeginEdit()
            row.EndEdit()
         Next

      End Sub
      ''' <summary>
      ''' Appends text to a step's message after a space, without changing the icon and without
      ''' logging. Example: an empty message plus "err" gives " err". Like InterruptStep, it has no
      ''' Try.
      ''' </summary>
      Public Sub AddMessageToStep(paso As StepType, ErrorMessage As String)
         ProcessTable.Rows(CInt(paso) - 1).BeginEdit()
         ProcessTable.Rows(CInt(paso) - 1).Item("Mensaje") = $"{ProcessTable.Rows(CInt(paso) - 1).Item("Mensaje").ToString} {ErrorMessage }"
         ProcessTable.Rows(CInt(paso) - 1).EndEdit()
      End Sub

      ''' <summary>
      ''' Builds the seven install rows in ProcessTable, reusing the shared table and its columns
      ''' when they exist, and returns that same shared instance. Rows are added in StepType order
      ''' so that row index equals step value minus one, which every row lookup in the instance
      ''' methods relies on. OnlyUpdateDlls pre-completes the check step; doBackup is not read here.
      ''' </summary>
      Public Shared Function FillDefaultSteps(OnlyUpdateDlls As Boolean, doBackup As Boolean) As DataTable
         Try

            If ProcessTable Is Nothing Then
               ProcessTable = New DataTable
            End If
            ' Columns are added only on the first fill. FillDefaultStepsUpdate(Boolean, Boolean)
            ' uses the same five columns, so either fill can follow the other on the same table.
            If ProcessTable.Columns.Count = 0 Then
               'Table Structure
               ProcessTable.Columns.Add(CLS_Process.ColumnNames.Tarea, Type.GetType("System.Int32"))
               ProcessTable.Columns.Add(CLS_Process.ColumnNames.Proceso, Type.GetType("System.String"))
               ProcessTable.Columns.Add(CLS_Process.ColumnNames.Estatus, Type.GetType("System.Byte[]"))
               ' Valor has no ColumnNames constant and is always addressed by this literal;
               ' SetProgressToStep writes progress into it.
               ProcessTable.Columns.Add("Valor", Type.GetType("System.Int32"))
               ProcessTable.Columns.Add(CLS_Process.ColumnNames.Mensaje, Type.GetType("System.String"))

            End If

            ' Clears rows but keeps columns, so earlier progress, icons and messages are discarded
            ' while a bound grid keeps its columns.
            ProcessTable.Rows.Clear()

            ' Each enum is stored as its integer in the Int32 Tarea column.
            Dim drRow As DataRow = ProcessTable.NewRow()

            'STEP 1
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepType.SearchSatellite
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Búsqueda de Satélite"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)


            'STEP 2
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepType.DownloadSatellite
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Descarga de Satélite"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'step 3
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepType.UnzipSatellite
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Extracción de Satélite"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'step 4
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepType.MoveFiles
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Copiar archivos en carpeta Chk_Net"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'step 5
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepType.BackupDB
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Backup Base de Datos"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'step 6
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepType.CHK
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Chequeo Satélite"
            ' When only DLLs are updated, the check step is created already completed, with
            ' progress 100 and a finished message, so it shows as done before the run starts. IIf
            ' evaluates both image calls, and one result is discarded.
            drRow.Item(CLS_Process.ColumnNames.Estatus) = IIf(OnlyUpdateDlls = True, CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Completed), CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting))
            drRow.Item("Valor") = IIf(OnlyUpdateDlls = True, 100, 0)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = IIf(OnlyUpdateDlls = True, "Chequeo Finalizado", String.Empty)
            ProcessTable.Rows.Add(drRow)

            'step 7
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepType.DeleteZip
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Eliminar archivos ZIP"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            Return ProcessTable
         Catch ex As Exception
            Throw New Exception($"FillDefaultSteps: {ex.Message}")
         End Try
      End Function

      ''' <summary>
      ''' Same pattern as FillDefaultSteps, but fills ProcessTable with the ten update rows in
      ''' StepTypeUpdate order, adding the kill-process, file-backup and compression steps. After
      ''' this fill, row lookups must use StepTypeUpdate numbers: StepType.MoveFiles (4) would land
      ''' on the BackupFiles row here.
      ''' </summary>
      Public Shared Function FillDefaultStepsUpdate(OnlyUpdateDlls As Boolean, doBackup As Boolean) As DataTable
         Try
            Dim drRow As DataRow


            If ProcessTable Is Nothing Then
               ProcessTable = New DataTable
            End If
            If ProcessTable.Columns.Count = 0 Then
               'Table Structure
               ProcessTable.Columns.Add(CLS_Process.ColumnNames.Tarea, Type.GetType("System.Int32"))
               ProcessTable.Columns.Add(CLS_Process.ColumnNames.Proceso, Type.GetType("System.String"))
               ProcessTable.Columns.Add(CLS_Process.ColumnNames.Estatus, Type.GetType("System.Byte[]"))
               ProcessTable.Columns.Add("Valor", Type.GetType("System.Int32"))
               ProcessTable.Columns.Add(CLS_Process.ColumnNames.Mensaje, Type.GetType("System.String"))
            End If
            ProcessTable.Rows.Clear()

            drRow = ProcessTable.NewRow()

            'STEP 1
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.SearchSatellite
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Búsqueda de Satélite"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)


            'STEP 2
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.DownloadSatellite
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Descarga de Satélite"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'STEP 3
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.KillProcess
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Terminar programas"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'STEP 4
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.BackupFiles
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Copiar archivos"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'STEP 5
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.CompressFiles
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Comprimir archivos"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'step 6
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.BackupDB
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Backup Base de Datos"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'STEP 7
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.UnzipSatellite
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Extracción de Satélite"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'STEP 8
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.MoveFiles
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Copiar archivos en carpeta Chk_Net"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)

            'STEP 9
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.CHK
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Chequeo Satélite"
            ' As in the install table, OnlyUpdateDlls marks the check step (row index 8) completed
            ' in advance, with Valor 100.
            drRow.Item(CLS_Process.ColumnNames.Estatus) = IIf(OnlyUpdateDlls = True, CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Completed), CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting))
            drRow.Item("Valor") = IIf(OnlyUpdateDlls = True, 100, 0)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = IIf(OnlyUpdateDlls = True, "Chequeo Finalizado", String.Empty)
            ProcessTable.Rows.Add(drRow)

            'STEP 10
            drRow = ProcessTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.DeleteZip
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Eliminar archivos ZIP"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item("Valor") = 0
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            ProcessTable.Rows.Add(drRow)


            Return ProcessTable
         Catch ex As Exception
            Throw New Exception($"FillDefaultStepsUpdate: {ex.Message}")
         End Try
      End Function

      ''' <summary>
      ''' Builds the five requirement-check rows in VerifyTable in VerifySteps order, reusing the
      ''' shared table and its columns the same way the step fills do. The table has no Valor
      ''' column, so progress values exist only in ProcessTable.
      ''' </summary>
      Public Shared Function FillDefaultStepsVerify() As DataTable
         Try

            If VerifyTable Is Nothing Then
               VerifyTable = New DataTable
            End If
            If VerifyTable.Columns.Count = 0 Then
               'Table Structure
               CLS_Process.VerifyTable.Columns.Add(CLS_Process.ColumnNames.Tarea, Type.GetType("System.Int32"))
               CLS_Process.VerifyTable.Columns.Add(CLS_Process.ColumnNames.Proceso, Type.GetType("System.String"))
               CLS_Process.VerifyTable.Columns.Add(CLS_Process.ColumnNames.Estatus, Type.GetType("System.Byte[]"))
               CLS_Process.VerifyTable.Columns.Add(CLS_Process.ColumnNames.Mensaje, Type.GetType("System.String"))
            End If
            CLS_Process.VerifyTable.Rows.Clear()

            Dim drRow As DataRow = CLS_Process.VerifyTable.NewRow()

            'STEP 1
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.VerifySteps.Connection
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Conexión Base de Datos"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            CLS_Process.VerifyTable.Rows.Add(drRow)


            'STEP 2
            drRow = CLS_Process.VerifyTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.VerifySteps.PermissionFolder
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Permisos Carpeta del sistema"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty

            CLS_Process.VerifyTable.Rows.Add(drRow)

            'step 3
            drRow = CLS_Process.VerifyTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.VerifySteps.AvaliableSpace
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Espacio Disponible"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            CLS_Process.VerifyTable.Rows.Add(drRow)

            'step 4
            drRow = CLS_Process.VerifyTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.VerifySteps.BackupPermission
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Carpeta de BackUp"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            CLS_Process.VerifyTable.Rows.Add(drRow)

            'step 5
            drRow = CLS_Process.VerifyTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.VerifySteps.Dependence
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Aplicacione dependientes"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            CLS_Process.VerifyTable.Rows.Add(drRow)

            Return CLS_Process.VerifyTable
         Catch ex As Exception
            Throw New Exception($"FillDefaultStepsVerify: {ex.Message}")
         End Try
      End Function

      ''' <summary>
      ''' Writes a progress number into Valor for one step. The value is stored as given, with no
      ''' range check, and nothing is logged.
      ''' </summary>
      Public Sub SetProgressToStep(CurrentStep As StepType, ProgressValue As Integer)
         Try
            ProcessTable.Rows(CInt(CurrentStep) - 1).BeginEdit()
            ProcessTable.Rows(CInt(CurrentStep) - 1).Item("Valor") = ProgressValue
            ProcessTable.Rows(CInt(CurrentStep) - 1).EndEdit()
         Catch ex As Exception
            Throw New Exception($"SetProgressToStep: {ex.Message}")
         End Try
      End Sub

      ''' <summary>
      ''' Replaces a step's message, unlike AddMessageToStep, which appends; the icon is not changed
      ''' and no log line is written.
      ''' </summary>
      Public Sub SetMessageToStep(CurrentStep As StepType, Message As String)
         Try
            ProcessTable.Rows(CInt(CurrentStep) - 1).BeginEdit()
            ProcessTable.Rows(CInt(CurrentStep) - 1).Item("Mensaje") = Message
            ProcessTable.Rows(CInt(CurrentStep) - 1).EndEdit()
         Catch ex As Exception
            Throw New Exception($"SetMessageToStep: {ex.Message}")
         End Try
      End Sub

      ''' <summary>
      ''' Builds a new, unshared table with one block of eight rows per product. ProcessTable is not
      ''' touched, so the instance row-lookup methods do not operate on this table. Each block
      ''' leaves out BackupDB and CHK, so from ID 6 on the ID and Tarea differ: ID 6 is
      ''' UnzipSatellite (7), ID 7 is MoveFiles (8) and ID 8 is DeleteZip (10). Two products give 16
      ''' rows, at indexes 0–7 and 8–15.
      ''' </summary>
      Public Shared Function FillDefaultStepsUpdate(ProductsInfo As List(Of CLS_SatelliteInstaller.CLS_ProductInfo), StatusImageCollection As DevExpress.Utils.ImageCollection) As DataTable
         Try
            ' A Nothing or empty list throws, and the Catch below rewraps it, so the caller sees
            ' "FillDefaultStepsUpdate: " followed by this text.
            If ProductsInfo Is Nothing OrElse ProductsInfo.Count <= 0 Then
               Throw New Exception("No se encontró la información de los productos")
            End If
            Dim columnaMensaje As String
            Dim drRow As DataRow
            Dim dt As DataTable

            Dim ProductInfo As CLS_SatelliteInstaller.CLS_ProductInfo


            dt = New DataTable
            ' The table was just created, so this check is always true and the columns are always
            ' added.
            If dt.Columns.Count = 0 Then
               'Table Structure
               dt.Columns.Add(CLS_Process.ColumnNames.ID, Type.GetType("System.Int32"))
               dt.Columns.Add(CLS_Process.ColumnNames.Tarea, Type.GetType("System.Int32"))
               dt.Columns.Add(CLS_Process.ColumnNames.Proceso, Type.GetType("System.String"))
               dt.Columns.Add(CLS_Process.ColumnNames.Estatus, Type.GetType("System.Byte[]"))
               dt.Columns.Add("Valor", Type.GetType("System.Int32"))
               dt.Columns.Add(CLS_Process.ColumnNames.Mensaje, Type.GetType("System.String"))
               dt.Columns.Add(CLS_Process.ColumnNames.Producto, Type.GetType("System.String"))
               dt.Columns.Add(CLS_Process.ColumnNames.Version, Type.GetType("System.String"))
               dt.Columns.Add(CLS_Process.ColumnNames.NombreLargo, Type.GetType("System.String"))

            End If

            For Each ProductInfo In ProductsInfo
               ' Example: Name " abc " and NewVersion " 1.2 " give "Producto: ABC Versión: 1.2",
               ' and the same trimmed values go into Producto and Version. A Nothing Name or
               ' NewVersion throws here and aborts the whole table.
               columnaMensaje = $"Producto: {ProductInfo.Name.Trim().ToUpper()} Versión: {ProductInfo.NewVersion.Trim()}"

               drRow = dt.NewRow()
               drRow.Item(CLS_Process.ColumnNames.ID) = 1
               drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.SearchSatellite
               drRow.Item(CLS_Process.ColumnNames.Proceso) = "Búsqueda de Satélite"
               ' Uses the collection passed in, not the shared one, so this table can be built
               ' before StatusImageCollection is assigned.
               drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
               drRow.Item("Valor") = 0
               drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
               drRow.Item(CLS_Process.ColumnNames.Producto) = ProductInfo.Name.Trim().ToUpper()
               drRow.Item(CLS_Process.ColumnNames.Version) = ProductInfo.NewVersion.Trim()
               drRow.Item(CLS_Process.ColumnNames.NombreLargo) = columnaMensaje
               dt.Rows.Add(drRow)

               drRow = dt.NewRow()
               drRow.Item(CLS_Process.ColumnNames.ID) = 2
               drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.DownloadSatellite
               drRow.Item(CLS_Process.ColumnNames.Proceso) = "Descarga de Satélite"
               drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
               drRow.Item("Valor") = 0
               drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
               drRow.Item(CLS_Process.ColumnNames.Producto) = ProductInfo.Name.Trim().ToUpper()
               drRow.Item(CLS_Process.ColumnNames.Version) = ProductInfo.NewVersion.Trim()
               drRow.Item(CLS_Process.ColumnNames.NombreLargo) = columnaMensaje
               dt.Rows.Add(drRow)

               drRow = dt.NewRow()
               drRow.Item(CLS_Process.ColumnNames.ID) = 3
               drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.KillProcess
               drRow.Item(CLS_Process.ColumnNames.Proceso) = "Terminar programas"
               drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
               drRow.Item("Valor") = 0
               drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
               drRow.Item(CLS_Process.ColumnNames.Producto) = ProductInfo.Name.Trim().ToUpper()
               drRow.Item(CLS_Process.ColumnNames.Version) = ProductInfo.NewVersion.Trim()
               drRow.Item(CLS_Process.ColumnNames.NombreLargo) = columnaMensaje
               dt.Rows.Add(drRow)

               drRow = dt.NewRow()
               drRow.Item(CLS_Process.ColumnNames.ID) = 4
               drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.BackupFiles
               drRow.Item(CLS_Process.ColumnNames.Proceso) = "Copiar archivos"
               drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
               drRow.Item("Valor") = 0
               drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
               drRow.Item(CLS_Process.ColumnNames.Producto) = ProductInfo.Name.Trim().ToUpper()
               drRow.Item(CLS_Process.ColumnNames.Version) = ProductInfo.NewVersion.Trim()
               drRow.Item(CLS_Process.ColumnNames.NombreLargo) = columnaMensaje
               dt.Rows.Add(drRow)

               drRow = dt.NewRow()
               drRow.Item(CLS_Process.ColumnNames.ID) = 5
               drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.CompressFiles
               drRow.Item(CLS_Process.ColumnNames.Proceso) = "Comprimir archivos"
               drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
               drRow.Item("Valor") = 0
               drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
               drRow.Item(CLS_Process.ColumnNames.Producto) = ProductInfo.Name.Trim().ToUpper()
               drRow.Item(CLS_Process.ColumnNames.Version) = ProductInfo.NewVersion.Trim()
               drRow.Item(CLS_Process.ColumnNames.NombreLargo) = columnaMensaje
               dt.Rows.Add(drRow)

               drRow = dt.NewRow()
               drRow.Item(CLS_Process.ColumnNames.ID) = 6
               drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.UnzipSatellite
               drRow.Item(CLS_Process.ColumnNames.Proceso) = "Extracción de Satélite"
               drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
               drRow.Item("Valor") = 0
               drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
               drRow.Item(CLS_Process.ColumnNames.Producto) = ProductInfo.Name.Trim().ToUpper()
               drRow.Item(CLS_Process.ColumnNames.Version) = ProductInfo.NewVersion.Trim()
               drRow.Item(CLS_Process.ColumnNames.NombreLargo) = columnaMensaje
               dt.Rows.Add(drRow)

               drRow = dt.NewRow()
               drRow.Item(CLS_Process.ColumnNames.ID) = 7
               drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.MoveFiles
               drRow.Item(CLS_Process.ColumnNames.Proceso) = "Copiar archivos en carpeta Chk_Net"
               drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
               drRow.Item("Valor") = 0
               drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
               drRow.Item(CLS_Process.ColumnNames.Producto) = ProductInfo.Name.Trim().ToUpper()
               drRow.Item(CLS_Process.ColumnNames.Version) = ProductInfo.NewVersion.Trim()
               drRow.Item(CLS_Process.ColumnNames.NombreLargo) = columnaMensaje
               dt.Rows.Add(drRow)

               drRow = dt.NewRow()
               drRow.Item(CLS_Process.ColumnNames.ID) = 8
               drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.DeleteZip
               drRow.Item(CLS_Process.ColumnNames.Proceso) = "Eliminar archivos ZIP"
               drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
               drRow.Item("Valor") = 0
               drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
               drRow.Item(CLS_Process.ColumnNames.Producto) = ProductInfo.Name.Trim().ToUpper()
               drRow.Item(CLS_Process.ColumnNames.Version) = ProductInfo.NewVersion.Trim()
               drRow.Item(CLS_Process.ColumnNames.NombreLargo) = columnaMensaje
               dt.Rows.Add(drRow)

            Next

            Return dt
         Catch ex As Exception

            Throw New Exception($"FillDefaultStepsUpdate: {ex.Message}")
         End Try
      End Function



#Region "Solo chk"

      ''' <summary>
      ''' Builds a new table for the check-only flow. Each project that has products gets one header
      ''' row tagged BackupDB (6) with an empty label, followed by one CHK (9) row per product,
      ''' labelled with its upper-cased name and trimmed version. Example: a project with three
      ''' products adds four rows, and a project with none adds nothing. Header rows leave Producto
      ''' and Version as DBNull, and this table has no ID column.
      ''' </summary>
      Public Shared Function FillDefaultStepsUpdate(ProjectsList As List(Of CLS_SatelliteInstaller.CLS_ProjectInfo), StatusImageCollection As DevExpress.Utils.ImageCollection) As DataTable
         Try
            Dim drRow As DataRow
            Dim dt As DataTable

            Dim projectInfo As CLS_SatelliteInstaller.CLS_ProjectInfo
            Dim productInfo As CLS_SatelliteInstaller.CLS_ProductInfo
            Dim columnaMensaje As String


            dt = New DataTable
            If dt.Columns.Count = 0 Then
               'Table Structure
               dt.Columns.Add(CLS_Process.ColumnNames.Tarea, Type.GetType("System.Int32"))
               dt.Columns.Add(CLS_Process.ColumnNames.Proceso, Type.GetType("System.String"))
               dt.Columns.Add(CLS_Process.ColumnNames.Estatus, Type.GetType("System.Byte[]"))
               dt.Columns.Add("Valor", Type.GetType("System.Int32"))
               dt.Columns.Add(CLS_Process.ColumnNames.Mensaje, Type.GetType("System.String"))
               dt.Columns.Add(CLS_Process.ColumnNames.Producto, Type.GetType("System.String"))
               dt.Columns.Add(CLS_Process.ColumnNames.Version, Type.GetType("System.String"))
               dt.Columns.Add(CLS_Process.ColumnNames.ProyectoId, Type.GetType("System.Int32"))
               ' This literal equals ColumnNames.NombreLargo, so both spellings address the same
               ' column.
               dt.Columns.Add("NombreLargo", Type.GetType("System.String"))
            End If

            ' A Nothing ProjectsList throws on enumeration, and the exception is rewrapped with
            ' the method name.
            For Each projectInfo In ProjectsList

               If projectInfo.ProductsListInfo Is Nothing OrElse projectInfo.ProductsListInfo.Count <= 0 Then
                  Continue For
               End If

               ' The same label is written to the header row and to every product row of the
               ' project, so all rows of one project share one NombreLargo value.
               columnaMensaje = $"Proyecto {projectInfo.Id}        Configuracion:{projectInfo.ConfigurationName}"

               drRow = dt.NewRow()
               drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.BackupDB
               drRow.Item(CLS_Process.ColumnNames.Proceso) = ""
               drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
               drRow.Item("Valor") = 0
               drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
               drRow.Item(CLS_Process.ColumnNames.ProyectoId) = projectInfo.Id
               drRow.Item("NombreLargo") = columnaMensaje
               dt.Rows.Add(drRow)

               For Each productInfo In projectInfo.ProductsListInfo

                  drRow = dt.NewRow()
                  drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.StepTypeUpdate.CHK
                  drRow.Item(CLS_Process.ColumnNames.Proceso) = $"{productInfo.Name.Trim().ToUpper()} {productInfo.NewVersion.Trim()}"
                  drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
                  drRow.Item("Valor") = 0
                  drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
                  drRow.Item(CLS_Process.ColumnNames.Producto) = productInfo.Name.Trim().ToUpper()
                  drRow.Item(CLS_Process.ColumnNames.Version) = productInfo.NewVersion.Trim()
                  drRow.Item(CLS_Process.ColumnNames.ProyectoId) = projectInfo.Id
                  drRow.Item("NombreLargo") = columnaMensaje
                  dt.Rows.Add(drRow)

               Next


            Next



            Return dt

         Catch ex As Exception
            Throw New Exception($"FillDefaultStepsUpdate: {ex.Message}")
         End Try
      End Function

#End Region

      ''' <summary>
      ''' Variant of FillDefaultStepsVerify that fills VerifyTable with only the first four checks,
      ''' leaving out Dependence. It passes the shared StatusImageCollection to the two-argument
      ''' image overload, which yields the same bytes as the one-argument form. Its errors carry the
      ''' same "FillDefaultStepsVerify:" prefix as the five-row fill.
      ''' </summary>
      Public Shared Function FillDefaultVerifyRequirement() As DataTable
         Try

            If VerifyTable Is Nothing Then
               VerifyTable = New DataTable
            End If
            If VerifyTable.Columns.Count = 0 Then
               'Table Structure
               CLS_Process.VerifyTable.Columns.Add(CLS_Process.ColumnNames.Tarea, Type.GetType("System.Int32"))
               CLS_Process.VerifyTable.Columns.Add(CLS_Process.ColumnNames.Proceso, Type.GetType("System.String"))
               CLS_Process.VerifyTable.Columns.Add(CLS_Process.ColumnNames.Estatus, Type.GetType("System.Byte[]"))
               CLS_Process.VerifyTable.Columns.Add(CLS_Process.ColumnNames.Mensaje, Type.GetType("System.String"))
            End If
            ' Clearing also removes a Dependence row left by an earlier FillDefaultStepsVerify,
            ' since both fills share VerifyTable.
            CLS_Process.VerifyTable.Rows.Clear()

            Dim drRow As DataRow = CLS_Process.VerifyTable.NewRow()

            'STEP 1
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.VerifySteps.Connection
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Conexión Base de Datos"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            CLS_Process.VerifyTable.Rows.Add(drRow)

            'STEP 2
            drRow = CLS_Process.VerifyTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.VerifySteps.PermissionFolder
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Permisos Carpeta del sistema"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            CLS_Process.VerifyTable.Rows.Add(drRow)

            'step 3
            drRow = CLS_Process.VerifyTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.VerifySteps.AvaliableSpace
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Espacio Disponible"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            CLS_Process.VerifyTable.Rows.Add(drRow)

            'step 4
            drRow = CLS_Process.VerifyTable.NewRow()
            drRow.Item(CLS_Process.ColumnNames.Tarea) = CLS_Process.VerifySteps.BackupPermission
            drRow.Item(CLS_Process.ColumnNames.Proceso) = "Carpeta de BackUp"
            drRow.Item(CLS_Process.ColumnNames.Estatus) = CLS_Process.GetImageFromCollection(StatusImageCollection, CLS_Process.StatusStepType._Waiting)
            drRow.Item(CLS_Process.ColumnNames.Mensaje) = String.Empty
            CLS_Process.VerifyTable.Rows.Add(drRow)

            Return CLS_Process.VerifyTable
         Catch ex As Exception
            Throw New Exception($"FillDefaultStepsVerify: {ex.Message}")
         End Try
      End Function


      ''' <summary>
      ''' Fixes the log file name if none is set yet: MainPath plus a backslash, the LogInstall_
      ''' prefix, satellite, version and a timestamp, ending in ".txt". The folder is created but
      ''' the file is not; WriteOnLog creates it on the first append. The timestamp uses a 12-hour
      ''' clock with an AM/PM designator and underscores instead of colons, which Windows file names
      ''' do not allow. Every exception is swallowed.
      ''' </summary>
      Public Shared Sub CreateLogFile()
         Try
            Dim FileName As String
            If String.IsNullOrEmpty(PathFiles._LogFullFileName) Then
               FileName = $"{PathFiles.MainPath}\"
               ' CreateDirectory succeeds when the folder already exists, so no existence check is
               ' needed.
               System.IO.Directory.CreateDirectory(FileName)
               PathFiles._LogFullFileName = $"{FileName}{PathFiles.LogFileName}{SatelliteInfo.Satellite}_{SatelliteInfo.Version}_{Date.Now.ToString("dd-MM-yyyy hh_mm_ss tt")}.txt"
            End If

         Catch
         End Try
      End Sub

      ''' <summary>
      ''' Appends one line of text to the log file, building the name the same way as CreateLogFile
      ''' if it is still empty. Empty or Nothing text writes nothing. All exceptions are swallowed,
      ''' so a logging failure never stops the step methods that call this; the line is simply lost.
      ''' </summary>
      Public Shared Sub WriteOnLog(text As String)
         Try
            If String.IsNullOrEmpty(text) Then Exit Sub
            Dim FileName As String
            If String.IsNullOrEmpty(PathFiles._LogFullFileName) Then
               FileName = $"{PathFiles.MainPath}\"
               If Not Directory.Exists(FileName) Then
                  System.IO.Directory.CreateDirectory(FileName)
               End If
               ' Same name pattern as CreateLogFile, so whichever of the two runs first fixes the
               ' file used afterwards.
               PathFiles._LogFullFileName = $"{FileName}{PathFiles.LogFileName}{SatelliteInfo.Satellite}_{SatelliteInfo.Version}_{Date.Now.ToString("dd-MM-yyyy hh_mm_ss tt")}.txt"
            End If
            Dim txt As New StringBuilder
            ' AppendLine adds the platform newline so each call becomes its own line;
            ' AppendAllText creates the file on the first call and opens and closes it on every
            ' call.
            txt.AppendLine(text)
            File.AppendAllText(PathFiles._LogFullFileName, txt.ToString)
         Catch
         End Try
      End Sub

      ''' <summary>
      ''' Returns all lines of the current log. On any failure, such as no name set yet or no file
      ''' written yet, the exception is swallowed and the function ends without a Return, so VB
      ''' returns Nothing and callers must check for it.
      ''' </summary>
      Public Shared Function ReadLogFile() As String()
         Try
            Return File.ReadAllLines(CLS_Process.PathFiles._LogFullFileName)
         Catch ex As Exception

         End Try

      End Function

      ''' <summary>
      ''' True only for 8, one past DeleteZip (7), the last install step, so a step counter that has
      ''' moved beyond the final row reads as finished.
      ''' </summary>
      Public Function isFinished(paso As Integer) As Boolean
         Return If(paso = 8, True, False)
      End Function

      ''' <summary>
      ''' True only for 11, one past DeleteZip (10), the last row of the ten-row update table.
      ''' </summary>
      Public Function isFinishedUpdate(paso As Integer) As Boolean
         Return If(paso = 11, True, False)
      End Function

      ''' <summary>
      ''' Serializes the icon whose index equals the status value into PNG bytes for the Byte[]
      ''' Estatus column; for example, _Completed (2) takes Images(2). If StatusImageCollection is
      ''' Nothing or holds fewer images than the index, the exception is swallowed and Nothing is
      ''' returned instead of raising.
      ''' </summary>
      Public Overloads Shared Function GetImageFromCollection(StatusStype As StatusStepType) As Byte()
         Try
            Dim mStream As New MemoryStream()
            ' The image is re-encoded as PNG whatever format it was loaded in.
            StatusImageCollection.Images(CInt(StatusStype)).Save(mStream, System.Drawing.Imaging.ImageFormat.Png)
            Dim arrImage() = mStream.ToArray
            Return arrImage
         Catch ex As Exception
            Return Nothing
         End Try
      End Function

      ''' <summary>
      ''' Same serialization, but from a collection supplied by the caller; inside this method the
      ''' parameter shadows the shared StatusImageCollection.
      ''' </summary>
      Public Overloads Shared Function GetImageFromCollection(ByVal StatusImageCollection As DevExpress.Utils.ImageCollection, ByVal StatusStype As StatusStepType) As Byte()
         Try
            Dim mStream As New MemoryStream()
            StatusImageCollection.Images(CInt(StatusStype)).Save(mStream, System.Drawing.Imaging.ImageFormat.Png)

            Dim arrImage() = mStream.ToArray
            Return arrImage

         Catch ex As Exception
            Return Nothing
         End Try
      End Function


   End Class
End Namespace
