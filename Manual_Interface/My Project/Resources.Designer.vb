Option Strict On
Option Explicit On

Namespace My.Resources

    ' Blank placeholders for the screens' images (no image exists in the tree).
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Zentaza.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property info() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("info", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property checklist() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("checklist", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _01_Sep__11_11_25() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_01_Sep__11_11_25", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property contact_Us() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("contact_Us", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Teamviewer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Teamviewer", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property No_image() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("No_image", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
