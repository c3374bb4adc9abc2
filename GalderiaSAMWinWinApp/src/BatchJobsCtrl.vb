' Provides the inputs for the batch job list: a state combo, a person combo and a date, read
' through read-only properties. On load it fills the person combo from
' Main.LoadPersonelForComboDataSource. It fills the state combo from TBU043 rows where FLU001 is
' '1', then preselects state "4".
Partial Public Class BatchJobsCtrl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Id = "GenerateJobsCtrl"
    End Sub

    Private Sub BatchJobsCtrl_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Load personel combo
        loadPersonal()

        Dim dt As DataTable = Nothing
        ' Only rows whose KEYID appears in no row's FLU004 are offered. For example, if row A has
        ' KEYID 3 and row B has KEYID 4 with FLU004 3, only B is listed. Every row is compared
        ' with every other row.
        If SW.GetDataDB(dt, "SELECT * FROM TBU043 WHERE TBU043.FLU001 = '1'", "TBU043", "") Then

            For Each dr As DataRow In dt.Rows
                Dim found As Boolean = False
                For Each dr2 As DataRow In dt.Rows
                    If Not IsDBNull(dr2.Item("FLU004")) Then
                        If dr2.Item("FLU004") = dr.Item("KEYID") Then
                            found = True
                            Exit For
                        End If
                    End If
                Next

                If Not found Then
                    cmbProgressState.Items.Add(New Infragistics.Win.ValueListItem(dr.Item("KEYID"), dr.Item("FLD_OM")))
                End If
            Next
        End If
        cmbProgressState.Value = "4"
    End Sub


    ''' <summary>
    ''' The combo value is converted to Integer. BatchJobForm treats 0 or less as no state chosen.
    ''' </summary>
    Public ReadOnly Property ProgressState As Integer
        Get
            Return cmbProgressState.Value
        End Get
    End Property

    Public ReadOnly Property JobBy As Integer
        Get
            Return txtBy.Value
        End Get
    End Property

    Public ReadOnly Property JobDate As Date
        Get
            Return txtDate.DateTime
        End Get
    End Property

    Private Sub loadPersonal(Optional ByVal currentId As Integer = 0)
        Dim dt As DataTable = Nothing
        If Main.LoadPersonelForComboDataSource(dt, currentId) Then
            txtBy.DataSource = dt
            txtBy.ValueMember = "KEYID"
            txtBy.DisplayMember = "FLD_OM"
        End If
        dt = Nothing
    End Sub

    Private Sub UltraLabel1_Click(sender As Object, e As EventArgs) Handles UltraLabel1.Click

    End Sub
End Class
