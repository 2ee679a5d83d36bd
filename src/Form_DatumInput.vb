Option Compare Text

Public Class Form_DatumInput

    Private pTermin As Date

    ''' <summary>
    ''' The date shown on opening and, after OK, the chosen date. Cancel leaves it as it was set.
    ''' </summary>
    Public Property Termin As Date
        Get
            Return pTermin
        End Get
        Set(value As Date)
            pTermin = value
        End Set
    End Property

    ''' <summary>
    ''' The default instance is shown again with a new Termin, so the picker is set each time the
    ''' window becomes visible.
    ''' </summary>
    Private Sub Form_DatumInput_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then Exit Sub
        ' A date the picker cannot show (e.g. an unset Date before 1753) opens on today.
        If pTermin < DateTimePicker1.MinDate Or pTermin > DateTimePicker1.MaxDate Then
            DateTimePicker1.Value = Today
        Else
            DateTimePicker1.Value = pTermin
        End If
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        pTermin = DateTimePicker1.Value.Date
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Form_DatumInput_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        vTastensperre = True
    End Sub

End Class
