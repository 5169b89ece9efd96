' Nested entity types for the satellite installer. They extend the shared project and product
' records with update-tracking state, and add two plain records for reporting progress on update
' and verification steps. Each Convert function builds a derived instance from a base-class
' instance by copying every writable public property through reflection. Fields that exist only on
' the derived type keep their defaults after conversion. A project's UpdateCompleted value is not
' stored; it is computed on each read from the product list.
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Entities
Imports LORVAVEX.MINETRA.CoreFoundations
Imports LORVAVEX.MINETRA.Data_Class
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.EVRERA.IO
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_DEVEXPRESS.EntityObjects.Licences
Namespace Classes
Partial Public Class CLS_SatelliteInstaller

    ''' <summary>
    ''' Product record that adds the new version text and an integer update status to the base
    ''' satellite product data.
    ''' </summary>
    Public Class CLS_ProductInfo
        Inherits CLS_ProductoSatelliteInfo


        Private _NewVersion As String
        Public Property NewVersion() As String
            Get
                Return _NewVersion
            End Get
            Set(ByVal value As String)
                _NewVersion = value
            End Set
        End Property


        ''' <summary>
        ''' Integer status code; the project-level UpdateCompleted counts a product as finished only
        ''' when this is 2.
        ''' </summary>
        Private _UpdateCompleted As Integer
        Public Property UpdateCompleted() As Integer
            Get
                Return _UpdateCompleted
            End Get
            Set(ByVal value As Integer)
                _UpdateCompleted = value
            End Set
        End Property


        ''' <summary>
        ''' Builds a new CLS_ProductInfo by copying the source's property values one by one, so the
        ''' base data carries over and NewVersion and UpdateCompleted stay at their defaults.
        ''' </summary>
        Public Shared Function Convert(SourceObject As CLS_ProductoSatelliteInfo) As CLS_ProductInfo
            Try
                ' The null check sits inside the Try, so it also reaches the Catch and is rethrown
                ' with the prefixed message.
                If SourceObject Is Nothing Then Throw New Exception("SourceObject no puede ser Null")
                Dim Result As New CLS_ProductInfo
                ' The properties come from the source's runtime type, not the declared parameter
                ' type.
                Dim Properties() As System.Reflection.PropertyInfo = SourceObject.GetType.GetProperties
                If Properties IsNot Nothing Then
                    If Properties.Length > 0 Then
                        For i As Integer = 0 To Properties.Length - 1
                            Dim property_def As System.Reflection.PropertyInfo = Properties(i)
                            ' Read-only properties are skipped, because SetValue on a property
                            ' without a setter would fail.
                            If property_def.CanWrite Then
                                property_def.SetValue(Result, property_def.GetValue(SourceObject, Nothing), Nothing)
                            End If
                        Next
                    End If
                End If
                Return Result
            Catch ex As Exception
                ' Every failure is written to the console and rethrown as a new Exception that
                ' carries only the prefixed message text, not the original exception object.
                Dim message As String = String.Format("MinetraCore.Conversion.Convert.Convert Message: {0}", ex.Message)
                Console.WriteLine(message)
                Throw New Exception(message)
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Project record whose product list holds the extended CLS_ProductInfo items and which tracks
    ''' backup flags and an overall update status.
    ''' </summary>
    Public Class CLS_ProjectInfo
        Inherits Global.LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo


        Private _ProductsListInfo As List(Of CLS_ProductInfo)
        ''' <summary>
        ''' Shadows hides the base member of the same name, so code holding a base-typed reference
        ''' reaches the base property instead of this list.
        ''' </summary>
        Public Shadows Property ProductsListInfo() As List(Of CLS_ProductInfo)
            Get
                Return _ProductsListInfo
            End Get
            Set(ByVal value As List(Of CLS_ProductInfo))
                _ProductsListInfo = value
            End Set
        End Property

        Private _BackupPermission As Boolean
        Public Property BackupPermission As Boolean
            Get
                Return _BackupPermission
            End Get
            Set(ByVal value As Boolean)
                _BackupPermission = value
            End Set
        End Property

        ''' <summary>
        ''' Computed on every read by scanning the products. For statuses 2, 2, 1 the loop stops at
        ''' the third product and returns 3. A Nothing or empty list returns 2.
        ''' </summary>
        Public Shadows ReadOnly Property UpdateCompleted As Integer
            Get
                Dim Terminado As Boolean = True
                If Me.ProductsListInfo IsNot Nothing Then
                    If ProductsListInfo.Count > 0 Then
                        For Each product As CLS_ProductInfo In Me.ProductsListInfo
                            ' Any value other than 2 counts as unfinished, including the default
                            ' 0.
                            If Not product.UpdateCompleted = 2 Then
                                Terminado = False
                                Exit For
                            End If
                        Next
                    End If
                End If
                If Not Terminado Then
                    Return 3

                End If
                Return 2
            End Get
        End Property

        Private Sub SetUpdateCompleted(value As Integer)

        End Sub

        Private _DoBackup As Boolean
        Public Property DoBackup As Boolean
            Get
                Return _DoBackup
            End Get
            Set(ByVal value As Boolean)
                _DoBackup = value
            End Set
        End Property


        ''' <summary>
        ''' Same reflection copy as CLS_ProductInfo.Convert, applied to the base project type.
        ''' BackupPermission and DoBackup keep their defaults afterwards.
        ''' </summary>
        Public Shared Function Convert(SourceObject As Global.LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo) As CLS_ProjectInfo
            Try
                If SourceObject Is Nothing Then Throw New Exception("SourceObject no puede ser Null")
                Dim Result As New CLS_ProjectInfo
                Dim Properties() As System.Reflection.PropertyInfo = SourceObject.GetType.GetProperties
                If Properties IsNot Nothing Then
                    If Properties.Length > 0 Then
                        For i As Integer = 0 To Properties.Length - 1
                            Dim property_def As System.Reflection.PropertyInfo = Properties(i)
                            If property_def.CanWrite Then
                                property_def.SetValue(Result, property_def.GetValue(SourceObject, Nothing), Nothing)
                            End If
                        Next
                    End If
                End If
                Return Result
            Catch ex As Exception
                Dim message As String = String.Format("MinetraCore.Conversion.Convert.Convert Message: {0}", ex.Message)
                Console.WriteLine(message)
                Throw New Exception(message)
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Progress record for one update step of one product version within a project.
    ''' </summary>
    Public Class StatusStep
        Public Property ProyectId As Integer
        Public Property ProductName As String
        Public Property Version As String
        Public Property CurrentStep As CLS_Process.StepTypeUpdate
        Public Property Status As CLS_Process.StatusStepType
        Public Property ProgressAmount() As Integer
        Public Property Message As String
    End Class

    ''' <summary>
    ''' Progress record for one verification step of a product. Unlike StatusStep, it carries no
    ''' project id or version.
    ''' </summary>
    Public Class StatusVerifyStep
        Public Property ProductName As String
        Public Property CurrentStep As CLS_Process.VerifySteps
        Public Property ProgressAmount() As Integer
        Public Property Message As String
        Public Property Status() As CLS_Process.StatusStepType
    End Class
End Class
End Namespace
