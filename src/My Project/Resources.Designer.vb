Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("albelia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property albelia() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("albelia", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property apartment() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("apartment", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property condo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("condo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property village() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("village", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property paypal_logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("paypal_logo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
