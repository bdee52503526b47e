Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The part's images, read from Resources.resx (blank placeholders).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ImpDerden.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property LogoBoven() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogoBoven", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
