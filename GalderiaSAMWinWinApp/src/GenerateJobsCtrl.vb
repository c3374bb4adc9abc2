''' <summary>
''' Collects the settings for generating jobs: a description, a person, a supplier, a progress state
''' and a date. On Load, each combo is filled from a database query run through Main.SW.GetDataDB,
''' and the date is set to the current time. The read-only properties return the controls' current
''' values, so callers see whatever the user selected. AddDescription adds a new description to
''' TBU017 under FLU001 '3' if that exact text is not already there, then reloads the description
''' list.
''' </summary>
Public Class GenerateJobsCtrl

    Public Sub New()
        InitializeComponent()
        Me.Id = "GenerateJobsCtrl"
    End Sub
    Private Sub GenerateJobsCtrl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call loadPersonal()
        Call loadSupplier()
        Call loadState()
        Me.txtDate.Value = DateTime.Now
        Call loadDescriptions()
    End Sub
    Private Sub loadSupplier()
        Dim qry As String
        Dim dtResult As DataTable = Nothing

        ' An Id of 0 lists every supplier with FLU008 '1' and a non-null name; any other Id lists
        ' only that supplier. The label and combo are made visible only when the query succeeds
        ' and returns at least one row.
        If Main.SAMConfig.CurrentSupplier.Id = 0 Then
            qry = String.Format("SELECT KEYID, FLD_OM FROM TAB022 WHERE (NOT FLD_OM IS NULL AND FLU008 = '1')")
        Else
            qry = String.Format("SELECT KEYID, ISNULL(FLD_OM,'') as FLD_OM FROM TAB022 WHERE KEYID = {0}", Main.SAMConfig.CurrentSupplier.Id)
        End If

        If Main.SW.GetDataDB(dtResult, qry, "TAB022", "") Then
            If dtResult.Rows.Count > 0 Then
                With Me.cmbSupplier
                    .DataSource = dtResult
                    .ValueMember = "KEYID"
                    .DisplayMember = "FLD_OM"
                End With
                Me.lblSupplier.Visible = True
                Me.lblSupplier.Text = Main.GetAdminInfo("NAMESUPPLIER", "Leverancier", False)
                Me.cmbSupplier.Visible = True
            End If
        End If
    End Sub
    Private Sub loadState()
        Dim dtResult As DataTable = Nothing
        If Main.SW.GetDataDB(dtResult, "SELECT * FROM TBU043 WHERE TBU043.FLU001 = '1'", "TBU043", "") Then

            ' A state is listed only if no row in the result points to its KEYID through FLU004.
            ' For example, if row B has FLU004 equal to row A's KEYID, A is skipped and B is
            ' added. Each row is compared against every row.
            For Each row1 As DataRow In dtResult.Rows
                Dim jobStateName As Boolean = False
                For Each row2 As DataRow In dtResult.Rows

                    If Not IsDBNull(row2("FLU004")) Then
                        If row2("FLU004") = row1("KEYID") Then
                            jobStateName = True
                            Exit For
                        End If
                    End If
                Next

                If Not jobStateName Then
                    Me.cmbProgressState.Items.Add(New Infragistics.Win.ValueListItem(row1("KEYID"), CStr(row1("FLD_OM"))))
                End If
            Next
        End If
        ' State "1" is set as the default even when the query failed or no item with that value
        ' was added.
        Me.cmbProgressState.Value = "1" 'default state
    End Sub

    Private Sub loadPersonal()
        Dim dtResult As DataTable = Nothing
        If Main.LoadPersonelForComboDataSource(dtResult, 0) Then
            With Me.txtBy
                .DataSource = dtResult
                .ValueMember = "KEYID"
                .DisplayMember = "FLD_OM"
            End With
        End If
        dtResult = Nothing
    End Sub

    Private Sub loadDescriptions()
        Dim dtResult As DataTable = Nothing
        If Main.SW.GetDataDB(dtResult, "SELECT FLD_OM FROM TBU017 WHERE FLU001 = '3' AND NOT FLD_OM IS NULL", "TBU017", "") Then
            With txtDescription
                ' Both members are FLD_OM, so the selected value is the description text itself.
                .ValueMember = "FLD_OM"
                .DisplayMember = "FLD_OM"
                .DataSource = dtResult
            End With
        End If
    End Sub
    Public ReadOnly Property Description() As String
        Get
            Return Me.txtDescription.Text
        End Get
    End Property
    Public ReadOnly Property JobBy() As Integer
        Get
            Return Me.txtBy.Value
        End Get
    End Property
    Public ReadOnly Property JobSupplier() As Integer
        Get
            Return Me.cmbSupplier.Value
        End Get
    End Property
    Public ReadOnly Property JobState() As Integer
        Get
            Return Me.cmbProgressState.Value
        End Get
    End Property
    Public ReadOnly Property JobDate() As DateTime
        Get
            Return Me.txtDate.DateTime
        End Get
    End Property

    Private Sub AddDescription(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddDesc.Click
        Dim sRec As BelmeDex.AldeNor.Library.SWRecord
        Dim errorstring As String = ""
        Dim dtJobDescr As DataRow = Nothing
        ' Single quotes are doubled so the text can sit inside the SQL literal. Placeholder {1}
        ' receives "3", the same FLU001 group that loadDescriptions reads. A returned row means
        ' the text already exists, so nothing is added.
        If Main.SW.GetDataDB(dtJobDescr, String.Format("SELECT KEYID FROM TBU017 WHERE FLU001 = '{1}' AND FLD_OM = '{0}'", Replace(txtDescription.Text, "'", "''"), "3"), "TBU017", "") Then
            MsgBox("Omschrijving bestaat al.")
            Return
        End If
        sRec = Main.SW.GetRecord("TBU017", "")
        ' When Add returns False, nothing is written and no message is shown.
        If sRec.Add Then
            sRec.PutField("FLU001", "3")
            sRec.PutField("FLD_OM", txtDescription.Value)
            If sRec.Save(errorstring) = False Then
                MsgBox(errorstring, MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton1, "Fout bij opslaan")
            Else
                ' Reloading rebinds the combo so the newly saved description appears in the list.
                Call loadDescriptions()
            End If
        End If

    End Sub
End Class
