' Designer-managed half of a user control: it declares Infragistics toolbar dock areas, a label
' and a status combo editor, plus private fields for an inspection model, identifiers, counters
' and flags, and it disposes the component container before disposing the base control.
Imports GaldeRia.SAM.Model
Imports BelmeDex.Shared.Components

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ObjectInspectionV2Ctrl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class is disposed even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call, and only if it was ever
            ' created.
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
    ''' WithEvents lets these controls' events be handled through Handles clauses.
    ''' </summary>
    Friend WithEvents _ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbStatus As Infragistics.Win.UltraWinEditors.UltraComboEditor

#Region "Declaration"

    Private _labelsLoaded As Integer
    Private _combosLoaded As Integer
    Private _containersLoaded As Integer
    Private _dataIsLoading As Boolean
    Private _inspectionId As Integer
    Private _objectId As Integer
    Private _inspectionIsClosed As Boolean
    Private _containerCount As Integer
    Private _tabIndexCount As Integer
    Private _inspection As InspectionModel

    Private _historyGroup1 As Boolean
    Private _historyGroup2 As Boolean
    Private _historyGroup3 As Boolean
    Private pg As ProgressForm
#End Region

End Class
