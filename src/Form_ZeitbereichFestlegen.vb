''' <summary>
''' Lets the user pick a time range with the pickers TS and TE, checked against limits copied from
''' the pickers' own MinDate and MaxDate on load. OK closes with DialogResult.OK only for a valid
''' range, and every close sets vTastensperre.
''' </summary>
Public Class Form_ZeitbereichFestlegen

    Friend vTSmin As DateTime
    Friend vTEmax As DateTime

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        ' The end must lie strictly after the start, so equal times are rejected as well.
        If TS.Value < vTSmin Or TE.Value > vTEmax Or TE.Value <= TS.Value Then
            MessageBox.Show("Die gewählte Zeit ist ungültig!" & vbCrLf &
                            "Bitte prüfen und korrigieren Sie die Zeiten.",
                            "Zeitbereich fehlerhaft",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    Public Sub Form_ZeitbereichFestlegen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        vTSmin = TS.MinDate
        vTEmax = TE.MaxDate
    End Sub

    Private Sub Form_ZeitbereichFestlegen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed runs on every close, including cancel, not only after OK.
        vTastensperre = True  '  Tastensperre setzen
    End Sub

End Class
