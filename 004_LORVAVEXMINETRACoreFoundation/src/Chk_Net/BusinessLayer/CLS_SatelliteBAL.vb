' Wraps a satellite data-access object and exposes its queries and registration calls for programs
' identified by a program code, mostly by passing the arguments straight through. The connection
' string set on this class is stored on that inner object, so set it before calls that depend on
' it. Serial-key lookup goes through a license service proxy instead of the data layer. The
' expiration check scans the satellite list and logs a warning for a lapsed program that has no
' serial key. It shows the user the attempt count and refuses once enough warnings are logged.
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer
Imports System.Xml.XPath
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes

Namespace Chk_Net.BusinessLayer

    Public Class CLS_SatelliteBAL
        ''' <summary>
        ''' Data layer that the pass-through methods delegate to; it is created in the constructor,
        ''' so it is set on every instance.
        ''' </summary>
        Private cu As CLS_SatelliteDAL

        Public Sub New()
            Me.cu = New CLS_SatelliteDAL()
        End Sub

        ''' <summary>
        ''' Holds no value of its own: get and set go straight to the data layer's connection
        ''' string.
        ''' </summary>
        Public Property ConnectionString As String
            Get
                Return Me.cu.[ConnectionString]
            End Get
            Set
                Me.cu.[ConnectionString] = value
            End Set
        End Property

        Public Function GetSatellite(ProgramCode As String) As CLS_SatelliteInfo
            Return Me.cu.GetSatellite(ProgramCode)
        End Function

        Public Function GetSatellites() As List(Of CLS_SatelliteInfo)
            Return Me.cu.GetSatellites()
        End Function

        ''' <summary>
        ''' Overload that takes the connection string as an argument rather than from the property.
        ''' </summary>
        Public Function GetSatellites(ConnectionString As String) As List(Of CLS_SatelliteInfo)
            Return Me.cu.GetSatellites(ConnectionString)
        End Function

        Public Function GetAllSatellites() As List(Of CLS_SatelliteInfo)
            Return Me.cu.GetAllSatellites()
        End Function

        Public Function RegisterSatellite(ProgramCode As String, Version As String) As Boolean
            Return Me.cu.RegisterSatellite(ProgramCode, Version)
        End Function

        Public Function RegisterSatellite(ProgramCode As String, Version As String, ExpirationDate As Date) As Boolean
            Return Me.cu.RegisterSatellite(ProgramCode, Version, ExpirationDate)
        End Function

        Public Function RegisterSatelliteSerialKey(ByVal ProgramCode As String, ByVal SerialKey As String) As Boolean
            Return Me.cu.RegisterSatelliteSerialKey(ProgramCode, SerialKey)
        End Function

        Public Function RegisterSatelliteSerialKey(ProgramCode As String, SerialKey As String, ExpirationDate As Date) As Boolean
            Return Me.cu.RegisterSatelliteSerialKey(ProgramCode, SerialKey, ExpirationDate)
        End Function

        Public Function UnregisterSatellite(ProgramCode As String) As Boolean
            Return Me.cu.UnRegisterSatellite(ProgramCode)
        End Function

        ''' <summary>
        ''' Asks the license service proxy, not the data layer, for the serial key record.
        ''' </summary>
        Public Function GetSatelliteSerialKey(ByVal ProgramCode As String, ByVal SerialKey As String) As CLS_SatelliteSerialKeyInfo
            Dim proxy As New CLS_LicenseServiceProxy()
            Dim activeService As CLS_LicenseServiceProxy.eActiveService = proxy.LicenseServiceActive()
            Return proxy.GetSatelliteSerialKey(ProgramCode, SerialKey)
        End Function


        ''' <summary>
        ''' Returns False only when a matching program has lapsed, has no serial key and already has
        ''' at least three matching warnings logged. Every other path returns True, including an
        ''' empty or missing satellite list.
        ''' </summary>
        Public Function VerifyProductExpiration(ProgramCode As String) As Boolean
            Dim bool As Boolean = True
            Dim clsSatelliteBAL As CLS_SatelliteBAL
            Dim lstSatellites As List(Of CLS_SatelliteInfo)
            Dim strcSuministrador As String
            Dim bitacora As Welravia.BusinessLayer.CLS_Bitacora
            Dim lstBitacora As List(Of Welravia.EntityObjects.CLS_BitacoraInfo)

            ' Uses a fresh instance, so the ConnectionString set on this object is not applied to
            ' this lookup.
            clsSatelliteBAL = New CLS_SatelliteBAL
            lstSatellites = clsSatelliteBAL.GetSatellites()

            If Not lstSatellites Is Nothing Then

                If lstSatellites.Count > 0 Then


                    For Each satellite As CLS_SatelliteInfo In lstSatellites

                        ' The comparison ignores surrounding spaces and case, so " abc " matches
                        ' "ABC".
                        If satellite.ProgramCode.Trim.ToUpper = ProgramCode.Trim.ToUpper Then

                            ' Lapsed means more than 10 whole days past ExpirationDate: a license
                            ' that expired 12 days ago gives 12 > 10 and triggers, while 10 days
                            ' gives 10 and does not. A program with any serial key is never
                            ' flagged.
                            If (CInt(DateDiff(DateInterval.Day, satellite.ExpirationDate, Now)) > 10) AndAlso (satellite.SerialKey = String.Empty) Then
                                strcSuministrador = String.Format("Su licencia de la aplicacion {0} ha vencido, por favor actualice la licencia.", ProgramCode)

                                bitacora = New Welravia.BusinessLayer.CLS_Bitacora

                                ' Fetches warning entries with this message for the window from
                                ' the expiration date to now; their count sets the attempt number.
                                lstBitacora = bitacora.GetBitacora(satellite.ExpirationDate, Now, Welravia.EntityObjects.CLS_BitacoraInfo.eType.Warning, strcSuministrador)

                                If Not lstBitacora Is Nothing Then

                                    ' The new warning is attempt Count + 1. With 2 earlier
                                    ' warnings it logs attempt 3 and the check still passes; with
                                    ' 3 it logs attempt 4 and returns False.
                                    Call PushBitacoraLicence(ProgramCode, strcSuministrador, lstBitacora.Count + 1)

                                    If lstBitacora.Count >= 3 Then
                                        Return False
                                    End If
                                Else
                                    ' No list back is treated as no earlier warnings, so this is
                                    ' attempt 1.
                                    Call PushBitacoraLicence(ProgramCode, strcSuministrador, 1)
                                End If
                            End If

                        End If

                    Next ' Satellite

                End If

            End If

            Return bool

        End Function

        ''' <summary>
        ''' Logs the warning under gUsuario and, for attempts 1 to 3, shows the count in a message
        ''' box; attempt 4 and later are logged without a message. Returns True in every case.
        ''' </summary>
        Private Function PushBitacoraLicence(ProgramCode As String, Message As String, Attempts As Integer) As Boolean

            Dim bitacora As New Welravia.BusinessLayer.CLS_Bitacora

            bitacora.PushBitacora(gUsuario, Welravia.EntityObjects.CLS_BitacoraInfo.eType.Warning, Message)
            If Attempts <= 3 Then
                MessageBox.Show(String.Format("Su {0} intento(s) de 3 em uso.", Attempts))
            End If
            Return True


        End Function

        Public Function UpdateSatellite(ProgramCode As String, ExpirationDate As Date, VerificationDate As Date, LicenseEnabled As Boolean) As Integer
            Return Me.cu.UpdateSatellite(ProgramCode, ExpirationDate, VerificationDate, LicenseEnabled)
        End Function

  End Class
End Namespace
