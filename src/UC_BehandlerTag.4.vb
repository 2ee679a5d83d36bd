' Handles mouse-up and drag-enter on the grid, and picks which calendar data feeds the
' appointment-status lookup.
Imports System.Windows.Forms.DataGridView
Imports System.Data.SqlClient
Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    Private Sub DataGridView1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseUp
        ' Resets the shared mouse-down flag once the button is released over a cell.
        vMouseDown = False
    End Sub
    Private Sub DataGridView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        ' Every drag entering the grid gets the link effect, whatever its data format.
        e.Effect = DragDropEffects.Link

    End Sub

    Private Function TerminStatusErmitteln(pTag As Short, pBehandler As Short, pRow As Short) As Object
        ' When WAZaktiv is True, KalenderWAZ and BelegteTermineWAZ are passed instead of Kalender
        ' and BelegteTermine; day, behandler and row pass through unchanged.
        If WAZaktiv = True Then
            Return ModulTerminStatusErmitteln(pTag, pBehandler, pRow, KalenderWAZ, BelegteTermineWAZ)
        Else
            Return ModulTerminStatusErmitteln(pTag, pBehandler, pRow, Kalender, BelegteTermine)
        End If

    End Function

End Class
