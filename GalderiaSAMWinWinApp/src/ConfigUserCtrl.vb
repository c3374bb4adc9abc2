Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions

Public Class ConfigUserCtrl

    ''' <summary>
    ''' Kept True while code fills controls, so AuthorizationChanged ignores the CheckedChanged
    ''' events this causes instead of saving them as user edits.
    ''' </summary>
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Key of the user shown in the editor; 0 means no user is selected, and it is the value
    ''' loadAuthorizations and btnSave_Click work on.
    ''' </summary>
    Private _key As Long
    ''' <summary>
    ''' Type column of the loaded user; it must be set before the authorization loaders run, because
    ''' SAMAuthorization.load picks its fallback query from it.
    ''' </summary>
    Private _userType As Integer

    ''' <summary>
    ''' Links one checkbox to one Authorization flag and to the SAMAuthorization shared by its
    ''' group, so AuthorizationChanged can find both from the sender's Tag.
    ''' </summary>
    Private Class TagAuthorization
        Public Property item As Authorization
        Public Property auth As SAMAuthorization

        ''' <summary>
        ''' The handler is detached while Checked is set from auth.has(item), so filling in the
        ''' starting value never reaches AuthorizationChanged and never writes to the database.
        ''' </summary>
        Sub New(item As Authorization, ByRef auth As SAMAuthorization, ByRef control As Infragistics.Win.UltraWinEditors.UltraCheckEditor, del As EventHandler)
            RemoveHandler control.CheckedChanged, del
            control.Checked = auth.has(item)
            AddHandler control.CheckedChanged, del
            Me.item = item
            Me.auth = auth
        End Sub
    End Class

    ''' <summary>
    ''' Holds the granted and denied flag masks for one user and one form code; construction loads
    ''' them, and every grant or deny writes them back and reloads them.
    ''' </summary>
    Private Class SAMAuthorization
        Public Property id As Integer
        Public Property user As Integer
        Public Property userType As Integer
        Public Property form As String
        ''' <summary>
        ''' Granted and Denied are combined Authorization flags; a flag can be set in both, and
        ''' has() then treats it as denied.
        ''' </summary>
        Public Property granted As Integer
        Public Property denied As Integer

        ''' <summary>
        ''' The fields are assigned before load() because its queries are built from user, form and
        ''' userType.
        ''' </summary>
        Sub New(user As Integer, form As String, userType As Integer)
            Me.user = user
            Me.userType = userType
            Me.form = form
            load()
        End Sub

        Friend Sub setAuth(auth As Authorization, value As Boolean)
            If value = True Then
                grant(auth)
            Else
                deny(auth)
            End If
        End Sub

        ''' <summary>
        ''' Sets the flag in granted, clears it from denied, then saves. The presence tests keep the
        ''' plus and minus arithmetic from carrying into other bits: granting flag 2 twice on
        ''' granted = 5 gives 7 both times, not 9.
        ''' </summary>
        Friend Sub grant(auth As Authorization)
            If granted.BitWiseAnd(auth) = False Then granted += auth
            If denied.BitWiseAnd(auth) Then
                denied -= auth
            End If
            save()
        End Sub

        ''' <summary>
        ''' The mirror of grant: clears the flag from granted, adds it to denied if it is absent,
        ''' then saves, so repeated denies leave the masks unchanged.
        ''' </summary>
        Friend Sub deny(auth As Authorization)
            If granted.BitWiseAnd(auth) Then granted -= auth
            If denied.BitWiseAnd(auth) = False Then
                denied += auth
            End If
            save()
        End Sub

        ''' <summary>
        ''' Denied wins over granted. With granted = 6 and denied = 4, has(4) is False and has(2) is
        ''' True, and a flag in neither mask is False.
        ''' </summary>
        Friend Function has(auth As Authorization) As Boolean
            If denied.BitWiseAnd(auth) Then Return False
            If granted.BitWiseAnd(auth) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Updates the existing Authorizations row when id is known, otherwise inserts a new one
        ''' for the current organisation with Application 1. Only a successful write is followed by
        ''' a log insert and a reload.
        ''' </summary>
        Friend Sub save()
            Dim sql As String
            Dim sqlBuilder As New SQLBuilder
            If id > 0 Then
                sqlBuilder.SQLType = SQLBuilder.SQLTypes.Update
                sqlBuilder.Table = "Authorizations"
                sqlBuilder.AddFilter("[key] = " & id)
                sqlBuilder.AddFieldValue("Granted", granted)
                sqlBuilder.AddFieldValue("Denied", denied)
            Else
                sqlBuilder.SQLType = SQLBuilder.SQLTypes.Insert
                sqlBuilder.Table = "Authorizations"
                sqlBuilder.AddFieldValue("[form]", form)
                sqlBuilder.AddFieldValue("[admin]", Main.SAMConfig.CurrentOrganisation.Id)
                sqlBuilder.AddFieldValue("[UserRole]", user)
                sqlBuilder.AddFieldValue("[Application]", 1)
                sqlBuilder.AddFieldValue("Granted", granted)
                sqlBuilder.AddFieldValue("Denied", denied)
            End If
            sql = sqlBuilder.SQL
            ' After a successful write, the same builder is reused to insert a log line into
            ' TBU047 holding the user, form and both masks.
            If Main.SW.ExecuteDB(sql, False) Then
                sqlBuilder.SQLType = SQLBuilder.SQLTypes.Insert
                sqlBuilder.Table = "TBU047"
                sqlBuilder.AddFieldValue("FLD_OM", String.Format("Auth changed User: {3}  Form: {0} granted: {1} -- denied: {2}", form, granted, denied, user))
                sqlBuilder.AddFieldValue("FLU002", Main.SAMConfig.CurrentUser.Description)
                sqlBuilder.AddFieldValue("FLU001", Now)
                sqlBuilder.AddFieldValue("FLU004", "99")
                sqlBuilder.AddFieldValue("FLD_AD", Main.SAMConfig.CurrentOrganisation.Id)
                sql = sqlBuilder.SQL
                Main.SW.ExecuteDB(sql, False)
                ' Reloading picks up the key of a newly inserted row, so the next save updates
                ' that row instead of inserting again. It also refreshes granted from the database
                ' function.
                load()
            End If
        End Sub

        ''' <summary>
        ''' Looks for this user's form-level row, meaning subform, field and action are all null.
        ''' Granted comes from dbo.getFormAuthorization rather than from the stored column, and
        ''' Denied comes straight from the row.
        ''' </summary>
        Friend Sub load()
            Dim sql As String
            Dim errorMSg As String = ""
            Dim dr As DataRow = Nothing
            sql = "Select TOP 1 [Key], dbo.getFormAuthorization(1, {1}, {0}, '{2}') as Granted, Denied FROM Authorizations WHERE Admin = {0} and UserRole = {1} and application = 1 and Form = '{2}' and subform is NULL and [field] is null and [action] is null"
            sql = String.Format(sql, Main.SAMConfig.CurrentOrganisation.Id, user, form)
            If Main.SW.GetDataDB(dr, sql, "xxxx", errorMSg) Then
                id = dr.Item("key")
                granted = dr.Item("Granted")
                denied = dr.Item("Denied")
            Else
                ' With no row, id is 0 so the next save inserts. The starting granted value then
                ' depends on userType.
                id = 0
                If userType = 1 Then
                    sql = "SELECT dbo.getFormAuthorization(1, {1}, {0}, '{2}') as Granted"
                    sql = String.Format(sql, Main.SAMConfig.CurrentOrganisation.Id, user, form)
                Else
                    ' For any userType other than 1, granted is copied from the same form-level
                    ' row stored under UserRole 27.
                    sql = "Select TOP 1 Granted FROM Authorizations WHERE Admin = {0} and UserRole = {1} and application = 1 and Form = '{2}' and subform is NULL and [field] is null and [action] is null"
                    sql = String.Format(sql, Main.SAMConfig.CurrentOrganisation.Id, 27, form)
                End If
                ' If this query also returns nothing, granted and denied keep their earlier
                ' values, which are 0 on a new instance.
                If Main.SW.GetDataDB(dr, sql, "xxxx", errorMSg) Then
                    granted = dr.Item("Granted")
                    denied = 0
                End If
            End If
        End Sub
    End Class

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Resets the editor to an empty state with dataIsLoading set. It then collapses the first two
    ''' groups and fills the list, selecting userId when it is above 0.
    ''' </summary>
    Public Sub LoadData(Optional userId As Integer = 0)

        dataIsLoading = True
        Me.txtName.Value = DBNull.Value
        Me.txtDescription.Value = DBNull.Value
        Me.txtPassword.Value = DBNull.Value
        dataIsLoading = False
        UltraExplorerBar1.Groups(0).Expanded = False
        UltraExplorerBar1.Groups(1).Expanded = False
        loadGrid(userId)
        btnNew.Visible = False
    End Sub

    Private Sub loadGrid(Optional ByVal currentKey As Integer = 0)
        ' Subquery of the roles that hold an organisation-wide grant (Granted > 0 with every scope
        ' column null) in the current organisation.
        Dim sql1 As String = String.Format("select UserRole from Authorizations where [Application] = 1 And Granted > 0 And [Admin] = {0} And [Form] Is NULL And [Query] Is NULL And [SignalQuery] Is NULL And [Filter] Is NULL And [Document] Is NULL And [MergeAdmin] Is NULL And [KeyId] Is NULL", Main.SAMConfig.CurrentOrganisation.Id)
        ' Lists only users whose key is among those roles, leaving out a fixed set of keys and
        ' members of several fixed groups. Only the {1} placeholder is used, and it takes the
        ' subquery.
        Dim sql As String = String.Format("SELECT Users.[Key], Users.Name, Users.Description, Users.[Type] FROM Users WHERE not users.[key] in (28,37,86,97,139,140,2,27,360) and dbo.IsMemberOf(users.[key], 28)=0 and dbo.IsMemberOf(users.[key], 37)=0 and dbo.IsMemberOf(users.[key], 86)=0 and dbo.IsMemberOf(users.[key], 97)=0 and dbo.IsMemberOf(users.[key], 139)=0 and dbo.IsMemberOf(users.[key], 140)=0 and Users.[key] in ({1})", Main.SAMConfig.CurrentOrganisation.Id, sql1)
        ListDescription.LoadList(sql, "xxx")
        With ListDescription.UltraGrid1.DisplayLayout.Bands(0)
            ' If a column is missing, the exception ends the layout changes at that point and the
            ' grid stays usable.
            Try
                .Columns("Description").Width = 400
                .Columns("Name").Width = 150
                .Columns("Name").Header.Caption = "Naam"
                .Columns("Type").Hidden = True
                .Columns("Description").Header.Caption = "Omschrijving"
            Catch ex As Exception
            End Try
        End With

        ' A key above 0 reselects that row and reloads its values, which is how btnSave_Click
        ' keeps the same user in view after saving.
        If currentKey > 0 Then
            ListDescription.GotoKeyID(currentKey)
            loadValues(currentKey)
        End If

    End Sub

    ''' <summary>
    ''' Fills the editor for one user, with dataIsLoading held True throughout so that checkbox
    ''' assignments are not saved.
    ''' </summary>
    Private Sub loadValues(ByVal key As Integer)
        Dim sql As String
        Dim errmsg As String = ""


        Dim dr As DataRow = Nothing
        dataIsLoading = True
        _key = key
        ' Key 0 clears and enables the text fields and hides all six authorization groups.
        If key = 0 Then
            Me.txtName.Value = DBNull.Value
            txtName.Enabled = True
            Me.txtDescription.Value = DBNull.Value
            txtDescription.Enabled = True
            Me.btnDelete.Enabled = False
            chkIsMemberOfConfiguration.Checked = False
            UltraExplorerBar1.Groups(2).Visible = False
            UltraExplorerBar1.Groups(3).Visible = False
            UltraExplorerBar1.Groups(4).Visible = False
            UltraExplorerBar1.Groups(5).Visible = False
            UltraExplorerBar1.Groups(6).Visible = False
            UltraExplorerBar1.Groups(7).Visible = False
        Else
            sql = "SELECT TOP 1 Users.* FROM Users WHERE Users.[Key] = {0}"
            If Main.SW.GetDataDB(dr, String.Format(sql, key), "xxxx", errmsg) Then
                ' Each text box Tag holds the name of the Users column it shows, and btnSave_Click
                ' writes txtDescription back through that same Tag.
                Me.txtName.Value = dr.Item(txtName.Tag)
                txtName.Enabled = False
                Me.txtDescription.Value = dr.Item(txtDescription.Tag)
                Me.txtDescription.NullText = "Geef omschrijving"
                ' Description editing, the password label and the password box are only enabled or
                ' shown for Type 1 users.
                Me.txtDescription.Enabled = (dr.Item("Type") = 1)
                txtPassword.PasswordChar = "*"c
                Me.txtPassword.Value = dr.Item(txtPassword.Tag)
                txtPassword.ReadOnly = True
                lblPassword.Visible = dr.Item("Type") = 1
                txtPassword.Visible = dr.Item("Type") = 1
                ' Set before the loaders below, since each of them creates a SAMAuthorization from
                ' _key and _userType.
                _userType = dr.Item("Type")
                chkIsMemberOfConfiguration.Checked = Main.IsMemberOf("Configuration", key)
                loadPassportAuthorization()
                loadDocumentAuthorization()
                loadInspectionAuthorization()
                loadTicketAuthorization()
                loadMJOPAuthorization()
                loadJobAuthorization()
                Me.btnDelete.Enabled = True
            End If
        End If
        ' The first two groups are expanded on every call, including the key 0 path and the case
        ' where no Users row is found.
        If Not UltraExplorerBar1.Groups(0).Expanded Then
            UltraExplorerBar1.Groups(0).Expanded = True
        End If
        If Not UltraExplorerBar1.Groups(1).Expanded Then
            UltraExplorerBar1.Groups(1).Expanded = True
        End If
        dataIsLoading = False
    End Sub

    Private Sub ListCtrl1_RowClicked(sender As Object, e As ListCtrl.RowClickedEventArgs) Handles ListDescription.RowClicked
        loadValues(e.Key)
    End Sub

    ''' <summary>
    ''' Always returns True after creating a fresh SAMAuthorization. auth is ByRef so the caller
    ''' receives the new instance, so every loader's If branch runs.
    ''' </summary>
    Private Function loadAuthorizations(ByRef auth As SAMAuthorization, form As String) As Boolean
        auth = New SAMAuthorization(_key, form, _userType)
        Return True
    End Function

    ''' <summary>
    ''' One SAMAuthorization for the form code is shared by all checkboxes in the group. Each
    ''' checkbox Tag says which flag it toggles, and the group is then shown and expanded.
    ''' </summary>
    Private Sub loadPassportAuthorization()
        Dim auth As SAMAuthorization = Nothing
        If loadAuthorizations(auth, "FRA033") Then
            chkPassportNew.Tag = New TagAuthorization(Authorization.Added, auth, chkPassportNew, AddressOf AuthorizationChanged)
            chkPassportView.Tag = New TagAuthorization(Authorization.Viewed, auth, chkPassportView, AddressOf AuthorizationChanged)
            chkPassportEdit.Tag = New TagAuthorization(Authorization.Changed, auth, chkPassportEdit, AddressOf AuthorizationChanged)
            chkPassportDelete.Tag = New TagAuthorization(Authorization.Deleted, auth, chkPassportDelete, AddressOf AuthorizationChanged)
            chkPassportAddImage.Tag = New TagAuthorization(Authorization.DocumentAdded, auth, chkPassportAddImage, AddressOf AuthorizationChanged)
            UltraExplorerBar1.Groups(2).Visible = True
            UltraExplorerBar1.Groups(2).Expanded = True
        End If
    End Sub

    Private Sub loadInspectionAuthorization()
        Dim auth As SAMAuthorization = Nothing
        If loadAuthorizations(auth, "FRU005") Then
            chkInspectionNew.Tag = New TagAuthorization(Authorization.Added, auth, chkInspectionNew, AddressOf AuthorizationChanged)
            chkInspectionView.Tag = New TagAuthorization(Authorization.Viewed, auth, chkInspectionView, AddressOf AuthorizationChanged)
            chkInspectionEdit.Tag = New TagAuthorization(Authorization.Changed, auth, chkInspectionEdit, AddressOf AuthorizationChanged)
            chkInspectionAddDocument.Tag = New TagAuthorization(Authorization.DocumentAdded, auth, chkInspectionAddDocument, AddressOf AuthorizationChanged)
            UltraExplorerBar1.Groups(3).Visible = True
            UltraExplorerBar1.Groups(3).Expanded = True
        End If
    End Sub

    Private Sub loadTicketAuthorization()
        Dim auth As SAMAuthorization = Nothing
        If loadAuthorizations(auth, "FRU044") Then
            chkTicketNew.Tag = New TagAuthorization(Authorization.Added, auth, chkTicketNew, AddressOf AuthorizationChanged)
            chkTicketView.Tag = New TagAuthorization(Authorization.Viewed, auth, chkTicketView, AddressOf AuthorizationChanged)
            chkTicketEdit.Tag = New TagAuthorization(Authorization.Changed, auth, chkTicketEdit, AddressOf AuthorizationChanged)
            chkTicketAddDocument.Tag = New TagAuthorization(Authorization.DocumentAdded, auth, chkTicketAddDocument, AddressOf AuthorizationChanged)
            UltraExplorerBar1.Groups(4).Visible = True
            UltraExplorerBar1.Groups(4).Expanded = True
        End If
    End Sub

    Private Sub loadJobAuthorization()
        Dim auth As SAMAuthorization = Nothing
        If loadAuthorizations(auth, "FRA057") Then
            chkJobNew.Tag = New TagAuthorization(Authorization.Added, auth, chkJobNew, AddressOf AuthorizationChanged)
            chkJobView.Tag = New TagAuthorization(Authorization.Viewed, auth, chkJobView, AddressOf AuthorizationChanged)
            chkJobEdit.Tag = New TagAuthorization(Authorization.Changed, auth, chkJobEdit, AddressOf AuthorizationChanged)
            chkJobAddDocument.Tag = New TagAuthorization(Authorization.DocumentAdded, auth, chkJobAddDocument, AddressOf AuthorizationChanged)
            UltraExplorerBar1.Groups(5).Visible = True
            UltraExplorerBar1.Groups(5).Expanded = True
        End If
    End Sub

    Private Sub loadMJOPAuthorization()
        Dim auth As SAMAuthorization = Nothing
        If loadAuthorizations(auth, "FRA028") Then
            ' This group has only view and change flags.
            chkMJOPView.Tag = New TagAuthorization(Authorization.Viewed, auth, chkMJOPView, AddressOf AuthorizationChanged)
            chkMJOPEdit.Tag = New TagAuthorization(Authorization.Changed, auth, chkMJOPEdit, AddressOf AuthorizationChanged)
            UltraExplorerBar1.Groups(6).Visible = True
            UltraExplorerBar1.Groups(6).Expanded = True
        End If
    End Sub

    Private Sub loadDocumentAuthorization()
        Dim auth As SAMAuthorization = Nothing
        If loadAuthorizations(auth, "FRU013") Then
            chkDocumentView.Tag = New TagAuthorization(Authorization.Viewed, auth, chkDocumentView, AddressOf AuthorizationChanged)
            chkDocumentAdd.Tag = New TagAuthorization(Authorization.Added, auth, chkDocumentAdd, AddressOf AuthorizationChanged)
            chkDocumentDelete.Tag = New TagAuthorization(Authorization.Deleted, auth, chkDocumentDelete, AddressOf AuthorizationChanged)
            chkDocumentClassified.Tag = New TagAuthorization(Authorization.Classified, auth, chkDocumentClassified, AddressOf AuthorizationChanged)
            UltraExplorerBar1.Groups(7).Visible = True
            UltraExplorerBar1.Groups(7).Expanded = True
        End If
    End Sub

    ''' <summary>
    ''' Turns a user's checkbox change into an immediate grant or deny, saved to the database. It is
    ''' skipped during loading and for checkboxes whose Tag is still empty because no user has been
    ''' loaded yet.
    ''' </summary>
    Private Sub AuthorizationChanged(sender As Object, e As EventArgs)
        If dataIsLoading Then Exit Sub
        If CType(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor).Tag Is Nothing Then Exit Sub
        Dim auth = CType(CType(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor).Tag, TagAuthorization)
        ' Checked maps straight to setAuth: True grants the flag and False denies it, so
        ' unchecking records an explicit denial rather than just removing the grant.
        auth.auth.setAuth(auth.item, DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor).Checked)
    End Sub

    ''' <summary>
    ''' Writes the description of the selected user, then resets that user's role-360 membership to
    ''' match chkIsMemberOfConfiguration. Authorization changes are not part of this save because
    ''' they were already written as each checkbox changed.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtDescription.Value Is Nothing Then
            MsgBox("Omschrijving is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Exit Sub
        End If
        Dim sql As String
        Dim oldCursor As Cursor
        oldCursor = Me.Cursor
        Dim sqlBuilder As New SQLBuilder
        If _key > 0 Then
            sqlBuilder.SQLType = SQLBuilder.SQLTypes.Update
            sqlBuilder.Table = "Users"
            sqlBuilder.AddFilter("[key] = " & _key)
            sqlBuilder.AddFieldValue(txtDescription.Tag, txtDescription.Value)
        End If
        sql = sqlBuilder.SQL
        ' A failed description update stops here, so the membership is not changed and the list is
        ' not reloaded.
        If Not Main.SW.ExecuteDB(sql, False) Then
            MsgBox("", MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            sqlBuilder = New SQLBuilder
            ' Removing any existing membership first and inserting only when the box is checked
            ' keeps at most one role-360 row from this code, whatever the earlier state was.
            sqlBuilder.SQLType = SQLBuilder.SQLTypes.Delete
            sqlBuilder.Table = "UserRole"
            sqlBuilder.AddFilter("[User] = " & _key)
            sqlBuilder.AddFilter("[Role] = 360")
            sql = sqlBuilder.SQL
            Main.SW.ExecuteDB(sql, False)

            If chkIsMemberOfConfiguration.Checked Then
                sqlBuilder = New SQLBuilder
                sqlBuilder.SQLType = SQLBuilder.SQLTypes.Insert
                sqlBuilder.Table = "UserRole"
                sqlBuilder.AddFieldValue("[User]", _key)
                sqlBuilder.AddFieldValue("[Role]", 360L)
                sql = sqlBuilder.SQL
                Main.SW.ExecuteDB(sql, False)
            End If
            ' Reloads the list and reselects the same user, so the grid and editor show the saved
            ' values.
            loadGrid(_key)
        End If
        Me.Cursor = oldCursor
    End Sub

    Private Sub UltraLabel3_Click(sender As Object, e As EventArgs) Handles txtPassword.Click
        ' A mask character of ChrW(0) shows the password as plain text; loadValues sets it back to
        ' '*' on the next load.
        txtPassword.PasswordChar = ChrW(0)
    End Sub

    Private Sub txtPassword_ValueChanged(sender As Object, e As EventArgs) Handles txtPassword.DoubleClick
        ' Double-clicking also shows the password in plain text.
        txtPassword.PasswordChar = ChrW(0)
    End Sub

    ''' <summary>
    ''' Unchecking View also unchecks Edit, whose own handler then unchecks New, Delete and
    ''' AddImage. Each of those changes goes through AuthorizationChanged and saves a deny unless
    ''' loading is in progress. Checking a box never cascades.
    ''' </summary>
    Private Sub chkPassportView_CheckedChanged(sender As Object, e As EventArgs) Handles chkPassportView.AfterCheckStateChanged
        If chkPassportView.Checked = False Then
            chkPassportEdit.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Removing change rights also removes the add, delete and image rights that depend on it.
    ''' </summary>
    Private Sub chkPassportEdit_CheckedChanged(sender As Object, e As EventArgs) Handles chkPassportEdit.AfterCheckStateChanged
        If chkPassportEdit.Checked = False Then
            chkPassportNew.Checked = False
            chkPassportDelete.Checked = False
            chkPassportAddImage.Checked = False
        End If
    End Sub

    Private Sub chkInspectionView_CheckedChanged(sender As Object, e As EventArgs) Handles chkInspectionView.AfterCheckStateChanged
        If chkInspectionView.Checked = False Then
            chkInspectionEdit.Checked = False
        End If
    End Sub

    Private Sub chkInspectionEdit_CheckedChanged(sender As Object, e As EventArgs) Handles chkInspectionEdit.AfterCheckStateChanged
        If chkInspectionEdit.Checked = False Then
            chkInspectionNew.Checked = False
            chkInspectionAddDocument.Checked = False
        End If
    End Sub

    Private Sub chkTicketView_CheckedChanged(sender As Object, e As EventArgs) Handles chkTicketView.AfterCheckStateChanged
        If chkTicketView.Checked = False Then
            chkTicketEdit.Checked = False
        End If
    End Sub

    Private Sub chkTicketEdit_CheckedChanged(sender As Object, e As EventArgs) Handles chkTicketEdit.AfterCheckStateChanged
        If chkTicketEdit.Checked = False Then
            chkTicketNew.Checked = False
            chkTicketAddDocument.Checked = False
        End If
    End Sub

    Private Sub chkJobView_CheckedChanged(sender As Object, e As EventArgs) Handles chkJobView.AfterCheckStateChanged
        If chkJobView.Checked = False Then
            chkJobEdit.Checked = False
        End If
    End Sub

    Private Sub chkJobEdit_CheckedChanged(sender As Object, e As EventArgs) Handles chkJobEdit.AfterCheckStateChanged
        If chkJobEdit.Checked = False Then
            chkJobNew.Checked = False
            chkJobAddDocument.Checked = False
        End If
    End Sub

    Private Sub chkMJOPView_CheckedChanged(sender As Object, e As EventArgs) Handles chkMJOPView.AfterCheckStateChanged
        If chkMJOPView.Checked = False Then
            chkMJOPEdit.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' For documents, View is the top flag: unchecking it directly unchecks Add, Delete and
    ''' Classified, each of which is saved as a deny through AuthorizationChanged.
    ''' </summary>
    Private Sub chkDocumentView_CheckedChanged(sender As Object, e As EventArgs) Handles chkDocumentView.AfterCheckStateChanged
        If chkDocumentView.Checked = False Then
            chkDocumentAdd.Checked = False
            chkDocumentDelete.Checked = False
            chkDocumentClassified.Checked = False
        End If
    End Sub
End Class
