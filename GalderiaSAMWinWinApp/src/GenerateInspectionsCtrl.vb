' Shows a description list and, when rows are found, a supplier list, and exposes both choices
' through read-only properties. On load the description combo is filled from TBU017 rows with
' FLU001 = '2', then the supplier combo from TAB022. The add-description button checks for an
' existing row with the typed text and saves a new row only if none is found, then reloads the
' list.
Imports Infragistics.Win.UltraWinGrid
Imports BelmeDex.AldeNor.Library

Public Class GenerateInspectionsCtrl
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Id = "GenerateInspectionsCtrl"
    End Sub

    Private Sub GenerateInspectionsCtrl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadDescriptions()
        loadSupplier()
    End Sub

    Private Sub loadSupplier()
        Dim SQL As String

        ' With no current supplier (Id 0), every row with a non-null FLD_OM and FLU008 = '1' is
        ' offered; otherwise only the current supplier's own row is loaded.
        If SAMConfig.CurrentSupplier.Id = 0 Then
            SQL = String.Format("SELECT KEYID, FLD_OM FROM TAB022 WHERE (NOT FLD_OM IS NULL AND FLU008 = '1')")
        Else
            SQL = String.Format("SELECT KEYID, ISNULL(FLD_OM,'') as FLD_OM FROM TAB022 WHERE KEYID = {0}", SAMConfig.CurrentSupplier.Id)
        End If

        Dim dt As DataTable

        ' The label and combo keep their designer state unless the query succeeds and returns at
        ' least one row.
        If SW.GetDataDB(dt, SQL, "TAB022", "") AndAlso dt.Rows.Count > 0 Then
            cmbSupplier.DataSource = dt
            cmbSupplier.ValueMember = "KEYID"
            cmbSupplier.DisplayMember = "FLD_OM"
            lblSupplier.Visible = True
            lblSupplier.Text = GetAdminInfo("NAMESUPPLIER", "Leverancier", False)
            cmbSupplier.Visible = True
        End If
    End Sub

    Public ReadOnly Property Description As String
        Get
            Return txtDescription.Text
        End Get
    End Property

    Public ReadOnly Property Supplier As Integer
        Get
            Return CInt(cmbSupplier.Value)
        End Get
    End Property

    Private Sub loadDescriptions()
        Dim dt As DataTable = Nothing

        If SW.GetDataDB(dt, "SELECT FLD_OM FROM TBU017 WHERE FLU001 = '2' AND NOT FLD_OM IS NULL", "TBU017", "") Then
            txtDescription.ValueMember = "FLD_OM"
            txtDescription.DisplayMember = "FLD_OM"
            txtDescription.DataSource = dt
        End If
    End Sub

    Private Sub AddDescription(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddDesc.Click
        Dim SW As SWRecord, SQL As String
        Dim errorMsg As String = ""
        Dim dr As DataRow = Nothing

        SQL = "SELECT KEYID FROM TBU017 WHERE FLU001 = '2' AND FLD_OM = '{0}'"

        ' Single quotes are doubled so the typed text stays inside the SQL literal; a true result
        ' is treated as an existing description, and nothing is added.
        If Main.SW.GetDataDB(dr, String.Format(SQL, Replace(txtDescription.Text, "'", "''")), "TBU017", "") Then
            MsgBox("Omschrijving bestaat al.")
            Exit Sub
        End If

        SW = Main.SW.GetRecord("TBU017", "")

        If SW.Add Then
            SW.PutField("FLU001", "2")
            SW.PutField("FLD_OM", txtDescription.Value)
            If SW.Save(errorMsg) = False Then
                MsgBox(errorMsg, MsgBoxStyle.Critical, "Fout bij opslaan")
            Else
                ' Rebinding the combo makes the newly saved description selectable.
                loadDescriptions()
            End If
        End If
    End Sub
End Class
