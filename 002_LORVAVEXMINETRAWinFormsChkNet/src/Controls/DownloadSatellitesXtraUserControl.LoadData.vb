' Fills and styles a DevExpress layout grid of products. LoadData binds the product table from the
' database. GetActualAssemblies and GetActualSerialKeys then walk the grid rows and match each
' satellite record by program code, writing the actual version, installed flag, expiration text,
' an outdated flag and the license text. LoadData then re-sorts the table by N° and starts or
' stops timer W depending on whether any row has IsExpirated set. Each tick of W flips the shared
' flag X and refreshes the grid, and the card-style handler uses X to alternate borders between
' transparent and a color, so flagged cards blink once GetSetTimerEvent has wired the tick.
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.EVRERA.GLOBAL
Namespace Controls
    Partial Public Class DownloadSatellitesXtraUserControl
        Inherits DevExpress.XtraEditors.XtraUserControl

#Region "VARIABLES"
        ''' <summary>
        ''' Blink phase shared by the tick handler, which flips it, and the card-style handler,
        ''' which draws a colored border only while it is True.
        ''' </summary>
        Dim X As Boolean
#End Region
        ''' <summary>
        ''' Picks a card border per row: the success color when clnCalendar is set, and the danger
        ''' color when the expiration date is today or earlier. The danger check runs second, so it
        ''' wins when both apply. Non-administrators see either color only when the actual version
        ''' equals the latest version. While X is False, either case paints the border transparent.
        ''' Rows matching neither case keep their border, and exceptions are rethrown unchanged.
        ''' </summary>
        Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Layout.Events.LayoutViewCardStyleEventArgs)

            Try

                Dim view As DevExpress.XtraGrid.Views.Layout.LayoutView = CType(sender, DevExpress.XtraGrid.Views.Layout.LayoutView)

                Dim _isExpirated As Boolean = CBool(view.GetRowCellValue(e.RowHandle, clnCalendar))
                ' Stays -1 when no expiration date is stored, which later reads as not expired.
                Dim TieneSerial As Integer = -1

                If view.GetRowCellValue(e.RowHandle, clnExpirationDate) IsNot DBNull.Value Then
                    ' Strips the prefix written by GetActualAssemblies and counts days from the
                    ' expiration date to today. For example, an expiration 3 days ago gives 3, and
                    ' one 5 days ahead gives -5. The remaining text is parsed by CDate under the
                    ' current culture.
                    TieneSerial = DateDiff(DateInterval.Day, CDate((view.GetRowCellValue(e.RowHandle, clnExpirationDate)).ToString.Replace("Vencimiento: ", "")), Today)
                End If

                ' True when TieneSerial is 0 or more, meaning the date is today or already past;
                ' the integer 0 or 1 converts to False or True.
                Dim _blnTienePrivilegiosAdministrativos As Boolean = If(TieneSerial < 0, 0, 1)

                ' Object.Equals on the boxed cell values, so two strings compare by value and a
                ' DBNull never matches a string.
                Dim _eso As Boolean = Object.Equals(view.GetRowCellValue(e.RowHandle, clnActualVersion), view.GetRowCellValue(e.RowHandle, clnLastestVersion))

                If IsAdministrator Then

                    If _isExpirated Then
                        If Not X Then
                            e.Appearance.BorderColor = Color.Transparent
                        Else
                            e.Appearance.BorderColor = DevExpress.LookAndFeel.DXSkinColors.FillColors.Success
                        End If
                    End If

                    If _blnTienePrivilegiosAdministrativos Then
                        If Not X Then
                            e.Appearance.BorderColor = Color.Transparent
                        Else
                            e.Appearance.BorderColor = DevExpress.LookAndFeel.DXSkinColors.FillColors.Danger
                        End If
                    End If
                Else
                    If _eso Then
                        If _isExpirated Then
                            If Not X Then
                                e.Appearance.BorderColor = Color.Transparent
                            Else
                                e.Appearance.BorderColor = DevExpress.LookAndFeel.DXSkinColors.FillColors.Success
                            End If
                        End If
                        If _blnTienePrivilegiosAdministrativos Then
                            If Not X Then
                                e.Appearance.BorderColor = Color.Transparent
                            Else
                                e.Appearance.BorderColor = DevExpress.LookAndFeel.DXSkinColors.FillColors.Danger
                            End If
                        End If
                    End If
                End If

            Catch
                Throw
            End Try
        End Sub

        Private Sub objTimerDB_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                ' Flipping X and repainting makes the card-style handler run again with the other
                ' blink phase.
                X = Not X
                GridControl1.Refresh()
            Catch ex As Exception
            End Try
        End Sub

        Private Sub SetProgramMessage(ByVal msg As String)
            ' Does nothing when the control is not hosted on an eBookGeneralRibbonForm.
            Dim form As eBookGeneralRibbonForm = TryCast(Me.FindForm(), eBookGeneralRibbonForm)
            If form IsNot Nothing Then
                form.SetProgramMessage(msg)
            End If
        End Sub

        ''' <summary>
        ''' Runs only when the system connection string is set and the database answers; otherwise
        ''' the grid is left as it was. Any exception is shown in a message box, including those
        ''' from GetActualSerialKeys, which has no handler of its own.
        ''' </summary>
        Public Sub LoadData()

            Try
                '<Portable>
                If Not String.IsNullOrEmpty(CONFIG.SystemConnectionString) AndAlso PROCNASA.DataAccess.SqlHelper.VerifyDatabaseConnection(CONFIG.SystemConnectionString) Then
                    GridControl1.DataSource = CLS_ProductsProcess.getProductos
                    ' Both fills need the table already bound, since they address rows through
                    ' LayoutView1.
                    GetActualAssemblies()
                    GetActualSerialKeys()
                    Dim dt As DataTable = DirectCast(GridControl1.DataSource, DataTable)
                    dt.DefaultView.Sort = "N°"
                    ' ToTable copies the rows in sorted order into a new table, carrying the
                    ' values just written; rebinding that copy makes the order stick.
                    dt = dt.DefaultView.ToTable
                    GridControl1.DataSource = dt
                    GridControl1.Refresh()
                    ' The filter needs the table to have an IsExpirated Boolean column; Select
                    ' returns an empty array when no row matches.
                    Dim dr() As DataRow = DirectCast(GridControl1.DataSource, DataTable).Select("IsExpirated = true")

                    ' The timer runs only while at least one row is flagged, so blinking stops
                    ' once none is.
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        Me.W.Start()
                    ElseIf dr Is Nothing OrElse dr.Length <= 0 Then
                        Me.W.Stop()
                    End If
                End If
                '</Portable>
            Catch ex As Exception
                MessageBox.Show(String.Format("TRACKNET ha tenido el singuiente error: {0}", ex.Message))
            End Try
        End Sub


        Public Sub GetSetTimerEvent()
            ' Call once; each call adds another subscription to W.Tick.
            AddHandler W.Tick, AddressOf objTimerDB_Tick
        End Sub

        ''' <summary>
        ''' Toma las versiones actuales de cada uno de los productos.
        ''' </summary>
        Public Sub GetActualAssemblies()
            Dim i As Integer
            Try
                Dim localProjectBal As New CLS_Project
                ' When a Project is set, the global connection settings are replaced by the
                ' Project's before the guard below reads CONFIG.
                If Project IsNot Nothing Then
                    '<Portable>
                    PROCNASA.GLOBAL.CONFIG = localProjectBal.GetConnectionStringsObject(Project)

                    '</Portable>
                End If
                ' All four conditions must hold, a bound grid among them, or the method does
                ' nothing, the WELRAVIACIO step included.
                If CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty(CONFIG.SystemConnectionString) AndAlso GridControl1.DataSource IsNot Nothing AndAlso Project IsNot Nothing Then


                    Dim localSatelliteObjects As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo) = New CLS_SatelliteBAL().GetSatellites()
                    If localSatelliteObjects IsNot Nothing Then
                        If localSatelliteObjects.Count > 0 Then
                            Dim prApp As Integer
                            For Each localSatelliteObject As CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo In localSatelliteObjects
                                If localSatelliteObject IsNot Nothing Then


                                    ' The inner loop stops at the first row whose code matches, so
                                    ' if a code appears twice in the grid only its first row is
                                    ' updated.
                                    prApp = LayoutView1.RowCount - 1
                                    For i = 0 To prApp


                                        ' Codes are trimmed and compared without case, so " abc"
                                        ' matches "ABC".
                                        If String.Compare(LayoutView1.GetDataRow(i).Item(clnProgramCode.FieldName).ToString.Trim.ToUpper, localSatelliteObject.ProgramCode.Trim.ToUpper, True) = 0 Then
                                            LayoutView1.SetRowCellValue(i, clnActualVersion, localSatelliteObject.Version)

                                            ' The installed flag, expiration text and outdated
                                            ' flag are set only when the row already has an
                                            ' installed version; the actual version is written
                                            ' either way.
                                            If Not String.IsNullOrEmpty(LayoutView1.GetDataRow(i).Item(clnInstalledVersion.FieldName).ToString) Then
                                                LayoutView1.SetRowCellValue(i, clnInstalled, True)

                                                If Not String.IsNullOrEmpty(localSatelliteObject.SerialKey) Then
                                                    ' Written with the prefix that the card-style
                                                    ' handler strips before parsing.
                                                    LayoutView1.SetRowCellValue(i, clnExpirationDate, String.Format("Vencimiento: {0}", localSatelliteObject.ExpirationDate.ToShortDateString))

                                                End If
                                                ' When both strings match, parsing is skipped. An
                                                ' empty or non-numeric version string is not
                                                ' compared, and the row keeps its flag.
                                                If String.Compare(LayoutView1.GetDataRow(i).Item(clnLastestVersion.FieldName).ToString.Trim, LayoutView1.GetDataRow(i).Item(clnInstalledVersion.FieldName).ToString.Trim, True) <> 0 Then
                                                    Dim localVersion As Version = Nothing
                                                    Dim lastVersion As Version = Nothing
                                                    ' Version compares parts numerically, so installed
                                                    ' 1.2.0 against latest 1.10.0 sets clnCalendar,
                                                    ' though as text 1.2.0 sorts after 1.10.0. The flag
                                                    ' is only ever set here, never cleared.
                                                    If Version.TryParse(LayoutView1.GetDataRow(i).Item(clnInstalledVersion.FieldName).ToString().Trim, localVersion) AndAlso Version.TryParse(LayoutView1.GetDataRow(i).Item(clnLastestVersion.FieldName).ToString().Trim, lastVersion) AndAlso localVersion < lastVersion Then
                                                        LayoutView1.SetRowCellValue(i, clnCalendar, True)
                                                    End If
                                                End If
                                            End If
                                            Exit For
                                        End If
                                    Next
                                End If

                            Next
                        End If
                    End If

                    'Welraviacio
                    Dim tempRowCount As Integer
                    tempRowCount = LayoutView1.RowCount - 1
                    ' This pass runs even when no satellites were returned.
                    For i = 0 To tempRowCount

                        ' The WELRAVIACIO row is always marked installed, and its actual version
                        ' comes from the product info, not from the satellite list.
                        If String.Compare(LayoutView1.GetDataRow(i).Item(clnProgramCode.FieldName).ToString.Trim.ToUpper, "WELRAVIACIO".Trim.ToUpper, True) = 0 Then
                            LayoutView1.SetRowCellValue(i, clnInstalled, True)
                            Dim actualVersion As String = New LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer.CLS_ProductInfo().GetEntityObject().WelraviaVersion
                            LayoutView1.SetRowCellValue(i, clnActualVersion, actualVersion) 'Se toma el valor de Welraviase instalado
                            ' Proceeds only when the latest and installed versions differ and both
                            ' are non-empty; it compares the installed column, not the actual
                            ' version just written.
                            If Not (String.Compare(LayoutView1.GetDataRow(i).Item(clnLastestVersion.FieldName).ToString.Trim, LayoutView1.GetDataRow(i).Item(clnInstalledVersion.FieldName).ToString.Trim, True) = 0 OrElse LayoutView1.GetDataRow(i).Item(clnLastestVersion.FieldName).ToString = String.Empty OrElse Not LayoutView1.GetDataRow(i).Item(clnInstalledVersion.FieldName) <> String.Empty) Then
                                Dim localVersion As Version = Nothing
                                Dim lastVersion As Version = Nothing
                                If Version.TryParse(LayoutView1.GetDataRow(i).Item(clnInstalledVersion.FieldName).ToString.Trim, localVersion) AndAlso Version.TryParse(LayoutView1.GetDataRow(i).Item(clnLastestVersion.FieldName).ToString.Trim, lastVersion) AndAlso localVersion < lastVersion Then
                                    LayoutView1.SetRowCellValue(i, clnCalendar, True)
                                End If
                            End If
                            ' Only the first WELRAVIACIO row is updated.
                            Exit For
                        End If

                    Next
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("TRACKNET_TWO ha encontrado este error: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Uses the same guard and matching as GetActualAssemblies, but sets clnCalendar on the
        ''' first matching row for every satellite found, without comparing versions. The satellite
        ''' code is uppercased while the row code is not; the case-insensitive compare makes that
        ''' difference irrelevant.
        ''' </summary>
        Public Sub GetActualSatelites()
            Try
                Dim localProjectBal As New CLS_Project
                If Project IsNot Nothing Then
                    '<Portable>
                    PROCNASA.GLOBAL.CONFIG = localProjectBal.GetConnectionStringsObject(Project)

                    '</Portable>
                End If
                If CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty(CONFIG.SystemConnectionString) AndAlso GridControl1.DataSource IsNot Nothing AndAlso Project IsNot Nothing Then


                    Dim localSatelliteObjects As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo) = New CLS_SatelliteBAL().GetSatellites()
                    If localSatelliteObjects IsNot Nothing Then
                        If localSatelliteObjects.Count > 0 Then


                            For Each localSatelliteObject As CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo In localSatelliteObjects
                                If localSatelliteObject IsNot Nothing Then

                                    For i As Integer = 0 To LayoutView1.RowCount - 1

                                        If String.Compare(LayoutView1.GetDataRow(i).Item(clnProgramCode.FieldName).ToString.Trim, localSatelliteObject.ProgramCode.Trim.ToUpper, True) = 0 Then
                                            LayoutView1.SetRowCellValue(i, clnCalendar, True)

                                            Exit For
                                        End If
                                    Next
                                End If

                            Next

                        End If
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("TRACKNET_ONE ha localizado este error: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Writes each satellite's serial key into the license cell of the first row with the same
        ''' trimmed code, ignoring case, or "Sin información" when the key is null or empty. Rows
        ''' without a matching satellite keep their current license value. Unlike the other fills,
        ''' it needs neither a bound grid nor a Project, and it catches nothing, so errors reach the
        ''' caller.
        ''' </summary>
        Public Sub GetActualSerialKeys()
            Dim localProjectBal As New CLS_Project
            If Project IsNot Nothing Then
                '<Portable>
                PROCNASA.GLOBAL.CONFIG = localProjectBal.GetConnectionStringsObject(Project)
                '</Portable>
            End If

            If CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty(CONFIG.SystemConnectionString) Then

                Dim localSatelliteObjects As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo) = New CLS_SatelliteBAL().GetSatellites()
                If localSatelliteObjects IsNot Nothing Then
                    If localSatelliteObjects.Count > 0 Then


                        For Each localSatelliteObject As CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo In localSatelliteObjects

                            For i As Integer = 0 To LayoutView1.RowCount - 1
                                Dim localSerialKey As String = localSatelliteObject.SerialKey
                                If String.IsNullOrEmpty(localSerialKey) Then
                                    localSerialKey = "Sin información"
                                End If
                                If String.Compare(LayoutView1.GetDataRow(i).Item(clnProgramCode.FieldName).ToString.Trim, localSatelliteObject.ProgramCode.Trim, True) = 0 Then
                                    LayoutView1.SetRowCellValue(i, clnLicense, localSerialKey)
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                End If
            End If
        End Sub

    End Class
End Namespace
