' Holds the designer-generated half of a WinForms user control: its disposal override, the
' Infragistics and map widgets it owns, its private state fields, and a DataChanged event. Widgets
' are declared WithEvents so that handlers can bind to them with Handles clauses. The counters,
' flags, keys, coordinates and control collections are private, so only code inside this partial
' class can read or change them. Listeners subscribe to DataChanged and receive a key string when
' it is raised.
Imports System.ComponentModel
Imports Galderia.SAM.Library
Imports Galderia.SAM

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ObjectDetailsCtrl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base UserControl disposes its own resources even if disposing
        ' the component container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components stays Nothing when the designer created no container-owned
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents fields can be reached from anywhere in this assembly, and reassigning one
    ''' moves its Handles-bound event handlers to the new instance.
    ''' </summary>
    Friend WithEvents btnCopy As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnToPDF As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCopyPump As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnShowStreetView As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnShowMap As Infragistics.Win.Misc.UltraButton
    Friend WithEvents utscStreetview As Infragistics.Win.UltraWinTabControl.UltraTabStripControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtRemarks As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtHuisnr As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnPumpBRL As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDefault As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents btnAddRelation As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBarContainerControl5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtNotesServiceDesk As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnEditFinish As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddDocumentsFinish As Infragistics.Win.Misc.UltraButton
    ''' <summary>
    ''' These four dock areas, one per control edge, are where UltraToolbarsManager1 places its
    ''' toolbars.
    ''' </summary>
    Friend WithEvents _ObjectDetailsCtrl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _ObjectDetailsCtrl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ObjectDetailsCtrl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dbtnOutput As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents txtType As Infragistics.Win.UltraWinEditors.UltraTextEditor


#Region " Private "

    Private labelsLoaded As Integer
    Private combosLoaded As Integer
    Private containersLoaded As Integer
    Private dataIsLoading As Boolean
    Private _addMode As Boolean
    Private _key As String
    Private _copyKey As String
    Private gpsx As Double
    Private gpsy As Double
    Private containerCount As Integer
    ''' <summary>
    ''' Collection here is the Visual Basic Collection, whose indexes start at 1, not 0.
    ''' </summary>
    Private listControls As Collection
    Private listDocumentAddControls As Collection
    Private listComponentAddDeleteControls As Collection
    Private comboCopy As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private comboFrom As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private comboTo As Infragistics.Win.UltraWinEditors.UltraComboEditor
    ''' <summary>
    ''' A GMap.NET overlay groups map markers so they can be added to, or cleared from, a map
    ''' control together.
    ''' </summary>
    Private markersOvl As GMap.NET.WindowsForms.GMapOverlay


#End Region


    ''' <summary>
    ''' Raised with a key string; the delegate type may be declared after the event because Visual
    ''' Basic resolves member declarations regardless of their order.
    ''' </summary>
    Public Event DataChanged As DataChangedEventHandler
    Public Delegate Sub DataChangedEventHandler(key As String)

End Class
