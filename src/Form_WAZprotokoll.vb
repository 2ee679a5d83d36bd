' Shows a log text in a form, lets the user copy it to the clipboard, and sets vTastensperre when
' the form closes.
Imports System.Diagnostics
Imports System.Windows.Forms
Public Class Form_WAZprotokoll
    Private Sub Button_Kopieren_Click(sender As System.Object, e As System.EventArgs) Handles Button_Kopieren.Click
        Try
            My.Computer.Clipboard.SetText(TextBox1.Text)
            ' Reached only when SetText did not throw; any clipboard error skips this message and
            ' goes to ErrorLogging instead.
            MessageBox.Show("Das Protokoll wurde in die Zwischenablage kopiert.", "WAZ - Fehlerprotokoll", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub Form_WAZprotokoll_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Places the caret at the start with nothing selected, so the loaded text is not shown
        ' highlighted.
        TextBox1.Select(0, 0)
    End Sub
    Private Sub Form_WAZprotokoll_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        vTastensperre = True
    End Sub
End Class
