Option Strict On
Option Explicit On

' Strongly-typed accessors for My/Resources/Resources.resx (the work flow's images).
Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Fin_WorkFlow.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property fotolia_1033789() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fotolia_1033789", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fotolia_164036() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fotolia_164036", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fotolia_1856196() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fotolia_1856196", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fotolia_288735() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fotolia_288735", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fotolia_6893() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fotolia_6893", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fotolia_745090() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fotolia_745090", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fotolia_809801() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fotolia_809801", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_BalancingAllowanceCharges() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Trx_BalancingAllowanceCharges", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
