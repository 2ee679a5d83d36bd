Partial Public Class Terminfolge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' frm_Terminfolge is the program's one Terminfolge window: closing it by the user only hides
    ''' it, as Button5_Ende does, so the reservation list and inputs survive the next Show.
    ''' </summary>
    Private Sub Terminfolge_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            frm_TerminfolgeAktiv = False
            Me.Hide()
        End If
    End Sub

End Class
