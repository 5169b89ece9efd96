' Describes one configurable button or process entry. It records which program and section the
' entry belongs to and what it runs: an executable path with arguments, a stored procedure, or an
' eMinetraElement option with its parameters. It also holds display text, icon, order, group key
' and flags. FieldName gives the column each property is read from, and the nested enums supply
' the program, section and process-kind values. The class has no logic: its attributes only
' control how property grids and binding show each value, and every visible property is marked
' read-only there.
#Region " Imports "

Imports System.ComponentModel
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_OptionTypeInfo

#End Region

Namespace eBOOK.EntityObjects.InternalBooks

   ''' <summary>
   ''' There is no constructor or method, so values arrive only through the setters. A new instance
   ''' holds empty strings for the initialized text fields, and Nothing for ExeFullPath,
   ''' MinetraParameters and GroupKey. Numbers are zero, flags are False, and each enum holds its
   ''' zero member.
   ''' </summary>
   Public Class CLS_ButtonInfo


      ''' <summary>
      ''' Column names for the properties. OptionType and IdOptionType map to MinetraOptionType and
      ''' OptionTypeId, so look columns up through these constants, not by property name. IsDefault
      ''' has no column here.
      ''' </summary>
      Public Class FieldName

         Public Const Id As String = "num_doc"
         Public Const ProgramName As String = "eProgramName"
         Public Const ProgramSectionName As String = "eProgramSectionName"
         Public Const ProcessType As String = "eProcessType"
         Public Const Order As String = "eOrder"
         Public Const ExeFullPath As String = "ExeFullPath"
         Public Const StoredProcedure As String = "StoredProcedure"
         Public Const Prompt As String = "ePrompt"
         Public Const Description As String = "eDescription"
         Public Const IconPath As String = "eIconPath"
         Public Const ExeParameters As String = "ExeParameters"
         Public Const OptionType As String = "OptionType"
         Public Const IdOptionType As String = "IdOptionType"
         Public Const IdConfiguracion As String = "IdConfiguracion"
         Public Const MinetraParameters As String = "MinetraParameters"
         Public Const UpdateAfterExecution As String = "UpdateAfterExecution"
         Public Const Enabled As String = "Enabled"
         Public Const GroupKey As String = "GroupKey"
         Public Const Code As String = "Code"

      End Class


      ''' <summary>
      ''' Values are implicit up to Minetra: Facturak = 0 through CicloDeFirmas = 6, then Minetra
      ''' = 13 and Integrador2 = 14, leaving 7 to 12 unused. Inserting a member ahead of Minetra
      ''' renumbers only the members before it.
      ''' </summary>
      Public Enum eProgramName

         Facturak

         CRM

         Publecom

         Integrador

         Semaforo

         Guardata

         CicloDeFirmas

         Minetra = 13

         Integrador2

      End Enum

      ''' <summary>
      ''' All values are implicit, from ClientManagement = 0 through ControlCalendario = 11.
      ''' Inserting or reordering a member changes the number of every member after it.
      ''' </summary>
      Public Enum eSectionProgramName

         ClientManagement

         ClientEdit

         IntegradorPrincipal

         IntegradorDetalle

         ConfiguracionArbolJerarquico

         AgendaCalendario

         SemaforoPrincipal

         Subconjunto

         Reportes

         SubconjuntoGridDetalle

         Dashboard

         ControlCalendario

      End Enum

      ''' <summary>
      ''' None is 0, the value an unset ProcessType holds. The others are Exe = 1, StoredProcedure =
      ''' 2, ElementoDeMinetra = 3 and ProcesoDLL = 4.
      ''' </summary>
      Public Enum eType

         None

         Exe

         StoredProcedure

         ElementoDeMinetra

         ProcesoDLL

      End Enum


      ''' <summary>
      ''' Read through the column named by FieldName.Id ("num_doc"). The ReadOnly attribute only
      ''' stops editing in property grids, and the setter stays public for code.
      ''' </summary>
      <Description("Indica el...")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property Id As Integer

      ''' <summary>
      ''' A plain string, not the eProgramName enum declared above. It starts as an empty string, so
      ''' a new instance holds "" rather than Nothing.
      ''' </summary>
      <DisplayName("Nombre Programa")>
      <Description("Indica el...")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property ProgramName As String = String.Empty

      <Description("Indica el...")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property IdConfiguracion As Integer

      <DisplayName("Seccion Programa")>
      <Description("Indica el...")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property ProgramSectionName As String = String.Empty

      ''' <summary>
      ''' Int16, so positions range from -32768 to 32767. Browsable(False) and Bindable(False) keep
      ''' it out of grids and binding lists, while code can still sort on it.
      ''' </summary>
      <Description("")>
      <Category("Datos")>
      <Browsable(False)>
      <Bindable(False)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property Order As Int16




      ''' <summary>
      ''' Has no initializer, so unlike StoredProcedure and ExeParameters it is Nothing until set.
      ''' Check it before using it as a path.
      ''' </summary>
      <Description("")>
      <Category("Datos")>
      <Browsable(False)>
      <Bindable(False)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property ExeFullPath As String

      ''' <summary>
      '''     Get or Sets the value of StoredProcedure
      ''' </summary>
      <Description("")>
      <Category("Datos")>
      <Browsable(False)>
      <Bindable(False)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property StoredProcedure As String = String.Empty

      ''' <summary>
      '''     Get or Sets the value of Prompt
      ''' </summary>
      <DisplayName("Nombre del Botón")>
      <Description("Indica el...")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property Prompt As String = String.Empty

      <DisplayName("Uso del Botón")>
      <Description("Indica el...")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property Description As String = String.Empty

      ''' <summary>
      ''' Starts as eType.None (0) until a value is assigned.
      ''' </summary>
      <DisplayName("Tipo de Proceso")>
      <Description("Indica el...")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property ProcessType As eType

      <Description("")>
      <Category("Datos")>
      <Browsable(False)>
      <Bindable(False)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property IconPath As String = String.Empty

      <Description("")>
      <Category("Datos")>
      <Browsable(False)>
      <Bindable(False)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property ExeParameters As String = String.Empty

      ''' <summary>
      ''' Typed with eMinetraElement, reached unqualified through the Imports of CLS_OptionTypeInfo.
      ''' An unset value is that enum's zero member.
      ''' </summary>
      <Description("")>
      <Category("Datos")>
      <Browsable(False)>
      <Bindable(False)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property MinetraOptionType As eMinetraElement

      <Description("")>
      <Category("Datos")>
      <Browsable(False)>
      <Bindable(False)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property OptionTypeId As String = String.Empty

      ''' <summary>
      ''' Carries no attributes, so designers apply the defaults: it is browsable and editable in a
      ''' property grid. It starts as Nothing.
      ''' </summary>
      Public Property MinetraParameters As String

      ''' <summary>
      ''' Indica si se actualizara el gridview
      ''' </summary>
      <DisplayName("Actualizar despues de Ejecutar")>
      <Description("Indica si se actualizara el gridview")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property UpdateAfterExecution As Boolean

      ''' <summary>
      ''' Indica si el control estara visible
      ''' </summary>
      <DisplayName("Visible")>
      <Description("Indica si el control estara visible")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property Enabled As Boolean

      ''' <summary>
      ''' Clave de grupo de procesos
      ''' </summary>
      <DisplayName("Clave de grupo")>
      <Description("Clave de grupo de procesos")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property GroupKey As String

      ''' <summary>
      ''' Starts as an empty string, unlike GroupKey, which starts as Nothing.
      ''' </summary>
      <DisplayName("Clave del proceso")>
      <Description("Clave del proceso")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property Code As String = String.Empty

      ''' <summary>
      ''' With no attributes it appears as an editable property in grids, and it starts as False.
      ''' </summary>
      Public Property IsDefault As Boolean

   End Class

End Namespace
