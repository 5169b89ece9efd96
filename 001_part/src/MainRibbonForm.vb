' Hosts the ribbon of the main window and sends almost every ribbon click through one dispatcher.
' Each ItemClick handler passes its button caption and an ePREFIX_LNK option code to DoOption.
' DoOption builds a clsOption for that code, sets this form as its parent and runs it, while the
' bEnableEvents flag blocks re-entry until the option finishes. On Load, CheckClientConfiguration
' reads the client configuration and opens a setup dialog modally when no client name is stored;
' only after that are the status caption and a shared design-mode flag set. Two buttons bypass the
' dispatcher: one closes the form and one opens a dialog directly.
Imports LORVAVEX.MINETRA.WinForms
Imports Procnasa.CoreFoundation.Utilidades
Imports DevExpress.XtraBars

''' <summary>
''' NotInheritable, so no form can derive from it. It still inherits from a base form, whose
''' GetCenterPanelImage hook it overrides further down.
''' </summary>
Public NotInheritable Class MainRibbonForm

#Region "Constructor"

    Public Sub New()
        MyBase.New
        ' The RibbonButton fields named in the Handles clauses below get their instances here, so
        ' this call must come first; until it runs those fields hold Nothing and no click handler
        ' is attached.
        Me.InitializeComponent()
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Passes an empty option code, so DoOption builds its clsOption with no ePREFIX_LNK value; the
    ''' caption is still sent so that an error is reported under this button's name. Several
    ''' handlers further down follow the same pattern.
    ''' </summary>
    Private Sub RibbonButton75_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton75.ItemClick
        DoOption(RibbonButton75.Caption, "")
    End Sub

    Private Sub RibbonButton07_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton07.ItemClick
        ' Shows the usual handler shape. The caption reaches DoOption only for its error message,
        ' while the ePREFIX_LNK constant decides what clsOption runs. Renaming a button in the
        ' designer therefore changes the error text but not what the click does.
        DoOption(RibbonButton07.Caption, ePREFIX_LNK.eBOOK_Clientes)
    End Sub

    Private Sub RibbonButton09_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton09.ItemClick
        DoOption(RibbonButton09.Caption, ePREFIX_LNK.eBOOK_Plantas)
    End Sub

    Private Sub RibbonButton10_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton10.ItemClick
        DoOption(RibbonButton10.Caption, ePREFIX_LNK.eBOOK_Personal)
    End Sub

    Private Sub RibbonButton11_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton11.ItemClick
        DoOption(RibbonButton11.Caption, ePREFIX_LNK.eBOOK_EquiposLab)
    End Sub

    Private Sub RibbonButton12_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton12.ItemClick
        DoOption(RibbonButton12.Caption, ePREFIX_LNK.e_SRVCNS)
    End Sub

    Private Sub RibbonButton25_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton25.ItemClick
        DoOption(RibbonButton25.Caption, ePREFIX_LNK.eBOOK_shipmentmuestrasdespacho)
    End Sub

    Private Sub RibbonButton26_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton26.ItemClick
        DoOption(RibbonButton26.Caption, ePREFIX_LNK.eBOOK_RetornodeMuestras)
    End Sub

    Private Sub RibbonButton27_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton27.ItemClick
        DoOption(RibbonButton27.Caption, ePREFIX_LNK.eBOOK_Rechazos1)
    End Sub

    Private Sub RibbonButton28_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton28.ItemClick
        DoOption(RibbonButton28.Caption, ePREFIX_LNK.eBOOK_recepciondeimmediatosempleado)
    End Sub

    Private Sub RibbonButton29_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton29.ItemClick
        DoOption(RibbonButton29.Caption, ePREFIX_LNK.eBOOK_GraficosAuditoria)
    End Sub

    Private Sub RibbonButton30_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton30.ItemClick
        DoOption(RibbonButton30.Caption, ePREFIX_LNK.eBOOK_EMA)
    End Sub

    Private Sub RibbonButton15_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton15.ItemClick
        DoOption(RibbonButton15.Caption, ePREFIX_LNK.eBOOK_mtt001)
    End Sub

    Private Sub RibbonButton16_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton16.ItemClick
        DoOption(RibbonButton16.Caption, ePREFIX_LNK.eBOOK_Acc010070)
    End Sub

    Private Sub RibbonButton17_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton17.ItemClick
        DoOption(RibbonButton17.Caption, ePREFIX_LNK.eBOOK_Ac010030)
    End Sub

    Private Sub RibbonButton43_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton43.ItemClick
        DoOption(RibbonButton43.Caption, ePREFIX_LNK.eBOOK_TiposporAplicacion)
    End Sub

    Private Sub RibbonButton44_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton44.ItemClick
        DoOption(RibbonButton44.Caption, ePREFIX_LNK.eBOOK_Tipospapp)
    End Sub

    Private Sub RibbonButton19_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton19.ItemClick
        DoOption(RibbonButton19.Caption, ePREFIX_LNK.eBOOK_eBook)
    End Sub

    Private Sub RibbonButton20_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton20.ItemClick
        DoOption(RibbonButton20.Caption, ePREFIX_LNK.eBOOK_Frecuencia)
    End Sub

    Private Sub RibbonButton21_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton21.ItemClick
        DoOption(RibbonButton21.Caption, ePREFIX_LNK.eBOOK_Promedios)
    End Sub

    Private Sub RibbonButton22_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton22.ItemClick
        DoOption(RibbonButton22.Caption, ePREFIX_LNK.eBOOK_DesactivarMetales)
    End Sub

    Private Sub RibbonButton23_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton23.ItemClick
        DoOption(RibbonButton23.Caption, ePREFIX_LNK.eBOOK_Metales)
    End Sub

    Private Sub RibbonButton24_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton24.ItemClick
        DoOption(RibbonButton24.Caption, ePREFIX_LNK.eBOOK_PedidoServicios)
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is attached with AddHandler. It borrows
    ''' RibbonButton24's caption, so an error from it is reported under that button's name, but it
    ''' passes an empty code rather than eBOOK_PedidoServicios.
    ''' </summary>
    Private Sub ServiceRequestOption_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        DoOption(RibbonButton24.Caption, "")
    End Sub

    Private Sub RibbonButton50_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton50.ItemClick
        DoOption(RibbonButton50.Caption, ePREFIX_LNK.eBOOK_RENUMERAR)
    End Sub

    Private Sub RibbonButton49_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton49.ItemClick
        DoOption(RibbonButton49.Caption, ePREFIX_LNK.eBOOK_Figuras)
    End Sub

    Private Sub RibbonButton31_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton31.ItemClick
        DoOption(RibbonButton31.Caption, ePREFIX_LNK.eBOOK_Corrosivas)
    End Sub

    Private Sub RibbonButton32_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton32.ItemClick
        DoOption(RibbonButton32.Caption, ePREFIX_LNK.eBOOK_DimPotPi)
    End Sub

    Private Sub RibbonButton33_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton33.ItemClick
        DoOption(RibbonButton33.Caption, ePREFIX_LNK.eBOOK_AceitesQuemados)
    End Sub

    Private Sub RibbonButton34_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton34.ItemClick
        DoOption(RibbonButton34.Caption, ePREFIX_LNK.eBOOK_NormasInternas)
    End Sub

    Private Sub RibbonButton35_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton35.ItemClick
        DoOption(RibbonButton35.Caption, ePREFIX_LNK.eBOOK_WELRAVIA)
    End Sub

    Private Sub RibbonButton45_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton45.ItemClick
        DoOption(RibbonButton45.Caption, ePREFIX_LNK.eBOOK_TimeT001)
    End Sub

    Private Sub RibbonButton52_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton52.ItemClick
        ' Uses the same eBOOK_Figuras code as RibbonButton49, so both buttons start the same
        ' option and differ only in the caption shown if it fails.
        DoOption(RibbonButton52.Caption, ePREFIX_LNK.eBOOK_Figuras)
    End Sub

    Private Sub RibbonButton37_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton37.ItemClick
        DoOption(RibbonButton37.Caption, ePREFIX_LNK.eBOOK_MatPrimas)
    End Sub

    Private Sub RibbonButton38_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton38.ItemClick
        DoOption(RibbonButton38.Caption, ePREFIX_LNK.eBOOK_Preparaciones)
    End Sub

    Private Sub RibbonButton39_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton39.ItemClick
        DoOption(RibbonButton39.Caption, ePREFIX_LNK.eBOOK_mezcla)
    End Sub

    Private Sub RibbonButton40_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton40.ItemClick
        DoOption(RibbonButton40.Caption, ePREFIX_LNK.eBOOK_PatronesIndiv)
    End Sub

    Private Sub RibbonButton41_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton41.ItemClick
        DoOption(RibbonButton41.Caption, ePREFIX_LNK.eBOOK_Multielementales)
    End Sub

    Private Sub RibbonButton42_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton42.ItemClick
        DoOption(RibbonButton42.Caption, ePREFIX_LNK.eBOOK_solTrabajo)
    End Sub

    Private Sub RibbonButton36_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton36.ItemClick
        ' Closes the form directly instead of going through DoOption, so the bEnableEvents guard
        ' does not apply and this click works even while an option is running.
        Me.Close()
    End Sub

    Private Sub RibbonButton46_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton46.ItemClick
        DoOption(RibbonButton46.Caption, ePREFIX_LNK.eBOOK_ParametrosEspeciales)
    End Sub

    Private Sub RibbonButton51_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton51.ItemClick
        DoOption(RibbonButton51.Caption, ePREFIX_LNK.eBOOK_Gases)
    End Sub

    Private Sub RibbonButton53_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton53.ItemClick
        DoOption(RibbonButton53.Caption, ePREFIX_LNK.eBOOK_eAB_PER)
    End Sub

    Private Sub RibbonButton79_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton79.ItemClick
        DoOption(RibbonButton79.Caption, "")
    End Sub

    Private Sub RibbonButton80_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton80.ItemClick
        DoOption(RibbonButton80.Caption, "")
    End Sub

    Private Sub RibbonButton81_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton81.ItemClick
        DoOption(RibbonButton81.Caption, "")
    End Sub

    Private Sub RibbonButton54_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton54.ItemClick
        DoOption(RibbonButton54.Caption, ePREFIX_LNK.eBOOK_R7)
    End Sub

    Private Sub RibbonButton55_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton55.ItemClick
        DoOption(RibbonButton55.Caption, ePREFIX_LNK.eBOOK_QUERY)
    End Sub

    Private Sub RibbonButton56_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton56.ItemClick
        DoOption(RibbonButton56.Caption, "")
    End Sub

    Private Sub RibbonButton57_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton57.ItemClick
        DoOption(RibbonButton57.Caption, ePREFIX_LNK.eBOOK_LIE_CICLE)
    End Sub

    Private Sub RibbonButton58_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton58.ItemClick
        ' Sends a fixed caption instead of the button's own. A failure here is reported as
        ' "Function [Tiempos Entrega] : " followed by the exception message, whatever text the
        ' button shows.
        DoOption("Tiempos Entrega", ePREFIX_LNK.eBOOK_TIME_DELV)
    End Sub

    Private Sub RibbonButton59_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton59.ItemClick
        DoOption(RibbonButton59.Caption, ePREFIX_LNK.eBOOK_HORARIOS)
    End Sub

    Private Sub RibbonButton63_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton63.ItemClick
        DoOption(RibbonButton63.Caption, ePREFIX_LNK.eBOOK_SHIPMENT_LET)
    End Sub

    Private Sub RibbonButton64_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton64.ItemClick
        DoOption(RibbonButton64.Caption, ePREFIX_LNK.eBOOK_inmediatosespcial)
    End Sub

    Private Sub RibbonButton67_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton67.ItemClick
        DoOption(RibbonButton67.Caption, ePREFIX_LNK.eBOOK_LIFEC)
    End Sub

    Private Sub MainRibbonForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs first, so a missing client name opens its setup dialog modally before anything else
        ' on this form is configured. Its Boolean result is ignored, and an exception it rethrows
        ' leaves this handler before the next two lines run.
        CheckClientConfiguration()
        ' Shows the form's Name in the status bar item, not its Text.
        blblForma.Caption = Me.Name
        ' Assigns a member reached through the type name, so the value is shared by the whole
        ' process; any code that reads ModFunciones.DesignMode sees True once this form has
        ' loaded.
        LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode = True
    End Sub

    Private Sub RibbonButton69_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton69.ItemClick
        DoOption(RibbonButton69.Caption, ePREFIX_LNK.eBOOK_OfComercial)
    End Sub

    Private Sub RibbonButton70_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton70.ItemClick
        DoOption(RibbonButton70.Caption, ePREFIX_LNK.eBOOK_Price)
    End Sub

    Private Sub RibbonButton72_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton72.ItemClick
        DoOption(RibbonButton72.Caption, ePREFIX_LNK.eBOOK_PHI)
    End Sub

    Private Sub RibbonButton74_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton74.ItemClick
        DoOption(RibbonButton74.Caption, "")
    End Sub

    Private Sub RibbonButton91_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton91.ItemClick
        DoOption(RibbonButton91.Caption, "")
    End Sub

    Private Sub RibbonButton66_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton66.ItemClick
        DoOption(RibbonButton66.Caption, ePREFIX_LNK.eBOOK_Complaint)
    End Sub

    Private Sub RibbonButton76_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton76.ItemClick
        ' Opens the dialog directly, outside DoOption. No wait cursor is shown, the bEnableEvents
        ' guard is neither checked nor set, and an exception is not caught here. The Using block
        ' disposes the dialog once ShowDialog returns.
        Using frm As New LORVAVEX.MINETRA.WinForms.xEBC550010
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub RibbonButton82_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton82.ItemClick
        DoOption(RibbonButton82.Caption, "")
    End Sub

    Private Sub RibbonButton84_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton84.ItemClick
        DoOption(RibbonButton84.Caption, "")
    End Sub

    Private Sub RibbonButton85_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton85.ItemClick
        DoOption(RibbonButton85.Caption, "")
    End Sub

    Private Sub RibbonButton87_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton87.ItemClick
        DoOption(RibbonButton87.Caption, "")
    End Sub

    Private Sub RibbonButton89_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton89.ItemClick
        DoOption(RibbonButton89.Caption, "")
    End Sub

#End Region

#Region "Main Form"

    ''' <summary>
    ''' Overrides the base form's hook with an empty body, so nothing runs for it on this form.
    ''' </summary>
    Protected Overrides Sub GetCenterPanelImage()
    End Sub

#End Region

    ''' <summary>
    ''' Runs one menu option. popMenuName is used only to label the error message, and popOptionCode
    ''' picks the option. For example, clicking RibbonButton07 builds a clsOption from
    ''' eBOOK_Clientes and calls PerformOption on it. If that throws, the user sees "Function ["
    ''' plus the button caption, "] : " and the message. In every case the cursor, the status
    ''' message and the guard flag are reset.
    ''' </summary>
    Private Sub DoOption(ByVal popMenuName As String, ByVal popOptionCode As String)
        ' Re-entry guard. While one option runs, the flag stays False, so a second click handled
        ' in the meantime (for example while a modal window from the option pumps messages)
        ' returns at once with no message and no action.
        If bEnableEvents Then
            bEnableEvents = False
            ' Set before the Try, so the Finally block always puts the cursor back, even when
            ' PerformOption throws.
            Me.Cursor = Cursors.WaitCursor

            Try
                Dim popOption As New clsOption(popOptionCode)
                ' ParentForm is assigned before PerformOption, so the option already has this form
                ' when it runs.
                popOption.ParentForm = Me
                popOption.PerformOption()

            Catch popEx As Exception
                ' Shows the exception in a message box and does not rethrow, so a failing option
                ' never leaves this method or the click handler that called it.
                MessageBox.Show(String.Format("Function [{0}] : {1}", popMenuName, popEx.Message))

            Finally
                ' Clears the status message, re-enables the guard and restores the cursor whether
                ' the option succeeded or failed. Without resetting bEnableEvents here, one failed
                ' option would block every later DoOption click.
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Called from Load. It builds a fresh CLS_ClientConfiguration and opens the xESC320010 dialog
    ''' modally only when GetConfig returns an empty or Nothing ClientName. When a name is stored,
    ''' it only switches the cursor and clears the status message. The function never assigns a
    ''' return value, and its caller ignores the result.
    ''' </summary>
    Private Function CheckClientConfiguration() As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim pobjClientConfig As New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_ClientConfiguration

            ' IsNullOrEmpty treats Nothing and a zero-length name the same, so either one opens
            ' the dialog. A name made only of spaces counts as present.
            If String.IsNullOrEmpty(pobjClientConfig.GetConfig.ClientName) = True Then
                Using frm As New LORVAVEX.MINETRA.WinForms.Welravia.Forms.xESC320010
                    frm.ShowDialog()
                End Using
            End If

        Catch ex As Exception
            ' Passes the failure on to MainRibbonForm_Load instead of handling it here. The
            ' Finally block still runs first, so the cursor is restored before the exception
            ' leaves.
            Throw ex

        Finally
            ' Mirrors the cleanup in DoOption, so the form never stays on the wait cursor after
            ' this check.
            SetProgramMessage(String.Empty)
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub RibbonButton86_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton86.ItemClick
        ' Another empty-code handler; only the caption it passes tells its errors apart from those
        ' of the other empty-code buttons.
        DoOption(RibbonButton86.Caption, "")
    End Sub

    Private Sub RibbonButton90_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonButton90.ItemClick
        ' Passes eBOOK_ViscosityM like the other coded handlers. Its place after
        ' CheckClientConfiguration has no effect, because the Handles clause wires it to
        ' RibbonButton86 or RibbonButton90 regardless of where it sits in the class.
        DoOption(RibbonButton90.Caption, ePREFIX_LNK.eBOOK_ViscosityM)
    End Sub

End Class
