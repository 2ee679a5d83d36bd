Option Compare Text

''' <summary>
''' Einstellungen des Belegdruckers in My.Settings.ESCPOS: (0) "1" Netzwerk / "2" seriell, (1) Host,
''' (2) Port, (3) serielle Schnittstelle, (4) Baudrate, (5) Vorschaubreite in Pixel, (6) Zeichen je
''' Zeile, (7) Zeichen je Zeile komprimiert (gelesen in Module_POS_Drucker).
''' </summary>
Public Class Form_BelegdruckerEinrichten

    ''' <summary>
    ''' Copies up to eight entries of My.Settings.ESCPOS into vWerte. Entries that are missing stay
    ''' Nothing, so the matching fields open empty.
    ''' </summary>
    Private Sub Form_BelegdruckerEinrichten_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ComboBox_SeriellerPort.Items.Clear()
            ComboBox_SeriellerPort.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames())
            Dim vWerte(7) As String
            If My.Settings.ESCPOS IsNot Nothing Then
                ' Math.Min bounds the copy: a collection of 3 entries fills indices 0..2, and one
                ' of 12 fills only 0..7. An empty collection gives Count - 1 = -1, so the loop
                ' does not run.
                For i = 0 To Math.Min(7, My.Settings.ESCPOS.Count - 1)
                    vWerte(i) = My.Settings.ESCPOS(i)
                Next
            End If
            ' Only "2" selects serial. Any other value selects network, including Nothing from an
            ' absent setting.
            RadioButton_Seriell.Checked = (vWerte(0) = "2")
            RadioButton_Netzwerk.Checked = Not RadioButton_Seriell.Checked
            TextBox_Host.Text = vWerte(1)
            TextBox_Port.Text = vWerte(2)
            ComboBox_SeriellerPort.Text = vWerte(3)
            ComboBox_Baud.Text = vWerte(4)
            TextBox_Vorschaubreite.Text = vWerte(5)
            TextBox_Zeichen.Text = vWerte(6)
            TextBox_ZeichenKomprimiert.Text = vWerte(7)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        Try
            Dim vESCPOS As New System.Collections.Specialized.StringCollection
            ' The Add order must match the indices read in Load, and exactly eight entries are
            ' written each time.
            If RadioButton_Seriell.Checked Then vESCPOS.Add("2") Else vESCPOS.Add("1")
            vESCPOS.Add(TextBox_Host.Text.Trim)
            vESCPOS.Add(TextBox_Port.Text.Trim)
            vESCPOS.Add(ComboBox_SeriellerPort.Text.Trim)
            vESCPOS.Add(ComboBox_Baud.Text.Trim)
            vESCPOS.Add(TextBox_Vorschaubreite.Text.Trim)
            vESCPOS.Add(TextBox_Zeichen.Text.Trim)
            vESCPOS.Add(TextBox_ZeichenKomprimiert.Text.Trim)
            ' The whole collection is replaced and saved. If an exception occurs, the dialog stays
            ' open without a DialogResult.
            My.Settings.ESCPOS = vESCPOS
            My.Settings.Save()
            DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Button_Abbrechen_Click(sender As Object, e As EventArgs) Handles Button_Abbrechen.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the shared flag vTastensperre on every close, whether by OK, cancel or the window
    ''' frame.
    ''' </summary>
    Private Sub Form_BelegdruckerEinrichten_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        vTastensperre = True
    End Sub
End Class
