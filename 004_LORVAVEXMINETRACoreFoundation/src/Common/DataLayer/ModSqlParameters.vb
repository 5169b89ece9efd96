Imports System.Data.SqlClient

Namespace Common.DataLayer
    ''' <summary>
    ''' Parámetros de las sentencias de las capas de datos. Nothing viaja como NULL.
    ''' </summary>
    Friend Module ModSqlParameters

        Friend Function SqlParam(Name As String, Value As Object) As SqlParameter
            Return New SqlParameter(Name, If(Value Is Nothing, DBNull.Value, Value))
        End Function

        ''' <summary>
        ''' Los datos binarios llevan su tipo, para que un NULL no se tome como texto.
        ''' </summary>
        Friend Function SqlBinaryParam(Name As String, Value As Byte()) As SqlParameter
            Return New SqlParameter(Name, SqlDbType.VarBinary, -1) With {.Value = If(Value Is Nothing, DBNull.Value, CType(Value, Object))}
        End Function

        ''' <summary>
        ''' Lista de enteros para una cláusula IN: un parámetro por valor (@Prefijo0, @Prefijo1...).
        ''' Devuelve el texto "@Prefijo0, @Prefijo1" y añade los parámetros a la lista.
        ''' </summary>
        Friend Function SqlInList(Prefix As String, Values As IEnumerable(Of Integer), Parameters As List(Of SqlParameter)) As String
            Dim Names As New List(Of String)
            For Each Value As Integer In Values
                Dim Name As String = String.Format("@{0}{1}", Prefix, Names.Count)
                Names.Add(Name)
                Parameters.Add(New SqlParameter(Name, Value))
            Next
            Return String.Join(", ", Names)
        End Function

    End Module
End Namespace
