' Shows one object's energy rows in a list grid. LoadData stores the key and calls LoadGrid.
' LoadGrid puts that key into a query on the view, loads the result into ListCtrl1, and hides the
' ObjectId column.
Partial Public Class ObjectEnergyCtrl


#Region "Attributes / properties "

    Private combosLoaded As Integer
    Private containersLoaded As Integer
    Private _controls As New Collection
    Private dataIsLoading As Boolean
    Private _objectKey As Long
    Private _key As Long
    Private _buttons As New Collection


#End Region

#Region "Methods"

    ''' <summary>
    ''' Laad data in de grid.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadGrid(Optional ByVal currentKey As Integer = 0)

        ' query = Data.tables & filters
        Dim sql As String = "SELECT * FROM vwQRU079_22 WHERE ObjectId = {0}"
        ' The key is formatted straight into the SQL text. For key 42 the filter reads "ObjectId =
        ' 42".
        Me.ListCtrl1.LoadList(String.Format(sql, _objectKey, ""), "XTAB050")

        ' Key kolom verbergen.
        Dim dsp As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.ListCtrl1.UltraGrid1.DisplayLayout.Bands(0)

        ' Width 0 hides the key column. Any exception here, such as a missing column, is swallowed
        ' so the grid still shows.
        Try
            dsp.Columns.Item("ObjectId").Width = 0
        Catch ex As Exception
        End Try

        dsp = Nothing

    End Sub

#End Region

#Region "Event handlers"

#Region "Generic"

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim oldCursor = Me.Cursor
        Me.Cursor = oldCursor

    End Sub

    Public Sub LoadData(ByVal objectKey As String)

        ' CLng throws on text that is not numeric, before the grid is touched.
        _objectKey = CLng(objectKey)
        ' Nothing given for an Integer parameter arrives as 0.
        LoadGrid(Nothing)

        ' Invisible button
        Me.btnNew.Visible = False

    End Sub



#End Region

#End Region

End Class
