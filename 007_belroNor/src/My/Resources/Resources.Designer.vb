Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("belroNor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property _32_data_error() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("32_data_error", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _32_data_ok() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("32_data_ok", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _24_arrow_down_blue() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("24_arrow_down_blue", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _24_arrow_up_blue() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("24_arrow_up_blue", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
