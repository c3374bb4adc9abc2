' Shows a dialog that links the caller's object to a second object through a relation type and
' saves the link as a new TBU037 record. Before the form is shown, the caller sets ObjectID. Load
' fills the combos from cached queries and locks one object side to ObjectID, and the switch
' button moves that locked side. OK checks the fields, writes the record and puts its KEYID in
' RelationID. It then closes with DialogResult OK, so the caller reads RelationID only after OK.
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinExplorerBar

Imports Infragistics.Win.UltraWinToolbars

Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid


Public Class AddObjectRelation
    Public ObjectID As Integer
    Public RelationID As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        Dim sResult As String = ""
        Dim oSO As BelmeDex.AldeNor.Library.SWRecord

        ' All three inputs must be filled: a relation type, which can be free text, and both
        ' objects.
        If txtRelationType.Text.Length > 0 And txtObject1.Value IsNot Nothing And txtObject2.Value IsNot Nothing Then
            oSO = SW.GetRecord("TBU037", "")
            ' If Add returns False, nothing is written and the dialog stays open without a
            ' message.
            If oSO.Add() Then
                'Koppel opgehaalde relatietype
                If txtRelationType.IsItemInList Then
                    oSO.PutField("FLU003", txtRelationType.Value)
                Else
                    'Of vul open tekst
                    oSO.PutField("FLD_OM", txtRelationType.Text)
                End If
                'Koppel opgehaalde voorzieningen
                oSO.PutField("FLU001", txtObject1.Value)
                oSO.PutField("FLU002", txtObject2.Value)

                ' On a failed save the error text is shown and the dialog stays open for another
                ' try.
                If oSO.Save(sResult) = False Then
                    MsgBox(sResult, MsgBoxStyle.Critical, "Fout bij opslaan")
                    Exit Sub
                Else
                    'Geef record id terug
                    RelationID = oSO.GetField("KEYID")
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If

        Else
            MsgBox(sResult, MsgBoxStyle.Critical, "Niet alle velden zijn gevuld")
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub AddObjectRelation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Result As DataTable = Nothing
        ' An admin value of "1" allows free-text relation types; any other value limits the combo
        ' to TBU036 rows.
        If GetAdminInfo("FREERELATIONS", "1", False) = "1" Then txtRelationType.LimitToList = False Else txtRelationType.LimitToList = True
        'Relatietype combo
        If Main.GetDataDBFromCache(Result, "SELECT * FROM TBU036", "TBU036") = True Then
            txtRelationType.ValueMember = "KEYID"
            txtRelationType.DisplayMember = "FLD_OM"
            txtRelationType.DataSource = Result
        End If
        'Voorzieningen combo
        If Main.GetDataDBFromCache(Result, "SELECT KEYID, FLD_ID + ' - ' + ISNULL(FLD_OM,'') as D FROM TAB033", "TAB033") = True Then
            txtObject1.ValueMember = "KEYID"
            txtObject1.DisplayMember = "D"
            txtObject1.DataSource = Result

            txtObject2.ValueMember = "KEYID"
            txtObject2.DisplayMember = "D"
            txtObject2.DataSource = Result

            ' The fixed side starts as object 1, locked to ObjectID.
            txtObject1.Value = Me.ObjectID
            txtObject1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Free-text types have no row to give role names, so generic labels are shown.
    ''' </summary>
    Private Sub txtRelationType_ItemNotInList(sender As Object, e As Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs) Handles txtRelationType.ItemNotInList
        lblRelation1.Text = "Voorziening 1"
        lblRelation2.Text = "Voorziening 2"
    End Sub

    Private Sub txtRelationType_SelectionChanged(sender As Object, e As EventArgs) Handles txtRelationType.SelectionChanged
        If txtRelationType.SelectedItem Is Nothing Then Exit Sub
        ' The chosen type's FLU001 and FLU002 columns label the role of each object side.
        lblRelation1.Text = CType(txtRelationType.SelectedItem.ListObject, System.Data.DataRowView).Row("FLU001").ToString()
        lblRelation2.Text = CType(txtRelationType.SelectedItem.ListObject, System.Data.DataRowView).Row("FLU002").ToString()
    End Sub

    Private Sub btnSwitchObject_Click(sender As Object, e As EventArgs) Handles btnSwitchObject.Click
        ' Moves ObjectID to the other side and keeps it locked there: with ObjectID 5, object 1 =
        ' 5 and object 2 = 8, a click gives object 1 = 8 (editable) and object 2 = 5 (locked).
        If txtObject1.Value = Me.ObjectID Then
            'Switch voorziening 1 en voorziening 2
            txtObject1.Value = txtObject2.Value
            txtObject1.Enabled = True
            txtObject2.Value = Me.ObjectID
            txtObject2.Enabled = False
        Else
            'Switch voorziening 1 en voorziening 2
            txtObject2.Value = txtObject1.Value
            txtObject2.Enabled = True
            txtObject1.Value = Me.ObjectID
            txtObject1.Enabled = False
        End If

    End Sub
End Class
