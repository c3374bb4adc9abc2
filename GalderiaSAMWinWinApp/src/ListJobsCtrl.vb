' Lists jobs from TAB050 for the current supplier in the same way as the inspections list. The
' supplier's job visibility setting and the object filter from Main add a clause to the base
' list's SQL filter, and double-clicking a row opens the object that the job belongs to.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid

Public Class ListJobsCtrl

    Public Sub New()
        MyBase.New()
        Me.Id = "ListJobsCtrl"
    End Sub


    ''' <summary>
    ''' Builds the clause on TAB050.FLD016 for the supplier and TAB050.FLD006 for objects. With the
    ''' not-assigned mode and supplier Id 7 it yields "((TAB050.FLD016 IS NULL AND TAB050.FLD006 in
    ''' (...)) or TAB050.FLD016 = 7)". If no mode matches, filter is left untouched.
    ''' </summary>
    Protected Overrides Sub initSQLFilter(ByRef filter As String)
        Dim show As String = ""
        Dim objFilter As String = ""
        ' Take objects into account
        objFilter = String.Format("TAB050.FLD006 in ({0})", Main.GetObjectFilter)

        If Main.SAMConfig.CurrentSupplier.ShowJobs = VisibleBy.SHOW_JOBSBYSUPPLIER_AND_ASSIGNED Then
            If objFilter.Length > 0 Then
                show = String.Format("((" & objFilter & ") or TAB050.FLD016 = {0})", Main.SAMConfig.CurrentSupplier.Id)
            End If
        ElseIf Main.SAMConfig.CurrentSupplier.ShowJobs = VisibleBy.SHOW_ONLY_JOBS_NOT_ASSIGNED_OR_BY_SUPPLIER Then
            If objFilter.Length > 0 Then
                show = String.Format("((TAB050.FLD016 IS NULL AND " & objFilter & ") or TAB050.FLD016 = {0})", Main.SAMConfig.CurrentSupplier.Id)
            Else
                show = String.Format("(TAB050.FLD016 IS NULL or TAB050.FLD016 = {0})", Main.SAMConfig.CurrentSupplier.Id)
            End If
        ElseIf Main.SAMConfig.CurrentSupplier.ShowJobs = VisibleBy.SHOW_ONLY_JOBS_ASSIGNED_BY_SUPPLIER Then
            show = String.Format("TAB050.FLD016 = {0}", Main.SAMConfig.CurrentSupplier.Id)
        End If
        If show.Length > 0 Then
            If _isSmartWareView Then
                show = String.Format("ID in (select KEYID from TAB050 where {0})", show)
            End If
            If filter.Length > 0 Then
                filter = filter & " AND " & show
            Else
                filter = show
            End If
        End If
    End Sub

    Protected Overrides Sub DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)
        Dim dr As DataRow = Nothing
        Dim sql As String
        Dim errorMsg As String = ""
        Dim objKey As String

        ' FLD006 is read as the object key, and the job's KEYID from cell 0 goes to OpenObject as
        ' its second argument.
        sql = String.Format("SELECT FLD006 FROM TAB050 WHERE KEYID = {0}", e.Row.Cells(0).Value)
        If Main.SW.GetDataDB(dr, sql, "TAB050", errorMsg) Then
            objKey = dr("FLD006")
            Main.MainForm.OpenObject(objKey, e.Row.Cells(0).Value, 0, 0, 0)
        End If
    End Sub

End Class
