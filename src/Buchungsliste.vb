Option Compare Text

''' <summary>
''' Booking journal of this program run. The one instance is frm_Buchungsliste; the editing routines
''' of Module_Kalenderbearbeitung append to it through WriteBuchung whether or not the window is shown.
''' Nothing is stored in the database, so the list starts empty with every program start.
''' </summary>
Public Class Buchungsliste

    ''' <summary>
    ''' Appends one row: the time of the booking, then purpose, therapist, day, start, duration, text
    ''' (T) and code (N) as the calling routine hands them over.
    ''' </summary>
    Public Sub WriteBuchung(pZweck As String, pMatchcode As String, pDatum As Date, pTS As String, pTD As String, pT As String, pN As String)
        Try
            Dim vZeile As Integer = DataGridView1.Rows.Add(Now.ToString("dd.MM.yyyy HH:mm:ss"), pZweck, pMatchcode, pDatum.ToString("dd.MM.yyyy"), pTS, pTD, pT, pN)
            ' An open journal follows the newest booking.
            If Visible Then DataGridView1.FirstDisplayedScrollingRowIndex = vZeile
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Buchungsliste_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by the user only hides the window, so the instance and the bookings of this run stay.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
            vTastensperre = True
        End If
    End Sub

    Private Sub Button_Schliessen_Click(sender As Object, e As EventArgs) Handles Button_Schliessen.Click
        Hide()
        vTastensperre = True
    End Sub

End Class
