' Handles the control's Load event and exposes its edit and add mode flags. When the main form is
' not preloading, the load step hides the add buttons for Gemeente, Wijk and Straat and attaches a
' "markers" overlay to the map control. Outside design mode it also registers the action buttons
' with stationPropertyBinder. Last, it gives the picture box a context menu for saving documents.
' The markersOvl, stationPropertyBinder, editMode and _addMode members are shared across this
' partial class.
Imports Galderia_SAM_Library.Shared
Imports Galderia_SAM_Library.Object
Imports System.Data.OleDb
Imports Galderia_SAM_Library
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Table
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Documents.Report.Document

Imports Infragistics.Documents.Report.Banded
Imports System.Drawing.Printing
Imports GMap.NET.WindowsForms

Partial Public Class ObjectDetailsCtrl
    Inherits System.Windows.Forms.UserControl

#Region ""

    ''' <summary>
    ''' Read-only views of the editMode and _addMode fields, so callers can check the state but
    ''' cannot change it.
    ''' </summary>
    Public ReadOnly Property IsEditMode() As Boolean
        Get
            Return editMode
        End Get
    End Property

    Public ReadOnly Property IsAddMode() As Boolean
        Get
            Return _addMode
        End Get
    End Property


    ''' <summary>
    ''' Gets/sets the document object to upload/download documents
    ''' </summary>
    Private WithEvents uploadDocuments As Document

#End Region


#Region "initialisation"

    ''' <summary>
    ''' All setup is skipped while Main.IsPreloading() returns True, so a control loaded during
    ''' preloading keeps its add buttons visible and gets no overlay, bindings or context menu.
    ''' </summary>
    Private Sub ObjectDetailsCtrl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Main.IsPreloading() Then
            'BUGID20100317-1 set visible false of Add new Gemeente, Wijk, Straat icons visible false
            btnAddGemeente.Visible = False
            btnAddWijk.Visible = False
            btnAddStraat.Visible = False

            'BUGID20101227-1 inject the markerOverlay
            markersOvl = New GMapOverlay(MapControl1.l, "markers")
            ' The new overlay is stored in markersOvl and added to the map's Overlays collection,
            ' so it belongs to MapControl1.l.
            MapControl1.l.Overlays.Add(markersOvl)

            ' Each button is registered under a string key equal to its own control name, so a new
            ' button must be added here under its matching name.
            If Not Me.DesignMode Then
                'intialise the objectpropertybinder and populate all the fields
                stationPropertyBinder.addBinding(btnEditStart, "btnEditStart")
                stationPropertyBinder.addBinding(btnEditFinish, "btnEditFinish")
                stationPropertyBinder.addBinding(btnAddDocuments, "btnAddDocuments")
                stationPropertyBinder.addBinding(btnAddDocumentsFinish, "btnAddDocumentsFinish")
                stationPropertyBinder.addBinding(btnAddImage, "btnAddImage")
                stationPropertyBinder.addBinding(btnAddRelation, "btnAddRelation")
                stationPropertyBinder.addBinding(btnDelete, "btnDelete")
                stationPropertyBinder.addBinding(btnCopy, "btnCopy")
                stationPropertyBinder.addBinding(btnMaps, "btnMaps")
                stationPropertyBinder.addBinding(btnShowMap, "btnShowMap")
                stationPropertyBinder.addBinding(btnSave, "btnSave")
                stationPropertyBinder.addBinding(btnPrint, "btnPrint")
                stationPropertyBinder.addBinding(btnPumpBRL, "btnPumpBRL")
                stationPropertyBinder.addBinding(btnShowStreetView, "btnShowStreetView")
                stationPropertyBinder.addBinding(btnToPDF, "btnToPDF")
                stationPropertyBinder.addBinding(btnViewMap, "btnViewMap")


            End If

            'Add the context menu for documents
            Me.UltraPictureBox1.ContextMenu = New System.Windows.Forms.ContextMenu
            ' The Dutch caption means "Save as..."; choosing it calls documentSaveAs through a
            ' standard EventHandler.
            Me.UltraPictureBox1.ContextMenu.MenuItems.Add("Opslaan als...", New EventHandler(AddressOf documentSaveAs))

        End If
    End Sub

#End Region

#Region "Switch Between Different States"

#End Region

#Region "controls"


#End Region


End Class
