Imports LORVAVEX.EVRERA.BusinessLayer
Imports System
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.Web
Imports LORVAVEX.EVRERA.DataLayer
Imports Minetra.Core

Namespace Util.Common

    ''' <summary>
    ''' Members take implicit values General 0, Currenty 1 and EuroCurrency 2. Reordering them
    ''' changes their numeric values.
    ''' </summary>
    Public Enum DecimalDigitType
        General
        Currenty
        EuroCurrency
    End Enum

    ''' <summary>
    ''' Clase con métodos generalizados para el desarrollo de la aplicación.
    ''' </summary>
    Public Class General

End Class

End Namespace
