Namespace Welravia.EntityObjects
    ''' <summary>
    ''' Menu entry row. IsShortcut, Permit and SystemId have no column constant in FieldName, so
    ''' they are not mapped through it.
    ''' </summary>
    Public Class CLS_MenuInfo
        Public Property Id() As Integer
        Public Property ParentId() As Integer
        Public Property Code() As String = String.Empty
        Public Property OptionName() As String = String.Empty
        Public Property Description() As String = String.Empty
        Public Property IsActive() As Boolean
        Public Property IsShortcut() As Boolean
        Public Property Permit() As Integer
        Public Property SystemId() As Integer
        ''' <summary>
        ''' Unlike the other strings here, ProgramCode has no initializer and stays Nothing until
        ''' assigned.
        ''' </summary>
        Public Property ProgramCode() As String
        Public Property UniqueName() As String = String.Empty
        Public Class FieldName
            Public Const Id As String = "Id"
            Public Const ParentId As String = "IdPadre00"
            Public Const Code As String = "Claves00"
            Public Const OptionName As String = "Opcion00"
            ''' <summary>
            ''' The Description property maps to this constant; the names differ.
            ''' </summary>
            Public Const OptionDescription As String = "Descri00"
            Public Const IsActive As String = "Activa00"
            Public Const ProgramCode As String = "ProgramCode00" 'CAmbio realizado por desarrollo para menu cajas 20180830-1115HRS
            Public Const UniqueName As String = "UniqueName00" 'Campo agregado para hacer independiente de Id, y darle un identificador único ya que la clave jerarquica del menu puede cambiar.(30/03/2021)
        End Class
    End Class
End Namespace
