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
                    resourceMan = New Global.System.Resources.ResourceManager("braraZo.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property data_connection() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("data_connection", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property data_table() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("data_table", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property hand_stop() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("hand_stop", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property handshake() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("handshake", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigate_beginning() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigate_beginning", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigate_left() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigate_left", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigate_right() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigate_right", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigate_end() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigate_end", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property find() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("find", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property funnel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("funnel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Cursor incrustado; sin él queCursor usa uno del sistema.</summary>
        Friend ReadOnly Property Cur_Info() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Cur_Info", resourceCulture), Byte())
            End Get
        End Property

        ''' <summary>Cursor incrustado; sin él queCursor usa uno del sistema.</summary>
        Friend ReadOnly Property Cur_LupaMas() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Cur_LupaMas", resourceCulture), Byte())
            End Get
        End Property

        ''' <summary>Cursor incrustado; sin él queCursor usa uno del sistema.</summary>
        Friend ReadOnly Property Cur_LupaMenos() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Cur_LupaMenos", resourceCulture), Byte())
            End Get
        End Property

        ''' <summary>Cursor incrustado; sin él queCursor usa uno del sistema.</summary>
        Friend ReadOnly Property Cur_Mover() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Cur_Mover", resourceCulture), Byte())
            End Get
        End Property

    End Module
End Namespace
