' Lists inspections in a grid for the current supplier, narrowing the base list's SQL filter by
' the supplier's inspection visibility setting and the object filter from Main. On load,
' configuration version 1 adds an output tool, and ToolClick routes a click on it to a PDF export
' of every row still visible after grid filtering. Double-clicking a row looks up the inspection's
' object key in TBU004 and asks the main form to open that object with the inspection id.
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions

Public Class ListInspectionsCtrl

    Public Sub New()
        MyBase.New()
        Me.Id = "ListInspectionsCtrl"
    End Sub

    Private Sub ListInspectionsCtrl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The PDF export tool is added only when the configuration version is 1, so with any other
        ' version ToolClick never receives its key.
        If Main.SAMConfig.Version = 1 Then
            AddOutputTool("InspectionToPDF", "Inspecties naar PDF")
        End If
    End Sub

    Protected Overrides Sub ToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs, ByRef cancel As Boolean)
        Dim toolName As String = e.Tool.Key

        Select Case toolName
            Case "InspectionToPDF"
                exportInspectionsToPDF()
        End Select

    End Sub

    ''' <summary>
    ''' Appends a visibility clause to the caller's filter by reference, joined with AND. When the
    ''' supplier's setting matches none of the three modes, show stays empty and filter is left
    ''' unchanged. Example with supplier Id 7 and the assigned-only mode: show is "TBU004.FLU007 =
    ''' 7". For a SmartWare view it is wrapped as "ID in (select KEYID from TBU004 where
    ''' TBU004.FLU007 = 7)", and an existing filter "X" then becomes "X AND " followed by that
    ''' clause.
    ''' </summary>
    Protected Overrides Sub initSQLFilter(ByRef filter As String)
        Dim show As String = ""
        Dim objFilter As String = ""
        ' Take objects into account
        objFilter = String.Format("TBU004.FLU001 in ({0})", Main.GetObjectFilter)


        If Main.SAMConfig.CurrentSupplier.ShowInspections = VisibleBy.SHOW_JOBSBYSUPPLIER_AND_ASSIGNED Then
            If objFilter.Length > 0 Then
                show = String.Format("((" & objFilter & ") or TBU004.FLU007 = {0})", Main.SAMConfig.CurrentSupplier.Id)
            End If
        ElseIf Main.SAMConfig.CurrentSupplier.ShowInspections = VisibleBy.SHOW_ONLY_JOBS_NOT_ASSIGNED_OR_BY_SUPPLIER Then
            If objFilter.Length > 0 Then
                show = String.Format("((TBU004.FLU007 IS NULL AND " & objFilter & ") or TBU004.FLU007 = {0})", Main.SAMConfig.CurrentSupplier.Id)
            Else
                show = String.Format("(TBU004.FLU007 IS NULL or TBU004.FLU007 = {0})", Main.SAMConfig.CurrentSupplier.Id)
            End If
        ElseIf Main.SAMConfig.CurrentSupplier.ShowInspections = VisibleBy.SHOW_ONLY_JOBS_ASSIGNED_BY_SUPPLIER Then
            show = String.Format("TBU004.FLU007 = {0}", Main.SAMConfig.CurrentSupplier.Id)
        End If
        If show.Length > 0 Then
            If _isSmartWareView Then
                show = String.Format("ID in (select KEYID from TBU004 where {0})", show)
            End If
            If filter.Length > 0 Then
                filter = filter & " AND " & show
            Else
                filter = show
            End If
        End If
    End Sub

    Private Sub exportInspectionsToPDF()
        Dim folder As String = ""
        Dim i As Integer = 0
        Dim frm As FolderBrowserDialog = New FolderBrowserDialog
        If frm.ShowDialog <> DialogResult.Cancel Then
            ' Choose folder
            folder = frm.SelectedPath
            ' Show progress
            Dim pf As ProgressForm = New ProgressForm
            pf.ShowProgress(String.Format("{0} inspectie(s) exporteren.", UltraGrid1.Rows.FilteredInRowCount), UltraGrid1.Rows.FilteredInRowCount, True)
            ' Filtered-out rows are skipped, so the counter i tracks the FilteredInRowCount that
            ' was given to the progress form as its maximum.
            For Each r As UltraGridRow In UltraGrid1.Rows
                ' Loop through filtered rows
                If r.IsFilteredOut = False Then
                    ' Export inspection
                    Dim ins As ReportInspection = New ReportInspection
                    ins.PublishReport(CInt(r.Cells(0).Value), True, folder)
                    folder = folder.GetFirstTokens(-1, "\"c)
                    i = i + 1
                    pf.Value = i
                End If
            Next
            If i > 0 Then
                pf.ShowCloseButton(String.Format("Er zijn {0} inspecties geëxporteerd naar {1}.", i.ToString, folder))
            End If
            pf = Nothing
        End If
    End Sub

    Protected Overrides Sub DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)
        Dim dr As DataRow = Nothing
        Dim sql As String
        Dim errorMsg As String = ""
        Dim objKey As String

        ' Cell 0 holds the inspection's KEYID, which is passed as the third argument of
        ' OpenObject, while the jobs list passes its key as the second.
        sql = String.Format("SELECT FLU001 FROM TBU004 WHERE KEYID = {0}", e.Row.Cells(0).Value)
        If Main.SW.GetDataDB(dr, sql, "TBU004", errorMsg) Then
            objKey = dr("FLU001")
            Main.MainForm.OpenObject(objKey, 0, e.Row.Cells(0).Value, 0, 0)
        End If
    End Sub

End Class
