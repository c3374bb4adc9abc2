''' <summary>
''' Shows a maintenance planning grid for one object, with one column per upcoming year plus a
''' total, and formats the grid for read-only display. LoadObjectData builds the SQL, choosing a
''' database function and a column set by configuration version, and hands it to the overridden
''' LoadList. LoadList stores the SQL and table name, lets the base class fill the grid, and then
''' styles the columns and adds sum summaries for the year and total columns.
''' </summary>
Public Class ListObjectOHPCtrl

    Public Sub New()
        MyBase.New()
        Me.Id = "ListObjectOHPCtrl"
    End Sub

    Public Overloads Sub LoadObjectData(ByVal objectKey As String, ByVal years As Integer)
        Dim sql As String
        Dim yearList As String = ""
        Dim yearIsPlanned As String
        Dim totalPlanned As String = "0 "

        ' For years = 3 and current year Y, yearList gets three columns aliased Y, Y+1 and Y+2,
        ' each a function call on ID with offset 0, 1 and 2, and totalPlanned becomes "0 +
        ' call(0)+ call(1)+ call(2)". With years 0 both stay empty of calls and Totaal is 0.
        If Main.SAMConfig.Version = 2 Then
            For i As Integer = 0 To years - 1
                yearIsPlanned = String.Format("dbo.SAM2_YearIsPlanned(ID, {0})", i.ToString)
                yearList = yearList & ", " & String.Format("{0} as [{1}]", yearIsPlanned, Date.Now.Year + i)
                totalPlanned = totalPlanned & "+ " & yearIsPlanned
            Next

            sql = "SELECT [ID], Isnull([Omschrijving1], [Component])  as Component, [Omschrijving], [Startjaar], [Interval], [€Kosten] {1}, {2} AS [Totaal] FROM vwQRU075_22 WHERE C2 = {0} ORDER BY [TAB028_FLD004_FLU004_FLU003] ASC"
        Else
            For i As Integer = 0 To years - 1
                yearIsPlanned = String.Format("dbo.SAM_YearIsPlanned(ID, {0})", i.ToString)
                yearList = yearList & ", " & String.Format("{0} as [{1}]", yearIsPlanned, Date.Now.Year + i)
                totalPlanned = totalPlanned & "+ " & yearIsPlanned
            Next
            '               0   1   2   3   4    5     6      7
            sql = "SELECT [ID], [Soort], [Component], [Bouwjaar], [Interval], [€Kosten], [Conditie], [Correctie] {1}, {2} AS [Totaal] FROM vwQRU075_22 WHERE C2 = {0} ORDER BY [TAB028_FLD004_FLU004_FLU003] ASC"
        End If
        ' {0} takes the object key, {1} the year columns with their leading commas, and {2} the
        ' summed total expression.
        sql = String.Format(sql, objectKey, yearList, totalPlanned)
        LoadList(sql, "XTAB028")
    End Sub

    Public Overloads Overrides Sub LoadList(ByVal sql As String, ByVal tableName As String)
        Dim totY = Year(Now())
        _sql = sql
        _table = tableName
        MyBase.LoadList(sql, tableName)

        UltraGrid1.DisplayLayout.Bands(0).Summaries.Clear()
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In UltraGrid1.DisplayLayout.Bands(0).Columns

            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            ' Year columns are found by comparing the key as text against "2000" and "2200". Their
            ' captions are renumbered from the current year in column order, so they stay correct
            ' only while the year columns keep the ascending order that LoadObjectData built.
            If (col.Key >= "2000" And col.Key <= "2200") Or col.Key = "Totaal" Then
                If col.Key <> "Totaal" Then
                    col.Header.Caption = totY.ToString
                    totY = totY + 1
                End If
                col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                col.Format = "#,###,##0"

                Dim sm As Infragistics.Win.UltraWinGrid.SummarySettings = UltraGrid1.DisplayLayout.Bands(0).Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, col)
                sm.DisplayFormat = "{0:c0}"
                sm.Appearance.TextHAlign = Infragistics.Win.HAlign.Right

                col.Width = 75
            ElseIf col.Key = "ID" Then
                col.Hidden = True
            ElseIf col.Key = "Interval" Then
                col.Format = "##0"
            Else
                If col.Key = "€Kosten" Then
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    col.Format = "€ #,###,##0.00"
                End If
                col.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
            End If

        Next
        UltraGrid1.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.None
        ' The final setting shows summaries only in group-by rows, with the footer caption hidden.
        UltraGrid1.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows
        UltraGrid1.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
    End Sub

End Class
