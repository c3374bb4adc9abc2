' Dialog that adds one code and description row to the table named by TableName. OK refuses a code
' that already exists; otherwise it saves a new record and returns its KEYID in NewValue with
' DialogResult OK. Callers set TableName, Caption and NewDesc before showing it, because Load
' reads them.
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library

Public Class ShowSubRecord
    Public TableName As String
    Public Caption As String
    Public NewValue As Long
    Public NewDesc As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        Dim Flds As DataRow = Nothing
        Dim sSQL As String
        Dim o As SWRecord
        Dim msg = ""

        sSQL = "SELECT KEYID, FLD_ID, FLD_OM FROM {0} WHERE FLD_ID = '{1}' ORDER BY FLD_OM"
        ' Single quotes in the key are doubled so the value stays inside the SQL string literal.
        If SW.GetDataDB(Flds, String.Format(sSQL, TableName, Convert.ToString(txtKey.Value).Replace("'", "''")), TableName, "") Then
            MsgBox("Code bestaat al.", MsgBoxStyle.OkOnly)
            Return
        End If

        o = SW.GetRecord(TableName, "")
        ' When Add returns False, nothing is saved and the dialog stays open without a message.
        If o.Add Then
            o.PutField("FLD_ID", txtKey.Value)
            ' Only TAB031 also gets the description in FLD012.
            If TableName = "TAB031" Then
                o.PutField("FLD012", txtDescription.Value)
            End If
            o.PutField("FLD_OM", txtDescription.Value)
            If Not o.Save(msg) Then
                MsgBox(msg, MsgBoxStyle.Critical, "Fout bij opslaan")
                Return
            End If
            ' KEYID is read only after a successful Save.
            NewValue = o.GetField("KEYID")
            DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ShowSubRecord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = Caption
        txtDescription.Value = NewDesc
    End Sub
End Class
