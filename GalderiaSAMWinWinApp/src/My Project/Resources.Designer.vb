Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' A strongly-typed resource class, for looking up localized strings, etc.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Galderia.SAM.Win.WinApp.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property Word() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Word", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pdf() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pdf", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Excel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Excel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Image() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Image", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Others() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Others", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo_application() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo_application", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property marker() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("marker", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property shadow50() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("shadow50", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property header_report() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("header_report", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
