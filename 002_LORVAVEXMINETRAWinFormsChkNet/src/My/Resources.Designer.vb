'------------------------------------------------------------------------------
' Strongly typed access to Resources.resx; the images are blank placeholders.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.WinForms.Chk_Net.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property accept16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("accept16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property acceptito16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("acceptito16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Add", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property area_selezionata_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("area_selezionata_4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property area_vuota() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("area_vuota", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bar_up_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bar_up_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cancel16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cancel16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cloud16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cloud16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ConfigureConnection() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ConfigureConnection", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cross16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cross16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Delete_16x16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Discontinued() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Discontinued", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property loading_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("loading_gray", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OK_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OK_16x16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Outdated() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Outdated", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Refresh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Refresh", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("refresh_16x16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RefreshSmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RefreshSmall", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Updated() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Updated", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property updated16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updated16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Upload_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Upload_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Upload_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Upload_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Validate_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Validate_16x16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VerifyDependencies() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VerifyDependencies", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property warning16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("warning16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WizardSideImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WizardSideImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WizardTitleImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WizardTitleImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ActiveMenu() As String
            Get
                Return ResourceManager.GetString("ActiveMenu", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BackupAlert() As String
            Get
                Return ResourceManager.GetString("BackupAlert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bakapage() As String
            Get
                Return ResourceManager.GetString("bakapage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BeginWizard() As String
            Get
                Return ResourceManager.GetString("BeginWizard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BeginWizard2() As String
            Get
                Return ResourceManager.GetString("BeginWizard2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property buttonStart() As String
            Get
                Return ResourceManager.GetString("buttonStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CancelledError() As String
            Get
                Return ResourceManager.GetString("CancelledError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Chk_Installer() As String
            Get
                Return ResourceManager.GetString("Chk_Installer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CompletedError() As String
            Get
                Return ResourceManager.GetString("CompletedError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Config() As String
            Get
                Return ResourceManager.GetString("Config", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConsoleWaitProcess() As String
            Get
                Return ResourceManager.GetString("ConsoleWaitProcess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DoBackup() As String
            Get
                Return ResourceManager.GetString("DoBackup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErroLog() As String
            Get
                Return ResourceManager.GetString("ErroLog", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EventCallback() As String
            Get
                Return ResourceManager.GetString("EventCallback", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FormClose() As String
            Get
                Return ResourceManager.GetString("FormClose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Install_Dependencies() As String
            Get
                Return ResourceManager.GetString("Install_Dependencies", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property install_paginfo() As String
            Get
                Return ResourceManager.GetString("install_paginfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property installerupdate() As String
            Get
                Return ResourceManager.GetString("installerupdate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IsInstall() As String
            Get
                Return ResourceManager.GetString("IsInstall", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LBL_APPLICATION_TITLE() As String
            Get
                Return ResourceManager.GetString("LBL_APPLICATION_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property lblCap_install() As String
            Get
                Return ResourceManager.GetString("lblCap_install", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LMessage() As String
            Get
                Return ResourceManager.GetString("LMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LStatus() As String
            Get
                Return ResourceManager.GetString("LStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MainForm() As String
            Get
                Return ResourceManager.GetString("MainForm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MESSAGE_ERROR_UNEXPECTED() As String
            Get
                Return ResourceManager.GetString("MESSAGE_ERROR_UNEXPECTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Necessary_install_depen() As String
            Get
                Return ResourceManager.GetString("Necessary_install_depen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NextComplete() As String
            Get
                Return ResourceManager.GetString("NextComplete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NextText() As String
            Get
                Return ResourceManager.GetString("NextText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property progress() As String
            Get
                Return ResourceManager.GetString("progress", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StepTypeColumnName() As String
            Get
                Return ResourceManager.GetString("StepTypeColumnName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strTitulosVentanasMensajeInformativo() As String
            Get
                Return ResourceManager.GetString("strTitulosVentanasMensajeInformativo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strTituloVentanaMensajeErrorControlesWindows() As String
            Get
                Return ResourceManager.GetString("strTituloVentanaMensajeErrorControlesWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormActualizarControlDatosProyectosMensajeError() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormActualizarControlDatosProyectosMensajeError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormConectandoServidorBasesDeDatos() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormConectandoServidorBasesDeDatos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormCrearSuperUsuarioMensajeError() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormCrearSuperUsuarioMensajeError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormEventoControlCancelarMensajeError() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormEventoControlCancelarMensajeError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormEventoControlFinalizarMensajeError() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormEventoControlFinalizarMensajeError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeCampoObligatorio() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeCampoObligatorio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeCancelarConfirmacion() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeCancelarConfirmacion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeConexionInvalida() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeConexionInvalida", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeConfirmarAbortar() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeConfirmarAbortar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeConfirmarProceso() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeConfirmarProceso", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeConfirmarTerminar() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeConfirmarTerminar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeFinalizarProceso() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeFinalizarProceso", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeFormatoErrorServidorBasesDeDatos() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeFormatoErrorServidorBasesDeDatos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeNombreBaseDatosObligatorio() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeNombreBaseDatosObligatorio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajePasswordObligatorio() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajePasswordObligatorio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeProyectosAdministrativos() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeProyectosAdministrativos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMensajeServidorObligatorio() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMensajeServidorObligatorio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMigrandoDatosUsuario() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMigrandoDatosUsuario", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMigrandoProyectosAdministrativos() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMigrandoProyectosAdministrativos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormMigrandoProyectosAdministrativosYUsuarios() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormMigrandoProyectosAdministrativosYUsuarios", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strWinFormsSetUpAssistantFormValidarConexionMensajeError() As String
            Get
                Return ResourceManager.GetString("strWinFormsSetUpAssistantFormValidarConexionMensajeError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateGnssInformationTitle() As String
            Get
                Return ResourceManager.GetString("UpdateGnssInformationTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property updater() As String
            Get
                Return ResourceManager.GetString("updater", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VerifyRequirementst() As String
            Get
                Return ResourceManager.GetString("VerifyRequirementst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property wzd_Init() As String
            Get
                Return ResourceManager.GetString("wzd_Init", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
