'------------------------------------------------------------------------------
' Strongly typed access to Strings_Sources.resx; the images are blank placeholders.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Strings_Sources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.WinForms.Chk_Net.Strings_Sources", GetType(Strings_Sources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property AlertQuestion() As String
            Get
                Return ResourceManager.GetString("AlertQuestion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DOWNLOAD_COMPLETE() As String
            Get
                Return ResourceManager.GetString("DOWNLOAD_COMPLETE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Notify() As String
            Get
                Return ResourceManager.GetString("Notify", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPECIFY_SATELLITE() As String
            Get
                Return ResourceManager.GetString("SPECIFY_SATELLITE", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
