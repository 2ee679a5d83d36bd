''' <summary>
''' Draws the hour labels beside the day grid, using a DataGridView with one row per full hour from
''' 05 to 21. Load fills these 17 rows once, so UserControl5_Zeitachse_ReLoad, which addresses rows
''' 0 and 1 by index, must run after it. ReLoad hides the control in table view, hides the
''' early-hour rows according to vTagesbeginn and sizes the grid from the pixels-per-hour setting.
''' </summary>
Public Class UserControl5_Zeitachse

    Private Sub UserControl5_Zeitachse_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.DefaultCellStyle.Font = My.Settings.Schriftart_Merkliste
        DataGridView1.Rows.Clear()
        DataGridView1.Rows.Add("05 Uhr")
        DataGridView1.Rows.Add("06 Uhr")
        DataGridView1.Rows.Add("07 Uhr")
        DataGridView1.Rows.Add("08 Uhr")
        DataGridView1.Rows.Add("09 Uhr")
        DataGridView1.Rows.Add("10 Uhr")
        DataGridView1.Rows.Add("11 Uhr")
        DataGridView1.Rows.Add("12 Uhr")
        DataGridView1.Rows.Add("13 Uhr")
        DataGridView1.Rows.Add("14 Uhr")
        DataGridView1.Rows.Add("15 Uhr")
        DataGridView1.Rows.Add("16 Uhr")
        DataGridView1.Rows.Add("17 Uhr")
        DataGridView1.Rows.Add("18 Uhr")
        DataGridView1.Rows.Add("19 Uhr")
        DataGridView1.Rows.Add("20 Uhr")
        DataGridView1.Rows.Add("21 Uhr")

    End Sub

    Friend Sub UserControl5_Zeitachse_ReLoad()

        Visible = Not vTabellenasicht

        ' vTagesbeginn(0) shows both the 05 and 06 rows, vTagesbeginn(1) shows only 06, and
        ' otherwise the grid starts at 07. The height counts only visible rows, e.g. 40 pixels per
        ' hour with both rows shown gives 17 × 40 = 680.
        If vTagesbeginn(0) = True Then
            DataGridView1.Rows(0).Visible = True
            DataGridView1.Rows(1).Visible = True
            DataGridView1.Height = Val(My.Settings.Pixel_je_Stunde) * 17
        Else
            If vTagesbeginn(1) = True Then
                DataGridView1.Rows(1).Visible = True
                DataGridView1.Rows(0).Visible = False
                DataGridView1.Height = Val(My.Settings.Pixel_je_Stunde) * 16
            Else
                DataGridView1.Rows(0).Visible = False
                DataGridView1.Rows(1).Visible = False
                DataGridView1.Height = Val(My.Settings.Pixel_je_Stunde) * 15
            End If
        End If

        ' Every row, hidden or not, gets the same height, and the selection is cleared so no hour
        ' label stays highlighted.
        For i = 1 To DataGridView1.Rows.Count
            DataGridView1.Rows(i - 1).Height = Val(My.Settings.Pixel_je_Stunde)
            DataGridView1.Rows(i - 1).Selected = False
        Next
    End Sub

End Class
