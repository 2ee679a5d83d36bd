''' <summary>
''' Shows an information dialog whose OK button returns DialogResult.OK; any close sets
''' vTastensperre to True.
''' </summary>
Public Class Form_TerminDetailsFreizeit

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        'ButtonCaption: OK

        DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Form_TerminDetailsFreizeit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Icon
        PictureBox1.Image = SystemIcons.Information.ToBitmap

    End Sub

    Private Sub Form_TerminDetailsFreizeit_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Also runs when closed by the close box, not just via OK.
        vTastensperre = True

    End Sub
End Class
