' Dialog that loads pump PumpID from TAB017 and shows FLD_OM and the current FLD016. On OK it
' saves the edited FLD016 and closes with OK; Cancel closes with Cancel.
Imports BelmeDex.AldeNor

Public Class RenameBRLPump

    ''' <summary>
    ''' Must be set before the form loads, since both loading and saving use it.
    ''' </summary>
    Public PumpID As Int32

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        Dim lastError As String = ""
        With Main.SW.GetRecord("TAB017", "")
            ' If the record does not load, nothing happens and the dialog stays open.
            If .Load(PumpID) Then
                .PutField("FLD016", txtBRLName.Value)

                If Not .Save(lastError) Then
                    ' On a failed save the error is shown and the dialog stays open for another
                    ' try.
                    MsgBox(lastError, MsgBoxStyle.Critical, "Fout bij opslaan")
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        End With
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ShowSubRecord_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim row As System.Data.DataRow = Nothing

        If Main.SW.GetDataDB(row, String.Format("SELECT FLD_OM, FLD016 FROM TAB017 WHERE KEYID = {0}", PumpID), "TAB017", "") Then
            txtPumpName.Value = row("FLD_OM")
            txtBRLName.Value = row("FLD016")
        Else
            ' The form still opens after this message.
            MsgBox("Pomp bestaat niet.")
        End If

    End Sub

End Class
