Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("TelsaVex.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Einde50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Einde50"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Email50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Email50"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ExportExcel50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ExportExcel50"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LogoBoven() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogoBoven"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pdf50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pdf50"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PijlTerug2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PijlTerug2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PijlTerug50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PijlTerug50"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Printer50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Printer50"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Printervraag37() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Printervraag37"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
