Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  Images and message texts of DrateTix (resource base name "DrateTix.Resources").
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DrateTix.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property Header() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Header", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property star_dims_five() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("star_dims_five", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property star_dims_four() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("star_dims_four", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property star_dims_three() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("star_dims_three", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property star_dims_two() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("star_dims_two", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property star_dims_one() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("star_dims_one", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property star_dims_none() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("star_dims_none", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lookup() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("lookup", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Copy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OtherImg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OtherImg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property print() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("print", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property up() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("up", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
