''' <summary>
''' Captions of the message boxes of CHK_NET.
''' </summary>
Public Module ConstantesGenerales
    ''' <summary>
    ''' Captions and messages for the program's dialogs. MY_APP_NAME and xChk_Net hold the same
    ''' text.
    ''' </summary>
    Public Const MY_APP_NAME As String = "Chk-Net"
    Public Const Titulo As String = "Productos del Proyecto"
    Public Const xChk_Net As String = "Chk-Net"
    Public Const gGral_Titulo As String = "Instalación de Licencia"
    Public Const gCAPTION_ATT01035 As String = "Dependencias del Satélite"
    Public Const gENT_CAPTION1_W221 As String = "Sin las dependencias necesarias no es posible instalar el satélite."
End Module
