' Sets the shared flag vTastensperre to True whenever this form closes, however it was closed.
Imports System.Windows.Forms
Public Class Form4_Datumwahl

    Private Sub Form4_Datumwahl_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        vTastensperre = True
    End Sub
End Class
