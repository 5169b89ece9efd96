''' <summary>
''' Enumeraciones comunes de las capas de datos.
''' </summary>
Public Module ModEnums

    ''' <summary>
    ''' Tipo de un campo que se escribe en un libro (CLS_FieldValues); decide cómo se guarda su valor.
    ''' </summary>
    Public Enum FieldType
        ''' <summary>Clave: texto sin espacios a los lados.</summary>
        Clave
        ''' <summary>Texto libre.</summary>
        Texto
        ''' <summary>Número; vacío se guarda como NULL.</summary>
        Numero
        ''' <summary>Fecha; vacía o sin capturar se guarda como NULL.</summary>
        Fecha
        ''' <summary>Sí/No: se guarda como 1 o 0.</summary>
        SiNo
    End Enum

End Module
