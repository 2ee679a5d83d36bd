Option Compare Text

''' <summary>
''' Shows the deadline report of a prescription. Terminfolge.Button_Fristencheck_Click fills
''' DataGridView1 (rule, first appointment, largest gap, running time) and its colours.
''' </summary>
Public Class Form_Fristencheck

    Private Sub Form_Fristencheck_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        vTastensperre = True
    End Sub

End Class
