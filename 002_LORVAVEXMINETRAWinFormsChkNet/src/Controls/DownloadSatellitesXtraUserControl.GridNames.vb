Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Layout
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace Controls

    ''' <summary>
    ''' The files of this control read the one grid that InitializeComponent builds under three sets
    ''' of names (layField* on lvwListaSatelites, grdCol* on grvProducts, cln* on LayoutView1). Each
    ''' name below is one of the designer's columns, bound to a field of CLS_ProductsProcess.getProductos:
    ''' Name, Description, Icon, URL, IsExpirated (an update is waiting), the installed version
    ''' ("Versión de la actualización"), the latest version (Release_Date), the version registered
    ''' for the project (Version), Instalado, License and ExpirationDate. A double click on a card
    ''' installs or updates its satellite; the card's links open the product's page (URL), activate
    ''' (the link of LayoutViewColumn_downloadable) and uninstall (of LayoutViewColumn_documento).
    ''' </summary>
    Partial Public Class DownloadSatellitesXtraUserControl

#Region "Grid and view"

        Private ReadOnly Property GridControl1 As GridControl
            Get
                Return Me.GridControl_prodotti_downl
            End Get
        End Property

        ''' <summary>
        ''' The satellites list the grid shows, as a DataTable; before it is loaded, an empty list
        ''' (FSel marks the updates chosen for processing).
        ''' </summary>
        Public ReadOnly Property DataBindRepository As BindingSource
            Get
                Dim table As DataTable = TryCast(Me.GridControl_prodotti_downl.DataSource, DataTable)
                If table Is Nothing Then
                    table = New DataTable("Products")
                    table.Columns.Add("FSel", GetType(Integer))
                End If
                Return New BindingSource With {.DataSource = table}
            End Get
        End Property

        Private ReadOnly Property LayoutView1 As LayoutView
            Get
                Return Me.LayoutView_prodotti_downl
            End Get
        End Property

        Private ReadOnly Property lvwListaSatelites As LayoutView
            Get
                Return Me.LayoutView_prodotti_downl
            End Get
        End Property

        Private ReadOnly Property grvProducts As LayoutView
            Get
                Return Me.LayoutView_prodotti_downl
            End Get
        End Property

        ''' <summary>
        ''' The timer that makes the cards of satellites with an update flash.
        ''' </summary>
        Private ReadOnly Property W As System.Windows.Forms.Timer
            Get
                Return Me._timerWait
            End Get
        End Property

        Private ReadOnly Property LayoutViewCard1 As LayoutViewCard
            Get
                Return Me.LayoutViewField_posizione
            End Get
        End Property

#End Region

#Region "Columns"

        ' Name: the satellite's program code and name.
        Private ReadOnly Property clnProgramCode As GridColumn
            Get
                Return Me.LayoutViewColumn_short_name
            End Get
        End Property
        Private ReadOnly Property layFieldField1 As GridColumn
            Get
                Return Me.LayoutViewColumn_short_name
            End Get
        End Property
        Private ReadOnly Property grdColProgramCode As GridColumn
            Get
                Return Me.LayoutViewColumn_short_name
            End Get
        End Property
        Private ReadOnly Property grdColName As GridColumn
            Get
                Return Me.LayoutViewColumn_short_name
            End Get
        End Property
        Private ReadOnly Property grdColCode As GridColumn
            Get
                Return Me.LayoutViewColumn_short_name
            End Get
        End Property

        ' URL: the product's page.
        Private ReadOnly Property grdColUrl As GridColumn
            Get
                Return Me.LayoutViewColumn_cartaOrdine
            End Get
        End Property
        Private ReadOnly Property layFieldOnline As GridColumn
            Get
                Return Me.LayoutViewColumn_cartaOrdine
            End Get
        End Property

        ' IsExpirated: a newer version than the installed one is waiting.
        Private ReadOnly Property clnCalendar As GridColumn
            Get
                Return Me.LayoutViewColumn_selezione
            End Get
        End Property
        Private ReadOnly Property layFieldType As GridColumn
            Get
                Return Me.LayoutViewColumn_selezione
            End Get
        End Property

        ' Version-Disponible: the satellite can be installed from the list.
        Private ReadOnly Property layFieldIsOpen As GridColumn
            Get
                Return Me.LayoutViewColumn_nome_da_visualizzare
            End Get
        End Property

        ' The version installed in the program folder.
        Private ReadOnly Property clnInstalledVersion As GridColumn
            Get
                Return Me.LayoutViewColumn_estensione
            End Get
        End Property
        Private ReadOnly Property layFieldPdfRev As GridColumn
            Get
                Return Me.LayoutViewColumn_estensione
            End Get
        End Property

        ' The latest version the catalog offers.
        Private ReadOnly Property clnLastestVersion As GridColumn
            Get
                Return Me.LayoutViewColumn_data
            End Get
        End Property
        Private ReadOnly Property layFieldRev As GridColumn
            Get
                Return Me.LayoutViewColumn_data
            End Get
        End Property

        ' The version registered for the project.
        Private ReadOnly Property clnActualVersion As GridColumn
            Get
                Return Me.LayoutViewColumn_contenuto
            End Get
        End Property

        ' Instalado: the satellite's state as text.
        Private ReadOnly Property clnInstalled As GridColumn
            Get
                Return Me.LayoutViewColumn_descrizione
            End Get
        End Property
        Private ReadOnly Property layFieldStatusText As GridColumn
            Get
                Return Me.LayoutViewColumn_descrizione
            End Get
        End Property
        Private ReadOnly Property layFieldState As GridColumn
            Get
                Return Me.LayoutViewColumn_descrizione
            End Get
        End Property

        ' License: the serial key registered for the satellite.
        Private ReadOnly Property clnLicense As GridColumn
            Get
                Return Me.LayoutViewColumn_editKey
            End Get
        End Property
        Private ReadOnly Property layFieldSerialKeyID As GridColumn
            Get
                Return Me.LayoutViewColumn_editKey
            End Get
        End Property
        Private ReadOnly Property grdColSerialKey As GridColumn
            Get
                Return Me.LayoutViewColumn_editKey
            End Get
        End Property

        ' ExpirationDate: "Vencimiento: " and the date the licence ends.
        Private ReadOnly Property clnExpirationDate As GridColumn
            Get
                Return Me.LayoutViewColumn_dimensione
            End Get
        End Property

        ' "onLine" for a satellite offered only on line. No field of the list says so (the column
        ' is unbound), so satellites are installed from the list.
        Private ReadOnly Property layFieldPhoto As GridColumn
            Get
                Return Me.LayoutViewColumn_documento
            End Get
        End Property

#End Region

#Region "Joined members"

        Private Sub SetStatusMessage(ByVal msg As String)
            Me.SetProgramMessage(msg)
        End Sub

        ''' <summary>
        ''' Tells the user that the control is busy with msg; an empty msg ends the wait.
        ''' </summary>
        Private Sub setToolTipWait(ByVal msg As String)
            Me.Cursor = If(String.IsNullOrEmpty(msg), Cursors.Default, Cursors.WaitCursor)
            Me.SetProgramMessage(msg)
        End Sub

        ''' <summary>
        ''' Uninstalls a satellite (FncDeleteSatellite).
        ''' </summary>
        Private Function RemoveSatellite(ByVal satellite As CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo) As Boolean
            Return Me.FncDeleteSatellite(satellite)
        End Function

        ''' <summary>
        ''' Whether the book store lets this licence download books (UserHasPrivileges).
        ''' </summary>
        Private Function IsValidateUrlBookStore(ByRef httpstatus As System.Net.HttpStatusCode) As Boolean
            Return Me.UserHasPrivileges(httpstatus)
        End Function

        ''' <summary>
        ''' Background work of StartThreadGetSerials: reads the serial keys registered on this
        ''' computer for the project's satellites.
        ''' </summary>
        Private Sub GetLicenceSerials()
            Try
                ClsBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "BEGIN"})
                Dim satellites = New CLS_SatelliteBAL().GetSatellites()
                ClsBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "COMPLETE", .Obj = satellites})
            Catch ex As Exception
                ClsBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgGral = ex.Message})
            End Try
        End Sub

        ''' <summary>
        ''' The steps of GetLicenceSerials: the wait shows while it runs, and the licence column is
        ''' filled again when it ends.
        ''' </summary>
        Private Sub QueueComplete(ByVal sender As Object, ByVal e As CLS_BackgroundResponse)
            Try
                Select Case e.Response.StepCustom
                    Case "BEGIN"
                        CtrlLoadingSplash.Show()
                    Case "COMPLETE"
                        CtrlLoadingSplash.Hide()
                        GetActualSerialKeys()
                    Case "ERROR"
                        CtrlLoadingSplash.Hide()
                        MessageBox.Show(String.Format("Error al obtener los seriales: {0}", e.Response.MssgGral), "Licencias", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al obtener los seriales: {0}", ex.Message), "Licencias", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

#End Region

    End Class

End Namespace
