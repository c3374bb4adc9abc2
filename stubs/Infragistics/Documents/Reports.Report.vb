' Stand-in for Infragistics.Documents.Reports.Report (Infragistics Documents, not to be had here):
' the report object model that ReportBase and its subclasses build (sections, headers, footers,
' tables, text, images, gaps). Publish writes a real PDF through the NuGet package PDFsharp and
' Print sends the same pages to a printer (ReportLayout.vb, ReportRenderer.vb).
Imports Infragistics.Documents.Reports.Graphics
Imports Infragistics.Documents.Reports.Report.Preferences
Imports Infragistics.Documents.Reports.Report.Section

Namespace Infragistics.Documents.Reports.Report

    Public Enum FileFormat
        PDF
    End Enum

    Public Enum Alignment
        Near
        Center
        Middle
        Far
    End Enum

    ''' <summary>A page size in points.</summary>
    Public Class PageSize
        Friend ReadOnly Property Width As Single
        Friend ReadOnly Property Height As Single

        Public Sub New(width As Single, height As Single)
            Me.Width = width
            Me.Height = height
        End Sub
    End Class

    Public NotInheritable Class PageSizes
        Public Shared ReadOnly A4 As New PageSize(595, 842)
    End Class

    Public MustInherit Class Width
        Friend ReadOnly Property Value As Single

        Protected Sub New(value As Single)
            Me.Value = value
        End Sub
    End Class

    ''' <summary>A width in points.</summary>
    Public Class FixedWidth
        Inherits Width

        Public Sub New(value As Single)
            MyBase.New(value)
        End Sub
    End Class

    ''' <summary>A share of the width that the fixed widths of a row leave.</summary>
    Public Class RelativeWidth
        Inherits Width

        Public Sub New(value As Single)
            MyBase.New(value)
        End Sub
    End Class

    Public Class FixedHeight
        Friend ReadOnly Property Value As Single

        Public Sub New(value As Single)
            Me.Value = value
        End Sub
    End Class

    Public Class Background
        Friend ReadOnly Property Color As Color

        Public Sub New(color As Color)
            Me.Color = color
        End Sub

        Public Sub New(brush As Brush)
            Me.Color = brush.Color
        End Sub
    End Class

    Public Class Borders
        Friend ReadOnly Property Pen As Pen

        Public Sub New(pen As Pen)
            Me.Pen = pen
        End Sub
    End Class

    ''' <summary>Space on the four sides, in points.</summary>
    Public MustInherit Class Spacing
        Public Property Left As Single
        Public Property Right As Single
        Public Property Top As Single
        Public Property Bottom As Single

        Public WriteOnly Property Horizontal As Single
            Set(value As Single)
                Left = value
                Right = value
            End Set
        End Property

        Public WriteOnly Property All As Single
            Set(value As Single)
                Horizontal = value
                Top = value
                Bottom = value
            End Set
        End Property
    End Class

    Public Class Margins
        Inherits Spacing
    End Class

    Public Class Paddings
        Inherits Spacing
    End Class

    Public Class ContentAlignment
        Public Property Vertical As Alignment
    End Class

    Public Interface IGap
        Property Height As FixedHeight
    End Interface

    Public Interface IImage
        Property Width As Width
        Property KeepRatio As Boolean
    End Interface

    Public Class ReportInfo
        Public Property Title As String
        Public Property Author As String
        Public Property Creator As String
        Public Property Copyright As String
    End Class

    Public Class Report
        Public ReadOnly Property Info As New ReportInfo
        Public ReadOnly Property Preferences As New ReportPreferences
        Friend ReadOnly Sections As New List(Of ReportSection)

        Public Function AddSection() As ISection
            Dim section As New ReportSection
            Sections.Add(section)
            Return section
        End Function

        ''' <summary>PDFsharp's fonts are shared by the whole process, so one report is drawn at a time.</summary>
        Private Shared ReadOnly drawing As New Object

        ''' <summary>Writes the report to fileName as a PDF.</summary>
        Public Sub Publish(fileName As String, format As FileFormat)
            SyncLock drawing
                ReportRenderer.WritePdf(Me, ReportLayout.Paginate(Me), fileName)
            End SyncLock
        End Sub

        ''' <summary>Sends the report to the named printer.</summary>
        Public Sub Print(printerName As String)
            SyncLock drawing
                ReportRenderer.Print(Me, ReportLayout.Paginate(Me), printerName)
            End SyncLock
        End Sub
    End Class

End Namespace

Namespace Infragistics.Documents.Reports.Report.Preferences

    Public Class ReportPreferences
        Public ReadOnly Property Printing As New PrintingPreferences
    End Class

    Public Class PrintingPreferences
        Public Property PaperSize As Printing.PaperSize = Printing.PaperSize.A4
        Public Property PaperOrientation As Printing.PaperOrientation = Printing.PaperOrientation.Portrait
        Public Property FitToMargins As Boolean
    End Class

End Namespace

Namespace Infragistics.Documents.Reports.Report.Preferences.Printing

    Public Enum PaperSize
        A4
    End Enum

    Public Enum PaperOrientation
        Portrait
        Landscape
    End Enum

End Namespace
