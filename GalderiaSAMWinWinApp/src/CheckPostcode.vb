''' <summary>
''' Shown when a postcode's street or town has no entry in the organisation's lists yet: the
''' user confirms the names, and OK adds what is missing to TAB008 (streets) and TAB023 (towns).
''' </summary>
Public Class CheckPostcode
    Inherits Form

    Private ReadOnly lblPostcode As New Label With {.Location = New Point(12, 15), .AutoSize = True}
    Private ReadOnly txtStreet As New TextBox With {.Location = New Point(100, 40), .Width = 220}
    Private ReadOnly txtCity As New TextBox With {.Location = New Point(100, 70), .Width = 220}
    Private WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(164, 105)}
    Private ReadOnly btnCancel As New Button With {.Text = "Annuleren", .Location = New Point(245, 105), .DialogResult = DialogResult.Cancel}

    Public Property PostCode As String
    Public Property Street As String
    Public Property StreetId As Integer
    Public Property City As String
    Public Property CityId As Integer

    Public Sub New()
        Text = "Postcode controleren"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(335, 140)
        Controls.AddRange({lblPostcode, New Label With {.Text = "Straat", .Location = New Point(12, 43), .AutoSize = True}, txtStreet,
                           New Label With {.Text = "Plaats", .Location = New Point(12, 73), .AutoSize = True}, txtCity, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        lblPostcode.Text = String.Format("Postcode {0}: straat en/of plaats zijn nog niet bekend en worden toegevoegd.", PostCode)
        txtStreet.Text = Street
        txtStreet.Enabled = StreetId = 0
        txtCity.Text = City
        txtCity.Enabled = CityId = 0
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If (StreetId = 0 AndAlso txtStreet.Text.Trim.Length = 0) OrElse (CityId = 0 AndAlso txtCity.Text.Trim.Length = 0) Then
            MsgBox("Straat en plaats zijn verplichte velden.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Exit Sub
        End If
        If StreetId = 0 AndAlso Not addName("TAB008", txtStreet.Text.Trim, StreetId) Then Exit Sub
        If CityId = 0 AndAlso Not addName("TAB023", txtCity.Text.Trim, CityId) Then Exit Sub
        Street = txtStreet.Text.Trim
        City = txtCity.Text.Trim
        DialogResult = DialogResult.OK
    End Sub

    Private Function addName(table As String, name As String, ByRef id As Integer) As Boolean
        Dim errMess As String = ""
        Dim rec As BelmeDex.AldeNor.Library.SWRecord = Main.SW.GetRecord(table, "")
        rec.Add()
        rec.PutField("FLD_OM", name)
        If Not rec.Save(errMess) Then
            MsgBox(errMess, MsgBoxStyle.Critical, "Fout bij opslaan")
            Return False
        End If
        id = CInt(rec.GetField("KEYID"))
        Main.Cache.ClearWithTag(table)
        Return True
    End Function

End Class
