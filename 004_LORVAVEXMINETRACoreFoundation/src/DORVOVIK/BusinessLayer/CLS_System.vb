Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.DataLayer

Namespace DORVOVIK.BusinessLayer

Public Class CLS_System

#Region "private properties"

    ''' <summary>
    ''' Every lookup and save goes to this data-layer object, which the constructor builds; this
    ''' class exposes no connection string.
    ''' </summary>
    Private _T_Sistema As DataLayer.CLS_System

#End Region


#Region "Constructors"

    Sub New()
        Me._T_Sistema = New DataLayer.CLS_System
    End Sub

#End Region


#Region "Public Methods"

    Public Function GetEntityObject(Id As Integer) As CLS_SystemInfo
        Return Me._T_Sistema.GetEntityObject(Id)
    End Function

    Public Function GetEntityObject(Code As String) As CLS_SystemInfo
        Return Me._T_Sistema.GetEntityObject(Code)
    End Function

    Public Function Save(SystemInfo As CLS_SystemInfo) As Integer

        Try
            If SystemInfo IsNot Nothing Then

                ' An Id of 0 inserts and returns the new id; otherwise the result is whatever the
                ' data layer's Update returns, which need not be the Id.
                If SystemInfo.Id = 0 Then
                    Dim Id As Integer = Me._T_Sistema.Insert(SystemInfo)
                    Return Id
                Else
                    Dim Result As Integer = Me._T_Sistema.Update(SystemInfo)
                    Return Result
                End If

            Else
                Throw New Exception("A system entity must be defined before save.")
            End If

        Catch ex As Exception

            ' Any failure, including the Nothing check above, is prefixed with "CLS_System",
            ' printed to the console and rethrown as a new Exception that carries only this
            ' message text.
            Dim Message As String = String.Format("CLS_System. Message: {0}", ex.Message)

            Console.WriteLine(Message)

            Throw New Exception(Message)

        End Try

    End Function

#End Region


End Class
End Namespace
