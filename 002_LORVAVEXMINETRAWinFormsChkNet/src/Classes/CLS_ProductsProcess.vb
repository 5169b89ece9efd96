' Gathers environment and product information for a Windows Forms client and keeps the local
' product list in step with a remote SOAP service. Diagnostic helpers probe DNS resolution, backup
' permission, whether the database is local, and the on-disk and backup sizes of three databases
' reached through the system, pass and Welravia connection strings; the coarser-unit variants are
' derived from the megabyte sums. Product data flows from the service through GetProducts or
' GetLastProducts into the local store via the business layer, and getProductos reads that store
' back into a sorted, numbered DataTable for display. Every service call builds a fresh
' authenticated header from the two shared credentials, which are decrypted once when the type
' loads. DeleteProductoByWs merges several installation file lists from the service so that it
' removes only files that no other installed program still lists.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.BusinessLayer
Imports System.Text.RegularExpressions
Imports System.Text


Namespace Classes
''' <summary>
''' Class to support Products process
''' </summary>
Partial Public Class CLS_ProductsProcess

    ''' <summary>
    ''' Both credentials are decrypted once, in shared field initializers, when the class is first
    ''' used. If decryption throws, the class fails with a TypeInitializationException. Each service
    ''' call below re-encrypts them with a different method before placing them in the SOAP header.
    ''' </summary>
    Private Shared UserName As String = Procnasa.BusinessLayer.CLS_Encryption.AES256_Decrypt("ENCRYPTED_SERVICE_USER_NAME")

    Private Shared Pass As String = Procnasa.BusinessLayer.CLS_Encryption.AES256_Decrypt("ENCRYPTED_SERVICE_PASSWORD")

    ''' <summary>
    ''' method to check Internet connection.
    ''' </summary>
    Public Shared Function IsConectedToInternet() As Boolean
        ' Only DNS resolution of a well-known host is tested, not an HTTP round trip. Any resolver
        ' failure, including a timeout, yields False. The call blocks until the resolver answers
        ' or gives up.
        Try
            System.Net.Dns.GetHostEntry("www.google.com")
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' check if the user have permissions to make backup.
    ''' </summary>
    Public Shared Function HasBackupPermission() As Boolean
        Try
            Dim Dt As DataTable

            ' Any returned row counts as permission, so the query is expected to return rows only
            ' for a permitted user. Null and empty tables both give False.
            Dt = DataAccess.SqlHelper.ExecuteDatatable(GetPermissionsQuery(), CONFIG.SystemConnectionString)

            If Dt IsNot Nothing Then
                If Dt.Rows.Count > 0 Then
                    Return True
                End If
            End If

            Return False
        Catch ex As Exception
            ' Rewrapping keeps only the message text, so callers receive a plain Exception without
            ' the original type or stack trace.
            Throw New Exception(String.Format("{0}", ex.Message))
        End Try
    End Function


    Public Shared Function IsLocalDB() As Boolean
        Try
            Dim result As Object
            ' The scalar is read as text, parsed to Int16 and then converted, so "1" gives True
            ' and "0" gives False. Text such as "True" throws a FormatException in ToInt16. When
            ' the scalar is Nothing, no Return runs and the function yields its default, False.
            result = DataAccess.SqlHelper.ExecuteScalar(GetIsDBLocalQuery(), CONFIG.SystemConnectionString)

            If result IsNot Nothing Then
                Return Convert.ToBoolean(Convert.ToInt16(result.ToString()))
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("{0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Method tu check size of a DB
    ''' </summary>
    Public Shared Function CheckSizeDB_InMB() As Double
        Try
            Dim sb_Sx As New StringBuilder
            Dim strDatabase, strBBVV, strStudentBBVV As String

            ' The lookbehind and lookahead take the text between "Catalog=" and the next
            ' semicolon, so the Replace call finds nothing left to strip. A catalog that is the
            ' last item in the string, with no trailing semicolon, does not match and gives an
            ' empty name.
            strDatabase = Regex.Match(CONFIG.SystemConnectionString, "(?<=Catalog=).+?(?=;)").Value.Replace("Catalog=", String.Empty)
            strBBVV = Regex.Match(CONFIG.PassConnectionString, "(?<=Catalog=).+?(?=;)").Value.Replace("Catalog=", String.Empty)
            strStudentBBVV = Regex.Match(CONFIG.WelraviaConnectionString, "(?<=Catalog=).+?(?=;)").Value.Replace("Catalog=", String.Empty)

            'PROGRAMS	
            sb_Sx.AppendLine("USE [" & strDatabase.Replace("]", "]]") & "]")
            ' sysfiles.size counts 8 KB pages, and the integer arithmetic truncates. For example,
            ' 12800 pages * 8 = 102400 KB, and 102400 / 1024 = 100 MB.
            sb_Sx.AppendLine("SELECT F.size * 8 / 1024 ")
            sb_Sx.AppendLine("FROM sysfiles F ")
            ' AppendFormat adds no line break, so the trailing space keeps "ORDER BY" apart from
            ' the quoted name. Only the file whose logical name equals the database name is
            ' counted. The doubled quote escapes the name inside the string literal, just as the
            ' doubled bracket does in the USE line.
            sb_Sx.AppendFormat("WHERE   name = '{0}' ", strDatabase.Replace("'", "''"))
            sb_Sx.AppendLine("ORDER BY F.fileid")
            ' ExecuteScalar takes the first column of the first row, so the ORDER BY makes the
            ' lowest file id win when several rows share the name.
            Dim mdfSize As Integer = Convert.ToInt32(DataAccess.SqlHelper.ExecuteScalar(sb_Sx.ToString(), CONFIG.SystemConnectionString))


            ' BBVV
            Dim sb_SxPassport As New StringBuilder("USE [" & strBBVV.Replace("]", "]]") & "]")
            ' The constructor already holds the USE statement, so this empty AppendLine ends that
            ' line before the SELECT.
            sb_SxPassport.AppendLine()
            sb_SxPassport.AppendLine("SELECT F.size * 8 / 1024 ")
            sb_SxPassport.AppendLine("FROM sysfiles F ")
            sb_SxPassport.AppendFormat("WHERE   name = '{0}' ", strBBVV.Replace("'", "''"))
            sb_SxPassport.AppendLine("ORDER BY F.fileid")
            ' Each size query runs on the connection string for its own database, so the USE
            ' statement and the connection refer to the same catalog.
            Dim mdfPasaporteSize As Integer = Convert.ToInt32(DataAccess.SqlHelper.ExecuteScalar(sb_SxPassport.ToString(), CONFIG.PassConnectionString))

            'BBVV Personal studen
            Dim sb_SxStudenPassport As New StringBuilder("USE [" & strStudentBBVV.Replace("]", "]]") & "]")
            sb_SxStudenPassport.AppendLine()
            sb_SxStudenPassport.AppendLine("SELECT F.size * 8 / 1024 ")
            sb_SxStudenPassport.AppendLine("FROM sysfiles F ")
            sb_SxStudenPassport.AppendFormat("WHERE   name = '{0}' ", strStudentBBVV.Replace("'", "''"))
            sb_SxStudenPassport.AppendLine("ORDER BY F.fileid")
            Dim mdfStudenPassportSize As Integer = Convert.ToInt32(DataAccess.SqlHelper.ExecuteScalar(sb_SxStudenPassport.ToString(), CONFIG.WelraviaConnectionString))

            ' The three integer megabyte counts are summed and returned as a Double.
            Return mdfSize + mdfPasaporteSize + mdfStudenPassportSize
        Catch ex As Exception
            Throw New Exception(String.Format("Error al chequear el tamaño de la DB. ErrMsg:{0}", ex.Message))
        End Try
    End Function

    Public Shared Function CheckSizeDB_InGB() As Double
        ' This is the integer gigabyte count from CheckSizeDB, not a fractional value.
        Return CheckSizeDB()
    End Function

    Public Shared Function CheckSizeDB_InTB() As Double
        ' Megabytes divided twice by 1024 give terabytes, for example 2097152 MB gives 2.
        Return CheckSizeDB_InMB() / 1024 / 1024
    End Function

    Public Shared Function CheckSizeDB() As Integer
        Try
            ' CInt rounds half to even, so 2560 MB (2.5) gives 2 and 3584 MB (3.5) gives 4.
            Return CInt(CheckSizeDB_InMB() / 1024)
        Catch ex As Exception
            Throw New Exception(String.Format("{0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' This method will return a double value that represent the size of the DB in Mb.
    ''' </summary>
    Public Shared Function CheckSizeBackupDB_InMB() As Double
        Try
            Dim hs_params As New Hashtable()

            hs_params.Add("DatabaseProgram", CONFIG.SystemDatabaseName)
            Dim mdfSize As Double = Convert.ToDouble(Regex.Match(CStr(DataAccess.SqlHelper.GetDataSetFromStoredProcedure("sp_CheckSizeBackupDB", hs_params, CONFIG.SystemConnectionString, 90).Tables(1).AsEnumerable.ElementAtOrDefault(0).Item("BackupSize")), "(?<=\s)[0-9.]+").Value)
            Dim mdfStudenSize As Double = Convert.ToDouble(Regex.Match(DataAccess.SqlHelper.GetDataSetFromStoredProcedure("sp_CheckSizeBackupDB", hs_params, CONFIG.WelraviaConnectionString, 90).Tables(1).AsEnumerable.ElementAtOrDefault(0).Item("BackupSize").ToString, "(?<=\s)[0-9.]+").Value)

            Dim mdfPasaporteSize As Double = Convert.ToDouble(Regex.Match(DataAccess.SqlHelper.GetDataSetFromStoredProcedure("sp_CheckSizeBackupDB", hs_params, CONFIG.PassConnectionString, 90).Tables(1).AsEnumerable.ElementAtOrDefault(0).Item("BackupSize").ToString, "(?<=\s)[0-9.]+").Value)

            ' The sum is divided by 1024 and rounded to two places. For example, 1536 + 512 + 512
            ' = 2560, which gives 2.5.
            Return Math.Round(((mdfSize + mdfStudenSize + mdfPasaporteSize) / 1024), 2)
        Catch ex As Exception
            Throw New Exception(String.Format("Error al hacer backup de las bases de datos. ErrMsg:{0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' This method will return a double value that represent the size of the DB in Gb.
    ''' </summary>
    Public Shared Function CheckSizeBackupDB() As Double
        Try
            ' This divides the previous result again, so 2.5 becomes 0.00244… and rounds to 0.
            Return Math.Round((CheckSizeBackupDB_InMB() / 1024), 2)
        Catch ex As Exception
            Throw New Exception(String.Format("Error al chequear el tamaño de la DB. ErrMsg:{0}", ex.Message))
        End Try
    End Function

    Public Shared Function getProductos() As DataTable
        Try
            ' The columns feed the product grid. Columns this method never sets, such as
            ' Instalado, License, ExpirationDate and FSel, stay DBNull until the user control
            ' fills them.
            Dim dt As New DataTable("Products")
            dt.Columns.Add("Name", GetType(String))
            dt.Columns.Add("Description", GetType(String))
            dt.Columns.Add("Icon", GetType(Drawing.Image))
            dt.Columns.Add("Version-Disponible", GetType(Boolean))
            dt.Columns.Add("URL", GetType(String))
            dt.Columns.Add("Versión-Disponible", GetType(String))
            dt.Columns.Add("Instalado", GetType(String))
            dt.Columns.Add("Actualizar", GetType(Boolean))
            dt.Columns.Add("Versión de la actualización", GetType(String))
            dt.Columns.Add("Release_Date", GetType(String))
            dt.Columns.Add("Version", GetType(String))
            ' The satellites list (DownloadSatellitesXtraUserControl) numbers, marks and licenses
            ' the rows in these columns; FSel marks the updates chosen for processing.
            dt.Columns.Add("N°", GetType(Integer))
            dt.Columns.Add("IsExpirated", GetType(Boolean))
            dt.Columns.Add("License", GetType(String))
            dt.Columns.Add("ExpirationDate", GetType(String))
            dt.Columns.Add("FSel", GetType(Integer))

            ' Rows come from the local products table, which UpdateTableProducts and
            ' UpdateVersionsTableProducts fill from the service.
            Dim lList As List(Of CLS_ProductoSatelliteInfo) = New CLS_ProductoSatelliteBAL() With {.ConnectionString = CONFIG.SystemConnectionString}.GetProductos()

            If lList IsNot Nothing Then
                If lList.Count > 0 Then
                    For Each item As CLS_ProductoSatelliteInfo In lList
                        Dim dr As DataRow = dt.NewRow

                        dr.Item("Name") = item.Name
                        ' This is the version of the file actually present beside the application,
                        ' read from disk, not from the stored product record.
                        dr.Item("Versión de la actualización") = GetAssemblyVersion(item.ExeFile)
                        dr.Item("Description") = item.Description
                        ' The stored Version string marks whether an update is available and is
                        ' also copied into Release_Date.
                        dr.Item("Version-Disponible") = Not String.IsNullOrEmpty(item.Version)
                        dr.Item("Actualizar") = False
                        dr.Item("Icon") = GetImage(item.Icon)
                        dr.Item("URL") = item.URL
                        dr.Item("Release_Date") = item.Version
                        dr.Item("IsExpirated") = False

                        dt.Rows.Add(dr)
                    Next
                End If
            End If

            If dt IsNot Nothing Then
                If dt.Rows.Count > 0 Then
                    ' ToTable copies the rows in the view's sort order. The numbering below
                    ' therefore follows names: with rows "B" and "A", "A" gets N° 1 and "B" gets
                    ' N° 2.
                    dt.DefaultView.Sort = "Name"
                    Dim dtOrdered As DataTable = dt.DefaultView.ToTable

                    If dtOrdered IsNot Nothing Then
                        dt = dtOrdered
                    End If
                    For i As Integer = 0 To dt.Rows.Count - 1
                        dt.Rows(i).Item("N°") = i + 1
                    Next
                End If
            End If

            Return dt

        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener los productos desde las BBVVs. Error:{0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Method to obtain an image from base64 String
    ''' </summary>
    Private Shared Function GetImage(ByVal str As String) As System.Drawing.Image
        Try
            ' A null or empty string skips the body, and the function returns its default,
            ' Nothing, so the Icon cell gets no image.
            If Not String.IsNullOrEmpty(str) Then
                ' Text that is not valid Base64 throws a FormatException here, and that exception
                ' surfaces through getProductos.
                Dim bytes As Byte() = System.Convert.FromBase64String(str)

                ' The stream stays open for the lifetime of the image, as GDI+ requires.
                Dim ms As New System.IO.MemoryStream(bytes, 0, bytes.Length)
                Return System.Drawing.Image.FromStream(ms, True)
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtnener los iconos. Error:{0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Obtain Version from an assembly
    ''' </summary>
    Public Shared Function GetAssemblyVersion(ByVal AssemblyName As String) As String
        Try
            If Not String.IsNullOrEmpty(AssemblyName) Then

                ' The comparison ignores case, and "chk_net" is redirected to the "chk_netcore"
                ' file that DeleteProductoByWs also reads for the global version.
                If AssemblyName.ToLower.Equals("chk_net") Then
                    AssemblyName = "chk_netcore"
                End If

                Dim startup As String = Application.StartupPath
                ' The name is used exactly as stored, so it must include any extension. A missing
                ' file gives an empty string rather than an error.
                Dim path As String = String.Format("{0}\{1}", startup, AssemblyName)

                If IO.File.Exists(path) Then
                    Dim strVersion As String = FileVersionInfo.GetVersionInfo(path).FileVersion

                    If Not String.IsNullOrEmpty(strVersion) Then
                        Return strVersion
                    End If
                End If
            End If
            Return String.Empty
        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener la version del archivo. Error:{0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Method to update the products table in DB con data from web service.
    ''' </summary>
    Public Shared Function UpdateTableProducts(Project As CLS_ProjectInfo) As Boolean
        Try
            ' GetProducts returns Nothing when the service has no products. The Count call then
            ' throws, and the Catch turns that into False.
            Dim ListProductos As List(Of CLS_ProductoSatelliteInfo) = GetProducts(Project)

            If ListProductos.Count > 0 Then
                Dim BAL As New CLS_ProductoSatelliteBAL With {.ConnectionString = CONFIG.SystemConnectionString}

                For Each item As CLS_ProductoSatelliteInfo In ListProductos
                    ' SaveByName writes each product keyed by its name, so products with duplicate
                    ' names in the list end with the last one's data.
                    BAL.SaveByName(item)
                Next

                Return True
            End If
        Catch
            ' Assigning the function name sets the value returned when execution falls through to
            ' End Function. The non-empty path returns True.
            UpdateTableProducts = False
        End Try
    End Function


    ''' <summary>
    ''' Method to update the products table in DB con data from web service.
    ''' </summary>
    Public Shared Function UpdateVersionsTableProducts(Project As CLS_ProjectInfo) As Boolean
        Try
            ' Only Name and Version are filled by GetLastProducts, so only versions are saved here
            ' through SaveVersionByName.
            Dim ListProductos As List(Of CLS_ProductoSatelliteInfo) = GetLastProducts(Project)

            If ListProductos.Count > 0 Then
                Dim BAL As New CLS_ProductoSatelliteBAL With {.ConnectionString = CONFIG.SystemConnectionString}

                For Each item As CLS_ProductoSatelliteInfo In ListProductos
                    BAL.SaveVersionByName(item)
                Next

                Return True
            End If
        Catch
            UpdateVersionsTableProducts = False
        End Try
    End Function


    ''' <summary>
    ''' Method to obtain the product list from the web service.
    ''' </summary>
    Public Shared Function GetProducts(Project As CLS_ProjectInfo) As List(Of CLS_ProductoSatelliteInfo)
        Dim lstFinal As List(Of CLS_ProductoSatelliteInfo) = Nothing

        Try
            Dim listado As New List(Of CLS_ProductoInfo)
            Dim ListProductos As Object

            Using ws As New Service()
                ' A new header object is needed per client. Without it, setting UserName would
                ' fail on a null header.
                ws.AuthSoapHdValue = New AuthSoapHd
                ws.AuthSoapHdValue.UserName = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(UserName)
                ws.AuthSoapHdValue.Password = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(Pass)
                ' ListProductos is typed Object, so Count and the For Each below are resolved
                ' late, at run time.
                ListProductos = ws.GetProductos(Project.LicenseSerial, Project.Id)
            End Using

            If ListProductos IsNot Nothing Then
                If ListProductos.Count > 0 Then
                    Dim lstProductos As New List(Of CLS_ProductoSatelliteInfo)
                    Dim producto As CLS_ProductoSatelliteInfo

                    ' The service's Spanish-named fields are mapped onto the local satellite
                    ' entity. ImageBase64 becomes the Icon text that getProductos later decodes.
                    For Each prod As CLS_ProductoInfo In ListProductos
                        producto = New CLS_ProductoSatelliteInfo
                        producto.Name = prod.Nombre
                        producto.URL = prod.URL
                        producto.Version = prod.Version
                        producto.Description = prod.Descripcion
                        producto.ExeFile = prod.EXE
                        producto.Icon = prod.ImageBase64

                        lstProductos.Add(producto)
                    Next

                    If lstProductos.Count > 0 Then
                        lstFinal = lstProductos
                    End If
                End If
            End If

            ' The result is Nothing both when the service returns null and when it returns an
            ' empty list, never an empty list.
            Return lstFinal

        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener los productos. Error:{0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Method to obtain the product list from the web service.
    ''' </summary>
    Public Shared Function GetLastProducts(Project As CLS_ProjectInfo) As List(Of CLS_ProductoSatelliteInfo)
        Dim lstFinal As List(Of CLS_ProductoSatelliteInfo) = Nothing
        Try
            Dim listado As New List(Of CLS_ProductoInfo)
            Dim ListProductos As Object

            Using ws As New Service()
                ws.AuthSoapHdValue = New AuthSoapHd
                ws.AuthSoapHdValue.UserName = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(UserName)
                ws.AuthSoapHdValue.Password = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(Pass)
                ListProductos = ws.GetLastProducts(Project.LicenseSerial, Project.Id)
            End Using

            If ListProductos IsNot Nothing Then
                If ListProductos.Count > 0 Then
                    Dim lstProductos As New List(Of CLS_ProductoSatelliteInfo)

                    For Each prod As CLS_ProductoInfo In ListProductos
                        ' Only the name and version are carried, which is all SaveVersionByName
                        ' needs.
                        Dim producto As CLS_ProductoSatelliteInfo = New CLS_ProductoSatelliteInfo With {.Name = prod.Nombre, .Version = prod.Version}
                        lstProductos.Add(producto)
                    Next

                    If lstProductos.Count > 0 Then
                        lstFinal = lstProductos
                    End If
                End If
            End If

            Return lstFinal

        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener los productos. Error:{0}", ex.Message))
        End Try
    End Function

    Public Shared Function GetURLBySatelliteVersion(Satellite As String, Version As String) As CLS_InstalacionInfo
        Dim lstFinal As CLS_InstalacionInfo = Nothing

        Try
            ' Unlike GetInstalacionStrict, any failure here becomes Nothing. Callers therefore
            ' cannot tell "no installation" apart from a failed call.
            Dim Instalacion As CLS_InstalacionInfo = GetInstalacionStrict(Satellite, Version)

            If Instalacion IsNot Nothing Then
                lstFinal = Instalacion
            End If

            Return lstFinal

        Catch
            Return Nothing
        End Try
    End Function


    Public Shared Function GetVersiones(Satellite As String, OldVersion As String, NewVersion As String) As CLS_VersionBoletinInfo()
        Dim lstFinal As CLS_VersionBoletinInfo() = Nothing

        Try
            Dim versiones As CLS_VersionBoletinInfo()

            Using ws As New Service()
                ws.AuthSoapHdValue = New AuthSoapHd
                ws.AuthSoapHdValue.UserName = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(UserName)
                ws.AuthSoapHdValue.Password = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(Pass)
                ' Any service failure makes this function return Nothing instead of an array.
                versiones = ws.GetHistorialVersiones(Satellite, OldVersion, NewVersion)
            End Using

            lstFinal = versiones

            Return lstFinal

        Catch
            Return Nothing
        End Try
    End Function


    Public Shared Function DeleteProductoByWs(programCode As String, version As String, Optional newVersion As String = "") As Boolean

        Try
            ' If this lookup fails or finds no files, currentArchivos stays Nothing and the method
            ' returns False without deleting anything.
            Dim currentInstalacion As CLS_InstalacionInfo = GetURLBySatelliteVersion(programCode, version)

            Dim currentArchivos As CLS_ArchivoInfo() = If(currentInstalacion Is Nothing OrElse currentInstalacion.Archivos Is Nothing OrElse currentInstalacion.Archivos.Count <= 0, Nothing, currentInstalacion.Archivos)

            ' A missing chk_netcore file makes GetVersionInfo throw, and the outer Catch then
            ' returns False before any deletion.
            Dim currentGlobalVersion As String = FileVersionInfo.GetVersionInfo(IO.Path.Combine(Application.StartupPath, "chk_netcore")).FileVersion

            ' The strict lookup lets a service failure abort the whole method. Files are then
            ' never judged unused against an incomplete keep list.
            Dim currentGlobalInstalacion As CLS_InstalacionInfo = GetInstalacionStrict("CHK_NET", currentGlobalVersion)

            Dim currentGlobalArchivos As CLS_ArchivoInfo() = If(currentGlobalInstalacion Is Nothing OrElse currentGlobalInstalacion.Archivos Is Nothing OrElse currentGlobalInstalacion.Archivos.Count <= 0, Nothing, currentGlobalInstalacion.Archivos)

            Dim newArchivos As CLS_ArchivoInfo() = Nothing

            ' When a new version is given, its files join the keep list, so an update does not
            ' delete files it still ships.
            If Not String.IsNullOrWhiteSpace(newVersion) Then
                Dim newInstalacion As CLS_InstalacionInfo = GetInstalacionStrict(programCode, newVersion)

                newArchivos = If(newInstalacion Is Nothing OrElse newInstalacion.Archivos Is Nothing OrElse newInstalacion.Archivos.Count <= 0, Nothing, newInstalacion.Archivos)
            End If

            Dim lstArchCurrent As List(Of CLS_ArchivoInfo) = New List(Of CLS_ArchivoInfo)

            If currentGlobalArchivos IsNot Nothing Then
                lstArchCurrent.AddRange(currentGlobalArchivos)
            End If

            If newArchivos IsNot Nothing Then
                lstArchCurrent.AddRange(newArchivos)
            End If

            ' Every other satellite's installed files are protected too. A satellite whose exe is
            ' absent from the startup folder contributes nothing, while a service error for any
            ' satellite aborts with False.
            For Each program As CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo In New CLS_SatelliteBAL().GetSatellites()
                If program.ProgramCode = programCode Then
                    Continue For
                End If

                Dim currentFileExe As String = IO.Path.Combine(Application.StartupPath, String.Format("{0}.exe", program.ProgramCode))
                Dim currentVersion As String = If(IO.File.Exists(currentFileExe), FileVersionInfo.GetVersionInfo(currentFileExe).FileVersion, Nothing)
                Dim currentInstall As CLS_InstalacionInfo = If(currentVersion Is Nothing, Nothing, GetInstalacionStrict(program.ProgramCode, currentVersion))
                Dim currentArchs As CLS_ArchivoInfo() = If(currentInstall IsNot Nothing AndAlso currentInstall.Archivos IsNot Nothing AndAlso currentInstall.Archivos.Count > 0, currentInstall.Archivos, Nothing)

                If currentArchs IsNot Nothing Then
                    lstArchCurrent.AddRange(currentArchs)
                End If
            Next

            ' The pass runs only when the keep list is non-empty. Otherwise nothing is deleted and
            ' the method returns False.
            If currentArchivos IsNot Nothing AndAlso currentArchivos.Length > 0 AndAlso lstArchCurrent IsNot Nothing AndAlso lstArchCurrent.Count > 0 Then
                For Each archAEliminar As CLS_ArchivoInfo In currentArchivos
                    ' During an update, files whose names contain the program code are left in
                    ' place. Contains is case-sensitive. For example, with code "prog" and current
                    ' files prog.exe, A.dll and shared.dll, where shared.dll is on the keep list,
                    ' only A.dll is deleted.
                    If String.IsNullOrWhiteSpace(newVersion) OrElse Not archAEliminar.Nombre.Contains(String.Format("{0}", programCode)) Then
                        ' Names are compared whole, so a file is kept only when some kept entry
                        ' has exactly the same name.
                        If lstArchCurrent.Find(Function(a) a.Nombre = archAEliminar.Nombre) Is Nothing Then
                            Dim pathFils As String = String.Format("{0}\{1}", Application.StartupPath, archAEliminar.Nombre)

                            ' The containment check stops names with ".." or rooted paths from
                            ' removing anything outside the startup folder.
                            If IsInsideFolder(Application.StartupPath, pathFils) AndAlso IO.File.Exists(pathFils) Then
                                IO.File.Delete(pathFils)
                            End If
                        End If
                    End If
                Next

                ' True means the deletion pass ran, even when no file was actually removed.
                Return True
            End If

            Return False

        Catch
            ' A failure partway through the loop returns False, but files already deleted stay
            ' deleted.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The service's installation record, or Nothing when it has none; a service failure throws.
    ''' </summary>
    Private Shared Function GetInstalacionStrict(Satellite As String, Version As String) As CLS_InstalacionInfo
        ' Exceptions from the client or the call are not caught here. They reach the caller, which
        ' keeps a missing record apart from a failure.
        Using ws As New Service()
            ws.AuthSoapHdValue = New AuthSoapHd
            ws.AuthSoapHdValue.UserName = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(UserName)
            ws.AuthSoapHdValue.Password = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(Pass)
            Return ws.GetInstalacion(Satellite, Version)
        End Using
    End Function

    Private Shared Function IsInsideFolder(baseFolder As String, filePath As String) As Boolean
        Try
            ' The single trailing separator keeps a sibling such as "C:\AppOld\x.dll" from
            ' matching the base "C:\App".
            Dim baseFull As String = IO.Path.GetFullPath(baseFolder).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
            Dim fullPath As String = IO.Path.GetFullPath(filePath)
            ' GetFullPath has already resolved ".." segments, so "C:\App\..\x.dll" becomes
            ' "C:\x.dll" and fails this test. Invalid path characters throw and yield False.
            Return fullPath.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Register update version
    ''' </summary>
    Public Shared Sub RegisterProductVersion(projectId As Integer, product As String, version As String)
        Try
            ' Registration is best effort: any client or service failure is swallowed, and the
            ' caller gets no signal.
            Using ws As New Service()
                ws.AuthSoapHdValue = New AuthSoapHd
                ws.AuthSoapHdValue.UserName = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(UserName)
                ws.AuthSoapHdValue.Password = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(Pass)
                ws.RegisterProductVersion(projectId, product, version)
            End Using

        Catch
        End Try
    End Sub


End Class
End Namespace
