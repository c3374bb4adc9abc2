<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DashboardGaugeItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim RadialGauge1 As Infragistics.UltraGauge.Resources.RadialGauge = New Infragistics.UltraGauge.Resources.RadialGauge()
        Dim BrushElementGroup1 As Infragistics.UltraGauge.Resources.BrushElementGroup = New Infragistics.UltraGauge.Resources.BrushElementGroup()
        Dim SolidFillBrushElement1 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement()
        Dim MultiStopLinearGradientBrushElement1 As Infragistics.UltraGauge.Resources.MultiStopLinearGradientBrushElement = New Infragistics.UltraGauge.Resources.MultiStopLinearGradientBrushElement()
        Dim ColorStop1 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim ColorStop2 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim ColorStop3 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim ColorStop4 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim ColorStop5 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim ColorStop6 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim ColorStop7 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim ColorStop8 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim MultiStopLinearGradientBrushElement2 As Infragistics.UltraGauge.Resources.MultiStopLinearGradientBrushElement = New Infragistics.UltraGauge.Resources.MultiStopLinearGradientBrushElement()
        Dim ColorStop9 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim ColorStop10 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim ColorStop11 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim ColorStop12 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop()
        Dim RadialGaugeScale1 As Infragistics.UltraGauge.Resources.RadialGaugeScale = New Infragistics.UltraGauge.Resources.RadialGaugeScale()
        Dim NumericAxis1 As Infragistics.UltraGauge.Resources.NumericAxis = New Infragistics.UltraGauge.Resources.NumericAxis()
        Dim SolidFillBrushElement2 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement()
        Dim SolidFillBrushElement3 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement()
        Dim RadialGaugeNeedle1 As Infragistics.UltraGauge.Resources.RadialGaugeNeedle = New Infragistics.UltraGauge.Resources.RadialGaugeNeedle()
        Dim SimpleGradientBrushElement1 As Infragistics.UltraGauge.Resources.SimpleGradientBrushElement = New Infragistics.UltraGauge.Resources.SimpleGradientBrushElement()
        Dim RadialGradientBrushElement1 As Infragistics.UltraGauge.Resources.RadialGradientBrushElement = New Infragistics.UltraGauge.Resources.RadialGradientBrushElement()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DashboardGaugeItem))
        Dim SolidFillBrushElement4 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement()
        Dim SolidFillBrushElement5 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement()
        Dim SolidFillBrushElement6 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement()
        Dim RadialGaugeRange1 As Infragistics.UltraGauge.Resources.RadialGaugeRange = New Infragistics.UltraGauge.Resources.RadialGaugeRange()
        Dim SolidFillBrushElement7 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement()
        Dim SolidFillBrushElement8 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement()
        Me.UltraGauge1 = New Infragistics.Win.UltraWinGauge.UltraGauge()
        Me.SuspendLayout()
        '
        'UltraGauge1
        '
        Me.UltraGauge1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGauge1.BackColor = System.Drawing.Color.Transparent
        Me.UltraGauge1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        SolidFillBrushElement1.Color = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        BrushElementGroup1.BrushElements.Add(SolidFillBrushElement1)
        RadialGauge1.Dial.BrushElements.Add(BrushElementGroup1)
        RadialGauge1.Dial.CornerExtent = 10.0R
        RadialGauge1.Dial.CornerSplineTension = 0.0R
        RadialGauge1.Dial.Expansion = 0.0R
        RadialGauge1.Dial.InnerExtent = 0.0R
        RadialGauge1.Dial.Shape = Infragistics.UltraGauge.Resources.DialShape.Spline
        RadialGauge1.Dial.StartAngle = 180.0R
        MultiStopLinearGradientBrushElement1.Angle = 225.0!
        ColorStop1.Color = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        ColorStop2.Color = System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer))
        ColorStop2.Stop = 0.2310345!
        ColorStop3.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
        ColorStop3.Stop = 0.2793103!
        ColorStop4.Color = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        ColorStop4.Stop = 0.4586207!
        ColorStop5.Color = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        ColorStop5.Stop = 0.5!
        ColorStop6.Color = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        ColorStop6.Stop = 0.7758621!
        ColorStop7.Color = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        ColorStop7.Stop = 0.8482758!
        ColorStop8.Color = System.Drawing.Color.Silver
        ColorStop8.Stop = 1.0!
        MultiStopLinearGradientBrushElement1.ColorStops.Add(ColorStop1)
        MultiStopLinearGradientBrushElement1.ColorStops.Add(ColorStop2)
        MultiStopLinearGradientBrushElement1.ColorStops.Add(ColorStop3)
        MultiStopLinearGradientBrushElement1.ColorStops.Add(ColorStop4)
        MultiStopLinearGradientBrushElement1.ColorStops.Add(ColorStop5)
        MultiStopLinearGradientBrushElement1.ColorStops.Add(ColorStop6)
        MultiStopLinearGradientBrushElement1.ColorStops.Add(ColorStop7)
        MultiStopLinearGradientBrushElement1.ColorStops.Add(ColorStop8)
        RadialGauge1.Dial.StrokeElement.BrushElements.Add(MultiStopLinearGradientBrushElement1)
        RadialGauge1.Dial.StrokeElement.Thickness = 16.0R
        RadialGauge1.OverDial.BoundsMeasure = Infragistics.UltraGauge.Resources.Measure.Percent
        MultiStopLinearGradientBrushElement2.Angle = 255.0!
        ColorStop9.Color = System.Drawing.Color.Transparent
        ColorStop10.Color = System.Drawing.Color.Transparent
        ColorStop10.Stop = 0.5965517!
        ColorStop11.Color = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ColorStop11.Stop = 0.6068966!
        ColorStop12.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ColorStop12.Stop = 1.0!
        MultiStopLinearGradientBrushElement2.ColorStops.Add(ColorStop9)
        MultiStopLinearGradientBrushElement2.ColorStops.Add(ColorStop10)
        MultiStopLinearGradientBrushElement2.ColorStops.Add(ColorStop11)
        MultiStopLinearGradientBrushElement2.ColorStops.Add(ColorStop12)
        MultiStopLinearGradientBrushElement2.RelativeBounds = New System.Drawing.Rectangle(4, 4, 92, 92)
        MultiStopLinearGradientBrushElement2.RelativeBoundsMeasure = Infragistics.UltraGauge.Resources.Measure.Percent
        RadialGauge1.OverDial.BrushElements.Add(MultiStopLinearGradientBrushElement2)
        RadialGauge1.OverDial.CornerExtent = 3.0R
        RadialGauge1.OverDial.Shape = Infragistics.UltraGauge.Resources.DialShape.Spline
        NumericAxis1.EndValue = 100.0R
        RadialGaugeScale1.Axes.Add(NumericAxis1)
        RadialGaugeScale1.EndAngle = 405.0R
        SolidFillBrushElement2.Color = System.Drawing.Color.White
        RadialGaugeScale1.Labels.BrushElements.Add(SolidFillBrushElement2)
        RadialGaugeScale1.Labels.Extent = 80.0R
        RadialGaugeScale1.Labels.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        RadialGaugeScale1.Labels.Frequency = 10.0R
        RadialGaugeScale1.Labels.Orientation = Infragistics.UltraGauge.Resources.RadialLabelOrientation.Aligned
        RadialGaugeScale1.Labels.SpanMaximum = 18.0R
        SolidFillBrushElement3.Color = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        RadialGaugeScale1.MajorTickmarks.BrushElements.Add(SolidFillBrushElement3)
        RadialGaugeScale1.MajorTickmarks.EndExtent = 70.0R
        RadialGaugeScale1.MajorTickmarks.EndWidth = 3
        RadialGaugeScale1.MajorTickmarks.Frequency = 10.0R
        RadialGaugeScale1.MajorTickmarks.StartExtent = 60.0R
        RadialGaugeScale1.MajorTickmarks.StartWidth = 3
        SimpleGradientBrushElement1.EndColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        SimpleGradientBrushElement1.GradientStyle = Infragistics.UltraGauge.Resources.Gradient.Diagonal
        SimpleGradientBrushElement1.StartColor = System.Drawing.Color.Gainsboro
        RadialGaugeNeedle1.Anchor.BrushElements.Add(SimpleGradientBrushElement1)
        RadialGaugeNeedle1.Anchor.Radius = 6.0R
        RadialGaugeNeedle1.Anchor.RadiusMeasure = Infragistics.UltraGauge.Resources.Measure.Percent
        RadialGradientBrushElement1.CenterColor = System.Drawing.Color.WhiteSmoke
        RadialGradientBrushElement1.CenterPoint = CType(resources.GetObject("RadialGradientBrushElement1.CenterPoint"), System.Drawing.PointF)
        RadialGradientBrushElement1.FocusScales = CType(resources.GetObject("RadialGradientBrushElement1.FocusScales"), System.Drawing.PointF)
        RadialGradientBrushElement1.SurroundColor = System.Drawing.Color.Gray
        RadialGaugeNeedle1.Anchor.StrokeElement.BrushElements.Add(RadialGradientBrushElement1)
        RadialGaugeNeedle1.Anchor.StrokeElement.Thickness = 2.0R
        SolidFillBrushElement4.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(22, Byte), Integer))
        RadialGaugeNeedle1.BrushElements.Add(SolidFillBrushElement4)
        RadialGaugeNeedle1.EndExtent = 62.0R
        RadialGaugeNeedle1.EndWidth = 1.0R
        RadialGaugeNeedle1.MidExtent = 0.0R
        RadialGaugeNeedle1.MidWidth = 3.0R
        RadialGaugeNeedle1.StartWidth = 3.0R
        RadialGaugeNeedle1.StrokeElement.Thickness = 0.0R
        RadialGaugeNeedle1.Value = 20.0R
        RadialGaugeNeedle1.WidthMeasure = Infragistics.UltraGauge.Resources.Measure.Percent
        RadialGaugeScale1.Markers.Add(RadialGaugeNeedle1)
        SolidFillBrushElement5.Color = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        RadialGaugeScale1.MinorTickmarks.BrushElements.Add(SolidFillBrushElement5)
        RadialGaugeScale1.MinorTickmarks.EndExtent = 69.0R
        RadialGaugeScale1.MinorTickmarks.EndWidth = 1
        RadialGaugeScale1.MinorTickmarks.Frequency = 5.0R
        RadialGaugeScale1.MinorTickmarks.StartExtent = 61.0R
        SolidFillBrushElement6.Color = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(135, Byte), Integer))
        RadialGaugeScale1.MinorTickmarks.StrokeElement.BrushElements.Add(SolidFillBrushElement6)
        SolidFillBrushElement7.Color = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        RadialGaugeRange1.BrushElements.Add(SolidFillBrushElement7)
        RadialGaugeRange1.EndValue = 100.0R
        RadialGaugeRange1.InnerExtentEnd = 60.0R
        RadialGaugeRange1.InnerExtentStart = 60.0R
        RadialGaugeRange1.OuterExtent = 70.0R
        RadialGaugeRange1.Shadow.BrushElements.Add(SolidFillBrushElement8)
        RadialGaugeRange1.StartValue = 0.0R
        RadialGaugeScale1.Ranges.Add(RadialGaugeRange1)
        RadialGaugeScale1.StartAngle = 135.0R
        RadialGauge1.Scales.Add(RadialGaugeScale1)
        Me.UltraGauge1.Gauges.Add(RadialGauge1)
        Me.UltraGauge1.Location = New System.Drawing.Point(22, 17)
        Me.UltraGauge1.Name = "UltraGauge1"
        Me.UltraGauge1.Size = New System.Drawing.Size(200, 194)
        Me.UltraGauge1.TabIndex = 0
        '
        'DashboardGaugeItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraGauge1)
        Me.Name = "DashboardGaugeItem"
        Me.Size = New System.Drawing.Size(238, 232)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents UltraGauge1 As Infragistics.Win.UltraWinGauge.UltraGauge

End Class
