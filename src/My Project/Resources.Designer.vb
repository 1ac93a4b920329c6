Option Strict On
Option Explicit On

Namespace My.Resources

    'The program's resources (My Project/Resources.resx), read through one ResourceManager.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WindowsApplication1.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property btn_search_over_BIDI() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("btn_search_over_BIDI", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
