Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Loonaangifte.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Einde50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Einde50", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Email50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Email50", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Euro50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Euro50", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Journaal50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Journaal50", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Pdf50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pdf50", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property PijlTerug50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PijlTerug50", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Printer50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Printer50", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Printervraag37() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Printervraag37", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property SaveL() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SaveL", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property SaveW() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SaveW", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
