' Stand-in for the enumerations of the Infragistics grid (Infragistics.Win.UltraWinGrid), not available
' here.
Namespace Infragistics.Win.UltraWinGrid

    Public Enum Activation
        AllowEdit = 0
        ActivateOnly = 1
        NoEdit = 2
        Disabled = 3
    End Enum

    Public Enum SummaryType
        Average = 0
        Sum = 1
        Minimum = 2
        Maximum = 3
        Count = 4
    End Enum

    <Flags>
    Public Enum SummaryDisplayAreas
        None = 0
        Top = 1
        TopFixed = 2
        Bottom = 4
        BottomFixed = 8
        InGroupByRows = 16
        HideDataRowFooters = 32
        GroupByRowsFooter = 64
        [Default] = 128
    End Enum

    Public Enum SelectType
        [Default] = 0
        None = 1
        [Single] = 2
        Extended = 3
    End Enum

    Public Enum AllowAddNew
        [Default] = 0
        Yes = 1
        No = 2
    End Enum

    Public Enum CellClickAction
        [Default] = 0
        Edit = 1
        RowSelect = 2
        CellSelect = 3
    End Enum

    Public Enum HeaderClickAction
        [Default] = 0
        [Select] = 1
        SortSingle = 2
        SortMulti = 3
    End Enum

    Public Enum ScrollBounds
        ScrollToLastItem = 0
        ScrollToFill = 1
    End Enum

    Public Enum ScrollStyle
        Deferred = 0
        Immediate = 1
    End Enum

    Public Enum TabNavigation
        NextCell = 0
        NextControl = 1
        NextControlOnLastCell = 2
    End Enum

    Public Enum ViewStyle
        SingleBand = 0
        MultiBand = 1
    End Enum

    Public Enum ViewStyleBand
        Vertical = 0
        Horizontal = 1
        OutlookGroupBy = 2
    End Enum

    Public Enum ColumnAutoSizeMode
        [Default] = 0
        None = 1
        VisibleRows = 2
        AllRowsInBand = 3
    End Enum

    Public Enum FilterEvaluationTrigger
        [Default] = 0
        OnCellValueChange = 1
        OnLeaveCell = 2
        OnLeaveRow = 3
    End Enum

    Public Enum FilterUIType
        [Default] = 0
        HeaderIcons = 1
        FilterRow = 2
    End Enum

    Public Enum PerformAutoSizeType
        None = 0
        VisibleRows = 1
        AllRowsInBand = 2
    End Enum

    Public Enum AllowColMoving
        [Default] = 0
        NotAllowed = 1
        WithinBand = 2
        WithinGroup = 3
    End Enum

    Public Enum ExcludeFromColumnChooser
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum ChildRow
        First = 0
        Last = 1
    End Enum

    Public Enum SiblingRow
        First = 0
        Last = 1
        [Next] = 2
        Previous = 3
    End Enum

    Public Enum ColumnChooserStyle
        [Default] = 0
        AllColumnsWithCheckBoxes = 1
        HiddenColumnsOnly = 2
    End Enum

    Public Enum ColumnDisplayOrder
        Alphabetical = 0
        SameAsGrid = 1
    End Enum

    Public Enum MultipleBandSupport
        SingleBandOnly = 0
        DisplayColumnsFromAllBands = 1
    End Enum

    Public Enum ColumnSizingArea
        [Default] = 0
        HeadersOnly = 1
        CellsOnly = 2
        EntireColumn = 3
    End Enum

    Public Enum FilterClearButtonLocation
        [Default] = 0
        Row = 1
        Cell = 2
        RowAndCell = 3
        Hidden = 4
    End Enum

    Public Enum FilterOperandStyle
        [Default] = 0
        None = 1
        Edit = 2
        DropDownList = 3
    End Enum

    Public Enum FilterOperatorLocation
        [Default] = 0
        WithOperand = 1
        AboveOperand = 2
        Hidden = 3
    End Enum

    Public Enum GridRowType
        DataRow = 0
        GroupByRow = 1
    End Enum

    Public Enum GroupBySummaryDisplayStyle
        [Default] = 0
        Text = 1
        SummaryCells = 2
        SummaryCellsAlwaysBelowDescription = 3
    End Enum

    Public Enum RowArea
        Cell = 0
        RowSelectorArea = 1
        GroupByRowArea = 2
    End Enum

End Namespace
