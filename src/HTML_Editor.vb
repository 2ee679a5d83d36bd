Option Compare Text

''' <summary>
''' Quelltext-Editor der Terminvorlagen. Parameter.Text wird vor dem Öffnen gesetzt:
''' "Vorlage HTML,&lt;Pfad&gt;" oder "Vorlage ESCPOS,&lt;Pfad&gt;" (Terminvorlage_Auswahl, Praxisbezeichnung).
''' </summary>
Public Class HTML_Editor
    Dim vDatei As String = ""

    Private Sub HTML_Editor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            RichTextBox1.Clear()
            ' Only the first comma separates kind and path, so a path may contain commas.
            Dim vParameter() As String = Split(Parameter.Text, ",", 2)
            vDatei = ""
            If vParameter.Length = 2 Then vDatei = vParameter(1)
            If vParameter(0) = "Vorlage ESCPOS" Then
                Me.Text = "Vorlage bearbeiten (" & My.Resources.FCTBecpos & ")"
            Else
                Me.Text = "Vorlage bearbeiten (" & My.Resources.FCTBhtml & ")"
            End If
            lbl_Datei.Text = vDatei
            ' A template that does not exist yet starts empty and is created on saving.
            If vDatei <> "" AndAlso My.Computer.FileSystem.FileExists(vDatei) Then
                RichTextBox1.Text = My.Computer.FileSystem.ReadAllText(vDatei)
            End If
            RichTextBox1.Select(0, 0)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Try
            If vDatei = "" Then Exit Sub
            ' The ESC/POS reader splits the template on CRLF, so every line break is written as
            ' CRLF whatever the text box returns.
            Dim vText As String = RichTextBox1.Text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, vbCrLf)
            My.Computer.FileSystem.WriteAllText(vDatei, vText, False)
            DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub HTML_Editor_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        vTastensperre = True
    End Sub
End Class
