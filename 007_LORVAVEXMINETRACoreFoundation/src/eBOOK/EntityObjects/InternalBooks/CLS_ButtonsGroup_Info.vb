' Holds one group record: numeric id, key, name and description, with FieldName giving the column
' each is read from. Every property is shown in property grids and marked read-only there. Each
' string starts as Nothing because none has an initializer.
#Region " Imports "

Imports System.ComponentModel

#End Region

Namespace eBOOK.EntityObjects.InternalBooks

   Public Class CLS_ButtonsGroup_Info

      Public Class FieldName

         ''' <summary>
         ''' Upper-case "NUM_DOC" here, while CLS_ButtonInfo uses "num_doc". Whether both match the
         ''' same column depends on the row reader comparing names case-insensitively.
         ''' </summary>
         Public Const Id As String = "NUM_DOC"
         Public Const Clave As String = "Clave"
         Public Const Nombre As String = "Nombre"
         Public Const Descripcion As String = "Descripcion"

      End Class

      ''' <summary>
      ''' Identificador único del grupo
      ''' </summary>
      <DisplayName("Id")>
      <Description("Identificador único del grupo")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property Id As Integer

      ''' <summary>
      ''' Clave única del grupo
      ''' </summary>
      <DisplayName("Clave")>
      <Description("Clave única del grupo")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property Clave As String

      ''' <summary>
      ''' Nombre del grupo
      ''' </summary>
      <DisplayName("Nombre")>
      <Description("Nombre del grupo")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property Nombre As String

      ''' <summary>
      ''' Descripción del grupo
      ''' </summary>
      <DisplayName("Descripción")>
      <Description("Descripción del grupo")>
      <Category("Datos")>
      <Browsable(True)>
      <Bindable(True)>
      <[ReadOnly](True)>
      <DesignOnly(False)>
      Public Property Descripcion As String

   End Class

End Namespace
