''' <summary>
''' Lets the caller choose a kind of entry by which button closes the dialog: Termin returns OK,
''' Freizeit Ignore, Fahrt No and Sonstiges Retry, so the caller must branch on these four
''' DialogResult values. Fahrt and Sonstiges also set Form_ZeitbereichTextFestlegen.vRezeptDauer to
''' 0 before closing, and every close sets vTastensperre to True.
''' </summary>
Public Class Form_TerminDetailsVerfuegbar

    Private Sub Form_TerminDetailsVerfuegbar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Icon
        PictureBox1.Image = SystemIcons.Information.ToBitmap

    End Sub

    Private Sub Button_Termin_Click(sender As Object, e As EventArgs) Handles Button_Termin.Click
        'Buttontext: Termin(e)

        DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Button_Freizeit_Click(sender As Object, e As EventArgs) Handles Button_Freizeit.Click
        'Buttontext: Freizeit

        DialogResult = DialogResult.Ignore
        Me.Close()

    End Sub

    Private Sub Button_Fahrt_Click(sender As Object, e As EventArgs) Handles Button_Fahrt.Click
        'Buttontext: Fahrt

        DialogResult = DialogResult.No
        Form_ZeitbereichTextFestlegen.vRezeptDauer = 0

        Me.Close()

    End Sub

    Private Sub Button_Sonstiges_Click(sender As Object, e As EventArgs) Handles Button_Sonstiges.Click
        'Buttontext: Sonstiges

        DialogResult = DialogResult.Retry
        Form_ZeitbereichTextFestlegen.vRezeptDauer = 0

        Me.Close()

    End Sub

    Private Sub Form_TerminDetailsVerfuegbar_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Runs after any of the four buttons and also after the close box, where no button has set
        ' a result.
        vTastensperre = True

    End Sub

End Class
