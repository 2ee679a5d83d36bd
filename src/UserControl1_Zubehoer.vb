''' <summary>
''' Hides the Beginn and Unterbrechung tabs on load; picking a calendar date stores it in monDatum
''' and awaits DatumAnzeigen.
''' </summary>
Public Class UserControl1_Zubehoer

    Private Sub UserControl1_Zubehoer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        MonthCalendar1.TodayDate = Now

        TabControl1.TabPages.Remove(Beginn)
        TabControl1.TabPages.Remove(Unterbrechung)

    End Sub

    Private Async Sub MonthCalendar1_DateSelected(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateSelected

        monDatum = MonthCalendar1.SelectionStart
        ' DatumAnzeigen takes no argument, so monDatum is set just before the call.
        Await Module_Allgemein.DatumAnzeigen()
        MonthCalendar1.TodayDate = Now
    End Sub


End Class
