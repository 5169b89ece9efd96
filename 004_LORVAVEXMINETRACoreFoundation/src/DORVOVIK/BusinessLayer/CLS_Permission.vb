' Gives callers access to per-system permission records through a data-layer object that the
' constructor creates. ConnectionString is stored on that object, so set it before any call.
' Records are fetched by Id or by system and index. Save picks insert or update from the Id.
' CreateSystemPermission forwards its four values unchanged.
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects
Imports System.Security.Cryptography
Imports LORVAVEX.EVRERA.BusinessLayer

Namespace DORVOVIK.BusinessLayer

   
    Public Class CLS_Permission
        Private _DL As DataLayer.CLS_Permission

        Private Property DL As DataLayer.CLS_Permission
            Get
                Return _DL
            End Get
            Set(value As DataLayer.CLS_Permission)
                _DL = value
            End Set
        End Property

        Public Sub New()
            DL = New DataLayer.CLS_Permission()
        End Sub

        Public Shadows Property ConnectionString() As String
            Get
                Return DL.ConnectionString
            End Get
            Set(value As String)
                DL.ConnectionString = value
            End Set
        End Property

        Public Function GetEntityObject(Id As Int32) As CLS_PermissionInfo
            Return DL.GetEntityObject(Id)
        End Function

        Public Function GetEntityObject(SystemId As Integer, Index As Integer) As CLS_PermissionInfo
            Return DL.GetEntityObject(SystemId, Index)
        End Function

        ''' <summary>
        ''' An Id of 0 means insert; any other Id means update. Either way the data layer's integer
        ''' result is returned. Every failure, including the null case, is logged to the console and
        ''' rethrown as a plain Exception with the prefix added, so the null message carries it
        ''' twice.
        ''' </summary>
        Public Function Save(PermissionInfo As CLS_PermissionInfo) As Integer
            Try
                If PermissionInfo IsNot Nothing Then
                    If PermissionInfo.Id = 0 Then
                        Return DL.Insert(PermissionInfo)
                    Else
                        Return DL.Update(PermissionInfo)
                    End If
                Else
                    Throw New Exception("CLS_PermissionBL.Save: El objeto que desea salvar es nulo.")
                End If
            Catch ex As Exception
                Dim _Msg As String = String.Format("CLS_PermissionBL.Save: {0}", ex.Message)
                Console.WriteLine(_Msg)
                Throw New Exception(_Msg)
            End Try
        End Function

        Public Function CreateSystemPermission(SystemId As Integer, Index As Integer, Description As String, UserDefault As Boolean) As Integer
            Return DL.CreateSystemPermission(SystemId, Index, Description, UserDefault)
        End Function

    End Class

End Namespace
