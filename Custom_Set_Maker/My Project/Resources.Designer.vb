Option Strict On
Option Explicit On

Namespace My.Resources

    ' The eight images are blank placeholders (no image exists in the tree). FRE3OF9X and code128 are
    ' the Libre Barcode 39 / 128 fonts (SIL OFL, ..\Resources\OFL.txt), renamed "3_of_9" and "Code 128",
    ' the names Print_Information checks for.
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
        Friend ReadOnly Property imagenotfound() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("imagenotfound", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _1464572() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1464572", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property morning() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("morning", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Noon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Noon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Evening() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Evening", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BedTime() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BedTime", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property prnicon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("prnicon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Med_Photo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Med_Photo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FRE3OF9X() As Byte()
            Get
                Return CType(ResourceManager.GetObject("FRE3OF9X", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property code128() As Byte()
            Get
                Return CType(ResourceManager.GetObject("code128", resourceCulture), Byte())
            End Get
        End Property

    End Module
End Namespace
