' Stand-in for the Infragistics UltraDataSource (Infragistics.Win.UltraWinDataSource), not available
' here: columns and rows kept in a DataTable, which grids and combos bind through IListSource.
Namespace Infragistics.Win.UltraWinDataSource

    Public Class UltraDataSource
        Inherits Component
        Implements ISupportInitialize, IListSource

        Private ReadOnly _table As New DataTable("Band 0")
        Private ReadOnly _band As UltraDataBand
        Private ReadOnly _rows As UltraDataRowsCollection

        Public Sub New()
            _band = New UltraDataBand(_table)
            _rows = New UltraDataRowsCollection(_table)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public ReadOnly Property Band As UltraDataBand
            Get
                Return _band
            End Get
        End Property

        Public ReadOnly Property Rows As UltraDataRowsCollection
            Get
                Return _rows
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property ContainsListCollection As Boolean Implements IListSource.ContainsListCollection
            Get
                Return False
            End Get
        End Property

        Public Function GetList() As IList Implements IListSource.GetList
            Return _table.DefaultView
        End Function
    End Class

    Public Class UltraDataBand
        Private ReadOnly _columns As UltraDataColumnsCollection

        Friend Sub New(table As DataTable)
            _columns = New UltraDataColumnsCollection(table)
        End Sub

        Public ReadOnly Property Columns As UltraDataColumnsCollection
            Get
                Return _columns
            End Get
        End Property
    End Class

    Public Class UltraDataColumnsCollection
        Private ReadOnly _table As DataTable

        Friend Sub New(table As DataTable)
            _table = table
        End Sub

        Public Sub Add(key As String, dataType As Type)
            _table.Columns.Add(key, dataType)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _table.Columns.Count
            End Get
        End Property
    End Class

    Public Class UltraDataRowsCollection
        Private ReadOnly _table As DataTable

        Friend Sub New(table As DataTable)
            _table = table
        End Sub

        Public Function Add() As UltraDataRow
            Dim r = _table.NewRow()
            _table.Rows.Add(r)
            Return New UltraDataRow(r)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _table.Rows.Count
            End Get
        End Property
    End Class

    Public Class UltraDataRow
        Private ReadOnly _row As DataRow

        Friend Sub New(row As DataRow)
            _row = row
        End Sub

        Default Public Property Item(key As String) As Object
            Get
                Return _row(key)
            End Get
            Set(value As Object)
                _row(key) = If(value, DBNull.Value)
            End Set
        End Property
    End Class

End Namespace
