Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GalneNia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Search() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Search", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh_icon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property collapse() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("collapse", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property restore() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("restore", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Check() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Check", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UnCheck() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UnCheck", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property map() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("map", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_icon12() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_icon12", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_icon12b() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_icon12b", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Back212() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Back212", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FORWARD212() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FORWARD212", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property optimizer_larger_resolution() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("optimizer_larger_resolution", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property optimizer_larger_resolution2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("optimizer_larger_resolution2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
