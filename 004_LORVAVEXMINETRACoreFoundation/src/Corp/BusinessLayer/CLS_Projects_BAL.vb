' Reads project data through the data layer and turns each returned DataRow into a project entity
' object by calling CLS_Project.GetEntityObjectDecrypt. Every method except the connection-string
' overload of GetProject and GetProjectByClave first asks
' CLS_MinetraCorpWebService_BAL.HasConnectionDbMinetra whether the database is reachable, and
' throws if it is not. A null or row-less table yields Nothing rather than an empty list, so
' callers must test for Nothing. Any failure, the connection check included, is caught and
' rethrown as a new exception whose message puts the method name in brackets before the original
' message.
Imports System
Imports LORVAVEX.MINETRA.CoreFoundation.Corp.DataLayer

Namespace Corp.BusinessLayer
Public Class CLS_Projects_BAL

    Public Shared Function GetProjects() As List(Of LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo)
        Try

            ' The check sits inside the Try, so its own exception also reaches the Catch and comes
            ' out with the [GetProjects] prefix.
            If Not (CLS_MinetraCorpWebService_BAL.HasConnectionDbMinetra()) Then Throw New Exception("No se ha establecido comunicación con la base de datos de Conkost")


            Dim DtProyectos = CLS_Projects_DAL.GetProjects()

            If DtProyectos IsNot Nothing Then

                If DtProyectos.Rows.Count > 0 Then

                    ' One CLS_Project instance is created per call and reused for every row.
                    Dim BalProyecto As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                    Dim _projects As New List(Of CHK_NET.EntityObjects.CLS_ProjectInfo)

                    For Each ReprProy As DataRow In DtProyectos.Rows

                        Dim ProjectEnt As CHK_NET.EntityObjects.CLS_ProjectInfo
                        ProjectEnt = BalProyecto.GetEntityObjectDecrypt(ReprProy)
                        _projects.Add(ProjectEnt)
                    Next ReprProy

                    Return _projects

                End If
            End If


            ' Reached when the data layer returns Nothing or zero rows, so an empty table gives
            ' Nothing, not a list with zero items.
            Return Nothing

        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al [GetProjects]. {0}", ex.Message))
        End Try
    End Function
    Public Shared Function GetProject(ByVal IdProject As Integer) As LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
        Try

            If Not (CLS_MinetraCorpWebService_BAL.HasConnectionDbMinetra()) Then Throw New Exception("No se ha establecido comunicación con la base de datos de Conkost")

            Dim DtProyectos = CLS_Projects_DAL.GetProject(IdProject)

            If DtProyectos IsNot Nothing Then

                If DtProyectos.Rows.Count > 0 Then

                    Dim BalProyecto As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                    Dim _project As CHK_NET.EntityObjects.CLS_ProjectInfo

                    ' Only the first row is converted; any further rows the data layer returns for
                    ' this id are ignored.
                    _project = BalProyecto.GetEntityObjectDecrypt(DtProyectos.Rows(0))

                    Return _project

                End If
            End If


            Return Nothing

        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al [GetProject]. {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Works like the other overload but queries through the given connection string and skips the
    ''' HasConnectionDbMinetra check, so no reachability test runs before the query.
    ''' </summary>
    Public Shared Function GetProject(ByVal IdProject As Integer, ByVal ConnectionString As String) As LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
        Try

            Dim DtProyectos = CLS_Projects_DAL.GetProject(IdProject, ConnectionString)

            If DtProyectos IsNot Nothing Then

                If DtProyectos.Rows.Count > 0 Then

                    Dim BalProyecto As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                    Dim _project As CHK_NET.EntityObjects.CLS_ProjectInfo

                    _project = BalProyecto.GetEntityObjectDecrypt(DtProyectos.Rows(0))

                    Return _project

                End If
            End If


            Return Nothing

        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al [GetProject]. {0}", ex.Message))
        End Try
    End Function
    Public Shared Function GetProjectsDbMinetra(ByVal SerialKey As String) As List(Of LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo)

        Try

            If Not (CLS_MinetraCorpWebService_BAL.HasConnectionDbMinetra()) Then Throw New Exception("No se ha establecido comunicación con la base de datos de Conkost")

            ' SerialKey is handed to the data layer unchanged; no validation happens here.
            Dim DtProyectos = CLS_Projects_DAL.GetProjectsDbMinetra(SerialKey)
            If DtProyectos IsNot Nothing Then

                If DtProyectos.Rows.Count > 0 Then

                    Dim BalProyecto As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                    Dim _projects As New List(Of CHK_NET.EntityObjects.CLS_ProjectInfo)

                    For Each ReprProy As DataRow In DtProyectos.Rows

                        Dim ProjectEnt As CHK_NET.EntityObjects.CLS_ProjectInfo
                        ProjectEnt = BalProyecto.GetEntityObjectDecrypt(ReprProy)
                        _projects.Add(ProjectEnt)
                    Next ReprProy

                    Return _projects

                End If
            End If

            Return Nothing

        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al [GetProjectsDbMinetra]. {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Returns the data layer's table as is, with no connection check and no conversion to entity
    ''' objects, so the caller reads the columns itself.
    ''' </summary>
    Public Shared Function GetProjectByClave(ByVal Clave As String) As DataTable
        Try
            Return CLS_Projects_DAL.GetProjectByClave(Clave)
        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrió un error al [GetProjectByClave]. {0}", ex.Message))
        End Try
    End Function
End Class
End Namespace
