' Links the ribbon's station tools to this control's stationPropertyBinder, pairing each tool's
' shared properties with a named entry such as btnEditStart.
Partial Public Class ObjectDetailsCtrl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Tools are found through the tab's parent ribbon and its ToolbarsManager, so the tab only
    ''' serves as a route to that collection.
    ''' </summary>
    Public Sub RefreshRibbon(ByRef ribbon As Infragistics.Win.UltraWinToolbars.RibbonTab)
        ' SharedProps is passed rather than a tool instance because it holds settings common to
        ' every instance of the tool on the ribbon.
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationEdit").SharedProps, "btnEditStart")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationEditFinish").SharedProps, "btnEditFinish")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationDocumentsAdd").SharedProps, "btnAddDocuments")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationDocumentsFinish").SharedProps, "btnAddDocumentsFinish")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationImageAdd").SharedProps, "btnAddImage")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationAddRelation").SharedProps, "btnAddRelation")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationDelete").SharedProps, "btnDelete")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationCopy").SharedProps, "btnCopy")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationShowMap").SharedProps, "btnViewMap")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationSave").SharedProps, "btnSave")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationPrint").SharedProps, "btnPrint")
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationBRLName").SharedProps, "btnPumpBRL")
        ' Keys and binder names differ in wording, e.g. StationPDF pairs with btnToPDF, so both
        ' sides change together.
        stationPropertyBinder.addBinding(ribbon.Ribbon.ToolbarsManager.Tools("StationPDF").SharedProps, "btnToPDF")
    End Sub
End Class
