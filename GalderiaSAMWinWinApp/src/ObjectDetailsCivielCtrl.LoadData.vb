' Part of a Windows Forms user control that shows one civil object and its components, images and
' location fields. It can also prepare the control for a new object or for a copy of an existing
' one. LoadData first resets the shared state: the control collections, the edit and add flags,
' the copy key, the buttons and the explorer bar groups. It then either clears every field for
' input, or reads three result sets by numeric key and fills the fields read-only. A copy keeps
' the loaded values but switches to edit and add mode, with no images and no component groups.
Imports System.Data.SqlClient
Imports System.Globalization

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc

Imports BelmeDex.Shared.Library

Imports Galderia.SAM.Objects.Document
Imports Galderia.SAM.Objects.Object
Imports Galderia.SAM.Utils
Imports Galderia.SAM.Win.WinApp.Form1

Partial Public Class ObjectDetailsCivielCtrl
    Inherits System.Windows.Forms.UserControl

    Private WithEvents uploadDocuments As Document

    Public Event DataChanged As DataChangedEventHandler

#Region "Custom properties"

    Public ReadOnly Property IsEditMode() As Boolean
        Get
            ' Only reflects the flag; LoadData always resets it to False at the start of each
            ' load.
            Return Me.editMode
        End Get
    End Property

    Public ReadOnly Property IsAddMode() As Boolean
        Get
            ' True after LoadData for an empty key or for a copy; False after a normal load.
            Return Me._addMode
        End Get
    End Property

#End Region

#Region "Methods used in other Forms"

    ''' <summary>
    ''' Load the control with data to show or to fill the controls as 'add new...' 
    ''' </summary>
    ''' <param name="key">If <c>key.length = 0</c> then initialize controls for add new object. Otherwise load controls with data found for this key.</param>
    ''' <remarks></remarks>
    Public Sub LoadData(ByVal key As String, Optional ByVal copy As Boolean = False)

        ' Holds the object table first and is later reused for the component table that
        ' createGroups receives.
        Dim table As DataTable = Nothing
        Dim lblTitle As New Infragistics.Win.Misc.UltraLabel
        Dim row As DataRow = Nothing
        Dim waitCursor As New WaitCursor(Me)

        ' Runs from before the reset until the end of the method and is stopped but not read here.
        Dim stopwatch As Stopwatch 'Gebruikt voor debug timing
        stopwatch = New Stopwatch()
        stopwatch.Start()

        ' When copy is True but key is empty, _copyKey ends up empty as well and the add-new
        ' branch runs, so the copy settings are never applied.
        If copy Then
            _copyKey = key
        Else
            _copyKey = ""
        End If

            _key = key
            ' initialize 
            Me.listControls = New Collection
            Me.listDocumentAddControls = New Collection
            Me.listComponentAddDeleteControls = New Collection
            Me.editMode = False
            Me._addMode = False

            ' editMode was just set to False, so this always shows "Wijzigen" at this point.
            Me.btnChange.Text = If(Me.editMode, "Gereed", "Wijzigen")
            Me.btnSave.Visible = False
            ' The three buttons depend on cached rights for the same code; the add-new and copy
            ' paths below change some of them again.
            Me.btnChange.Visible = HasWinAuthorizationFromCache(RECHTEN.WIJZIGEN, "FRA033")
            Me.btnAddDocuments.Visible = HasWinAuthorizationFromCache(RECHTEN.Opslaan, "FRA033")
            Me.btnAddImage.Visible = HasWinAuthorizationFromCache(RECHTEN.Opslaan, "FRA033")
            'Time-out error door binary TAB044 - TBU015
            Me.btnAddImage.Enabled = False

            ' Groups past the third are removed, so repeated loads start from the same three
            ' groups that the code below addresses by index 0 to 2.
            While Me.ebPassPort.Groups.Count > 3
                Me.ebPassPort.Groups.RemoveAt(Me.ebPassPort.Groups.Count - 1)
            End While

            ' Default heading; a successful load replaces it with the VZ column of the object row.
            Me.ebPassPort.Groups(0).Text = "Voorziening"

            ' If key is empty, initialize controls for adding new object
            If key.Length = 0 Then 'Deze wordt nu niet aangeroepen.

                ' Init controls for add new object 
                Me.dataIsLoading = True
                ' Add mode is set while dataIsLoading is True, so every field below is cleared and
                ' unlocked as one step.
                Me._addMode = True 'Let op, editmode wordt uitgezet in ChangeEditMode()

                ' Each field is cleared to DBNull rather than an empty string and made editable
                ' for input.
                Me.txtKey.Value = DBNull.Value
                Me.txtKey.ReadOnly = False
                Me.txtDescription.Value = DBNull.Value
                Me.txtDescription.ReadOnly = False
                Me.txtHuisnr.Value = DBNull.Value
                Me.txtHuisnr.ReadOnly = False
                Me.txtBouwjaar.Value = DBNull.Value
                Me.txtBouwjaar.ReadOnly = False
                Me.txtPostcode.Value = DBNull.Value
                Me.txtPostcode.ReadOnly = False
                Me.txtRemarks.Value = DBNull.Value
                Me.txtRemarks.ReadOnly = False
                Me.txtGPSX.Value = DBNull.Value
                Me.txtGPSX.ReadOnly = False
                Me.txtGPSY.Value = DBNull.Value
                Me.txtGPSY.ReadOnly = False
                Me.txtGPSZ.Value = DBNull.Value
                Me.txtGPSZ.ReadOnly = False

                Me.cmbObjectType.Value = DBNull.Value
                Me.cmbObjectType.ReadOnly = False
                Me.cmbGemeente.Value = DBNull.Value
                Me.cmbGemeente.ReadOnly = False
                ' Each lookup has its own add button, shown only with the TOEVOEGEN right for its
                ' own code.
                Me.btnAddGemeente.Visible = HasWinAuthorizationFromCache(RECHTEN.TOEVOEGEN, "FRA023")
                Me.cmbWijk.Value = DBNull.Value
                Me.cmbWijk.ReadOnly = False
                Me.btnAddWijk.Visible = HasWinAuthorizationFromCache(RECHTEN.TOEVOEGEN, "FRA009")
                Me.cmbStraat.Value = DBNull.Value
                Me.cmbStraat.ReadOnly = False
                Me.btnAddStraat.Visible = HasWinAuthorizationFromCache(RECHTEN.TOEVOEGEN, "FRA008")
                Me.cmbObjectSoort.Value = DBNull.Value
                Me.cmbObjectSoort.ReadOnly = False

                ' Save replaces Change, and document, map and copy actions stay off until an
                ' object exists.
                Me.btnSave.Visible = True
                Me.btnChange.Visible = False
                Me.btnAddDocuments.Visible = False
                Me.btnMaps.Visible = False
                Me.btnCopy.Enabled = False

                Me.UltraPictureBox1.Image = Nothing

                ' In add mode the drop-down buttons are always drawn; a normal load sets them to
                ' Never so the read-only combos look like plain text.
                Me.cmbObjectType.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
                Me.cmbGemeente.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
                Me.cmbWijk.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
                Me.cmbStraat.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always

                Me.cmbObjectType.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
                Me.cmbObjectSoort.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always

                ' Only group 1 is opened for a new object; the loaded path collapses groups 1 and
                ' 2.
                Me.ebPassPort.Groups(1).Expanded = True

                Me.btnPrint.Visible = False
                Me.btnToPDF.Visible = False

                Me.dataIsLoading = False

                MapControl1.Visible = False

            Else
                ' load with data of key
                Dim dsObject As DataSet = Nothing
                ' arrSql and arrTables are parallel lists: the query at index i fills the table
                ' named at index i, in the order TAB033, TAB034, TBU013.
                Dim arrSql As New ArrayList
                Dim arrTables As New ArrayList
                Dim sql As String
                Dim sqlDocuments As String
                Dim sqlComponents As String

                ' Comps 
                sqlComponents = "SELECT DISTINCT ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) AS Soort, " & _
                                "TBU001.FLU007 " & _
                                "FROM TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 " & _
                                    "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " & _
                                    "LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " & _
                                    "LEFT OUTER JOIN TBU026 As T26_1 ON (TAB034.FLU008 = T26_1.KEYID) " & _
                                    "LEFT OUTER JOIN TBU026 As T26_2 ON (TBU001.FLU012 = T26_2.KEYID) " & _
                                    "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " & _
                                    "LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " & _
                                    "LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " & _
                                "WHERE (TBU001.FLU006 = '2' AND TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) " & _
                                "ORDER BY TBU001.FLU007 ASC"
                ' Add for images
                sqlDocuments = "SELECT TBU013.FLU001 AS DocumentId, TBU012.FLU002 as fileName, TBU013.KEYID as Id " & _
                               "FROM TBU013 LEFT OUTER JOIN TBU012 ON TBU013.FLU001 = TBU012.KEYID " & _
                               "WHERE TBU012.FLU001 = '1' AND TBU013.FLU003 = {0} " & _
                               "ORDER BY TBU013.FLU002 DESC, TBU013.KEYID ASC"

                ' The object row is always kept by the right join; VZ falls back to 'ONBEKEND'
                ' when no TAB002 row matches. Each {0} in the three queries receives the same
                ' numeric key.
                sql = "SELECT ISNULL(TAB002.FLD_OM,'ONBEKEND') AS VZ, TAB033.* " & _
                      "FROM TAB002 RIGHT JOIN TAB033 ON TAB002.KEYID = TAB033.FLD006 " & _
                      "WHERE TAB033.KEYID = {0}"

                ' Only a numeric key is placed in the queries
                Dim keyId As Long
                ' TryParse leaves keyId at 0 when the key is not a whole number, so "A12" queries
                ' KEYID = 0 and normally finds no object row.
                Long.TryParse(key, keyId)
                ' Invariant formatting yields only digits and an optional leading minus,
                ' independent of the user's regional settings.
                Dim safeKey As String = keyId.ToString(CultureInfo.InvariantCulture)

                arrSql.Add(String.Format(sql, safeKey))
                arrTables.Add("TAB033")

                arrSql.Add(String.Format(sqlComponents, safeKey))
                arrTables.Add("TAB034")

                arrSql.Add(String.Format(sqlDocuments, safeKey))
                arrTables.Add("TBU013")

                ' The three queries run together; when the call returns False, nothing below runs
                ' and the controls keep the reset state from the top of the method.
                If Main.SW.GetDataDB(dsObject, CType(arrSql.ToArray(GetType(System.String)), String()), CType(arrTables.ToArray(GetType(System.String)), String())) Then

                    Dim tableDocuments As DataTable

                    ' Each table is removed from dsObject after being taken, so it stands on its
                    ' own and no longer belongs to that DataSet.
                    table = dsObject.Tables("TAB033")
                    table.TableName = "TAB033"
                    dsObject.Tables.Remove("TAB033")

                    ' Exactly one object row is required; with zero rows the control keeps its
                    ' reset state, apart from the resize at the end.
                    If table.Rows.Count = 1 Then
                        row = table.Rows(0)

                        ' The document rows are used only to load the images on a normal load.
                        tableDocuments = dsObject.Tables("TBU013")
                        tableDocuments.TableName = "TBU013"
                        dsObject.Tables.Remove("TBU013")

                        ' Tree (pomp is hier plan/fact. In plaats van fisieke data.)
                        table = dsObject.Tables("TAB034")
                        ' row was taken from the object table before this switch, so it stays
                        ' valid while table now holds the components.
                        table.TableName = "TAB034"
                        dsObject.Tables.Remove("TAB034")

                        ' Set while the fields are filled and cleared once the group heading is
                        ' set.
                        Me.dataIsLoading = True
                        'OBJECT GEGEVENS 
                        Me.txtKey.Value = row.Item("FLD_ID")
                        Me.txtKey.ReadOnly = True
                        Me.txtDescription.Value = row.Item("FLD_OM")
                        Me.txtDescription.ReadOnly = True
                        Me.txtHuisnr.Value = row.Item("FLU001")
                        Me.txtHuisnr.ReadOnly = True
                        Me.txtBouwjaar.Value = row.Item("FLD013")
                        Me.txtBouwjaar.ReadOnly = True
                        Me.txtPostcode.Value = row.Item("FLU006")
                        Me.txtPostcode.ReadOnly = True

                        Me.cmbObjectType.Value = row.Item("FLD005")
                        Me.cmbObjectType.ReadOnly = True
                        Me.cmbGemeente.Value = row.Item("FLD001")
                        Me.cmbGemeente.ReadOnly = True
                        Me.btnAddGemeente.Visible = False
                        Me.cmbWijk.Value = row.Item("FLD002")
                        Me.cmbWijk.ReadOnly = True
                        Me.btnAddWijk.Visible = False
                        Me.cmbStraat.Value = row.Item("FLD003")
                        Me.cmbStraat.ReadOnly = True
                        Me.btnAddStraat.Visible = False
                        Me.cmbObjectSoort.Value = row.Item("FLD006")
                        Me.cmbObjectSoort.ReadOnly = True
                        ' ToString turns DBNull into an empty string, and bare LF becomes CRLF so
                        ' stored "a" LF "b" shows as two lines in the editor.
                        Me.txtRemarks.Value = row.Item("FLD014").ToString.Replace(vbLf, vbCrLf)
                        Me.txtRemarks.ReadOnly = True
                        Me.txtGPSX.Value = row.Item("FLU003")
                        Me.txtGPSX.ReadOnly = True
                        Me.txtGPSY.Value = row.Item("FLU004")
                        Me.txtGPSY.ReadOnly = True
                        Me.txtGPSZ.Value = row.Item("FLU005")
                        Me.txtGPSZ.ReadOnly = True

                        Me.MapControl1.Visible = False

                        Me.cmbObjectType.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
                        Me.cmbGemeente.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
                        Me.cmbWijk.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
                        Me.cmbStraat.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never

                        Me.cmbObjectType.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
                        Me.cmbObjectSoort.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never

                        ' Both detail groups start collapsed for a loaded object.
                        Me.ebPassPort.Groups(1).Expanded = False
                        Me.ebPassPort.Groups(2).Expanded = False

                        '09-10-2012 -- Time-out error door binary TAB044 - TBU015

                        Select Case _copyKey
                            ' A copy skips images entirely, so btnAddImage stays disabled and the
                            ' picture is not loaded.
                            Case Is = "" 'Dit is normaal laden. Geen copykey
                                Me.btnAddImage.Enabled = True
                                LoadImage(0, tableDocuments) 'Images worden geladen bij init.
                        End Select

                        ' The ISNULL in the object query means VZ is never null here, so CStr
                        ' always gets a string.
                        Me.ebPassPort.Groups(0).Text = CStr(row.Item("VZ"))

                        Me.dataIsLoading = False

                        ' Set controls for edit mode
                        Select Case _copyKey
                            Case Is = ""
                                ' The counter is reset before createGroups builds groups from the
                                ' component rows, so numbering starts fresh on each load.
                                Me.containerCount = 0
                                createGroups(table)
                                Me.btnPrint.Visible = True
                                Me.btnToPDF.Visible = True
                                Me.btnMaps.Visible = False
                                Me.btnShowStreetView.Visible = True
                                Me.btnViewMap.Visible = True
                                Me.btnCopy.Enabled = True
                            Case Else
                                ' The copy keeps every other value but clears key and description
                                ' so they must be entered again. ChangeEditMode runs while
                                ' _addMode is still False, and no component groups are created.
                                Me.txtKey.Text = ""
                                Me.txtDescription.Text = ""
                                ChangeEditMode() ' Set editmode on, to add copy.
                                Me.btnChange.Visible = False ' So you cant edit until it is saved/loaded.
                                Me.btnSave.Visible = True
                                Me.btnSave.BringToFront()
                                Me.btnViewMap.Visible = False
                                Me.btnShowStreetView.Visible = False
                                Me.btnPrint.Visible = False
                                Me.btnToPDF.Visible = False
                                Me._addMode = True
                        End Select
                    End If
                End If

            End If

            
            ' Resize
            Me.UltraExplorerBarContainerControl1.Size = New Drawing.Size(Me.UltraExplorerBarContainerControl1.Size.Width, Me.cmbObjectType.Location.Y + Me.cmbObjectType.Size.Height + 4)
            ' Each container's height ends 4 pixels below a reference control; with MapControl1 at
            ' Y = 200 and 150 high, the height becomes 354. This runs on every path, including a
            ' failed load.
            Me.UltraExplorerBarContainerControl2.Size = New Drawing.Size(Me.UltraExplorerBarContainerControl2.Size.Width, Me.MapControl1.Location.Y + Me.MapControl1.Size.Height + 4)

            stopwatch.Stop()
        End Sub

#End Region
End Class
