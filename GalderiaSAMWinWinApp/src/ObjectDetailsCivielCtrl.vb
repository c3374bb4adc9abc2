' Designer-side half of a user control: it tears down its designer component container on dispose
' and declares the buttons, street-view tab strip, picture box, text editors and labels the
' designer wires up, plus private fields for loading counters, add mode, keys, GPS coordinates,
' control collections and a map marker overlay.
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win

Imports Galderia.SAM.Win.WinApp.Extensions


Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinSchedule
Imports System.Security.Cryptography
Imports Infragistics.Documents.Excel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjectDetailsCivielCtrl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose run even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed components are
            ' left alone; components stays Nothing if the designer never created a container.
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
    ''' WithEvents lets handler methods bind to these controls' events through Handles clauses.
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
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtHuisnr As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel

    ''' <summary>
    ''' Until assigned, Integer fields start at 0, Booleans at False, and Strings, Collections and
    ''' the overlay at Nothing.
    ''' </summary>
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
    ''' Microsoft.VisualBasic.Collection indexes from 1, not 0.
    ''' </summary>
    Private listControls As Collection
    Private listDocumentAddControls As Collection
    Private listComponentAddDeleteControls As Collection

    ''' <summary>
    ''' A GMap.NET overlay only shows its markers once it is added to a map control's Overlays list.
    ''' </summary>
    Private markersOvl As GMapOverlay

End Class
