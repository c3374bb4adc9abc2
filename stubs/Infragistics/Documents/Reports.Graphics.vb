' Stand-in for Infragistics.Documents.Reports.Graphics (Infragistics Documents, not to be had here):
' the colours, pens, brushes, fonts and images that the report classes hand to the report object
' model. Drawing is done by ReportRenderer.vb (PDF through PDFsharp, or a PrintDocument).
Namespace Infragistics.Documents.Reports.Graphics

    <Flags>
    Public Enum FontStyle
        Regular = 0
        Bold = 1
        Italic = 2
        Underline = 4
    End Enum

    Public Class Font
        Public Property Name As String
        Public Property Size As Single
        Public Property Style As FontStyle

        Public Sub New(name As String, size As Single)
            Me.New(name, size, FontStyle.Regular)
        End Sub

        Public Sub New(name As String, size As Single, style As FontStyle)
            Me.Name = name
            Me.Size = size
            Me.Style = style
        End Sub
    End Class

    Public NotInheritable Class Fonts
        ''' <summary>A new font each time, because callers change its Size.</summary>
        Public Shared ReadOnly Property Arial As Font
            Get
                Return New Font("Arial", 10)
            End Get
        End Property
    End Class

    Public Structure Color
        Friend ReadOnly R As Byte
        Friend ReadOnly G As Byte
        Friend ReadOnly B As Byte

        Public Sub New(red As Integer, green As Integer, blue As Integer)
            R = CByte(red)
            G = CByte(green)
            B = CByte(blue)
        End Sub
    End Structure

    Public NotInheritable Class Colors
        Public Shared ReadOnly Black As New Color(0, 0, 0)
    End Class

    Public Class Brush
        Friend ReadOnly Property Color As Color

        Public Sub New(color As Color)
            Me.Color = color
        End Sub
    End Class

    Public NotInheritable Class Brushes
        Public Shared ReadOnly Black As New Brush(New Color(0, 0, 0))
        Public Shared ReadOnly Red As New Brush(New Color(255, 0, 0))
        Public Shared ReadOnly White As New Brush(New Color(255, 255, 255))
        Public Shared ReadOnly DarkBlue As New Brush(New Color(0, 0, 139))
        Public Shared ReadOnly DarkGreen As New Brush(New Color(0, 100, 0))
    End Class

    Public Class Pen
        Friend ReadOnly Property Color As Color
        Friend ReadOnly Property Width As Single

        Public Sub New(color As Color, width As Single)
            Me.Color = color
            Me.Width = width
        End Sub
    End Class

    Public NotInheritable Class Pens
        Public Shared ReadOnly Black As New Pen(New Color(0, 0, 0), 1)
    End Class

    ''' <summary>A picture for the report, kept as PNG bytes with its size in points.</summary>
    Public Class Image
        Friend ReadOnly Data As Byte()
        Friend ReadOnly Width As Single
        Friend ReadOnly Height As Single

        Public Sub New(image As System.Drawing.Image)
            Using ms As New IO.MemoryStream
                image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                Data = ms.ToArray()
            End Using
            Width = CSng(image.Width * 72 / If(image.HorizontalResolution > 0, image.HorizontalResolution, 96))
            Height = CSng(image.Height * 72 / If(image.VerticalResolution > 0, image.VerticalResolution, 96))
        End Sub
    End Class

End Namespace
