' Builds one new menu entry for the Thera-Pi week plan in usertask.ini from the chosen icon, menu
' text and optional start options. Load fills the client list from mandanten.ini and sets a
' default icon. The OK click checks the text, builds the command line, shows a preview of the
' keys, then writes them only if confirmed. Option Compare Text makes InStr ignore case.
Option Compare Text

Public Class Form_UserTaskEintrag

    Private Sub PictureBox1_Icon_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles PictureBox1_Icon.Click
        Dim fileLoader As Windows.Forms.OpenFileDialog = New Windows.Forms.OpenFileDialog() 'instantilize the object
        fileLoader.DefaultExt = "png"
        fileLoader.FileName = "evolution-addressbook"
        fileLoader.InitialDirectory = My.Settings.TP_Pfad & "\icons\"
        fileLoader.Filter = ("Alle Dateien (*.*)|*.*|" + "Grafik-Dateien (*.png)|*.png|" + "Grafik-Dateien (*.bmp)|*.bmp|" + "Grafik-Dateien (*.gif)|*.gif|" + _
            "Grafik-Dateien (*.jpg)|*.jpg|" + "Grafik-Dateien (*.ico)|*.ico")
        fileLoader.Title = "Menüeintrag für Wochenplan in Thera-Pi [Grafik wählen]"
        ' Any dialog result other than Cancel is taken as a file choice.
        If fileLoader.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            PictureBox1_Icon.ImageLocation = fileLoader.FileName
        End If
    End Sub

    Private Sub RadioButton_ohneParameter_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_ohneParameter.CheckedChanged
        ' Only greys out the option groups; Button_OK_Click checks RadioButton_mitParameter itself
        ' before adding any option.
        If RadioButton_ohneParameter.Checked Then
            GroupBox4.Enabled = False
            GroupBox5.Enabled = False
            GroupBox6.Enabled = False
        Else
            GroupBox4.Enabled = True
            GroupBox5.Enabled = True
            GroupBox6.Enabled = True
        End If
    End Sub

    Private Sub Form_UserTaskEintrag_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Combobox Mandant ======================================================================
        ComboBox_IK.Items.Clear()
        ComboBox_IK.Items.Add("Auswahlmenü")
        ' A missing or non-numeric count gives Val 0, so the list holds only the placeholder at
        ' index 0.
        For i As Double = 1 To Val(iniLesen("mandanten.ini", "TheraPiMandanten", "AnzahlMandanten", False, ""))
            ComboBox_IK.Items.Add(iniLesen("mandanten.ini", "TheraPiMandanten", "MAND-IK" & i.ToString, False, ""))
        Next i
        ComboBox_IK.SelectedIndex = 0

        ' Pfad zu den Icons ermitteln
        PictureBox1_Icon.ImageLocation = My.Settings.TP_Pfad & "\icons\wochenplan.png"

    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        Dim textOK As Boolean = True
        ' Each character must appear in the allowed list; an empty text passes here and is only
        ' stopped later when writing.
        For i As Integer = 1 To TextBox1_Text.Text.Length
            If InStr("0123456789-_.:,;!§$%&/()?*+#<>| abcdefghijklmnopqrstuvwxyzßABCDEFGHIJKLMNOPQRSTUVWXYZäöüÄÖÜ",
                     TextBox1_Text.Text.Substring(i - 1, 1)) = 0 Then textOK = False
        Next i
        Dim Menütext As String = TextBox1_Text.Text
        If Not textOK Then
            MessageBox.Show("Es können keine (besonderen) Sonderzeichen im Text verwendet werden!",
                            "Bitte korrigieren Sie Ihre Angaben", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The new entry number is the stored count plus one, so a count of "3" makes the keys
        ' UserTaskTitel4, UserIcon4 and UserTaskExecute4; a missing count starts at 1.
        Dim nrTaskToAdd As Integer = CInt(Val(iniLesen("usertask.ini", "UserTasks", "AnzahlUserTasks", True, "0")) + 1)
        Dim usertaskAusführen As String = """" & Application.ExecutablePath & """"
        ' All backslashes become forward slashes, even inside the quoted program path.
        usertaskAusführen = Replace(usertaskAusführen, "\", "/")
        Dim iconPath As String = ""
        ' The icon is stored only if an image actually loaded, not merely because a path was set.
        If Not PictureBox1_Icon.Image Is Nothing Then iconPath = Replace(PictureBox1_Icon.ImageLocation, "\", "/")
        Dim parameter As String = ""
        ' The placeholder item gives Val 0, so no -M option is added until a client number is
        ' picked.
        If RadioButton_mitParameter.Checked And Val(ComboBox_IK.Text) > 0 Then parameter &= " -M:" & Val(ComboBox_IK.Text).ToString

        If RadioButton_mitParameter.Checked And TextBox_User.Text.Length > 0 Then parameter &= " -U:" & tpVerschluesseln(TextBox_User.Text, "")

        If RadioButton_mitParameter.Checked And RadioButton_multistart.Checked Then
            parameter &= " -multistart"
        ElseIf RadioButton_mitParameter.Checked Then
            parameter &= " -singlestart"
        End If

        If parameter.Length > 0 Then
            ' Each option already begins with a space, so the command gets two spaces before the
            ' first option, e.g. "C:/tp/x.exe"  -M:123 -singlestart.
            parameter = " " & parameter
            usertaskAusführen &= parameter
        End If

        If MessageBox.Show("Es wird folgender Eintrag in 'usertask.ini' erzeugt:" & vbNewLine & vbNewLine &
        "AnzahlUserTasks = " & nrTaskToAdd.ToString & vbNewLine &
        "UserTaskTitel" & nrTaskToAdd.ToString & " = " & Menütext & vbNewLine &
        "UserIcon" & nrTaskToAdd.ToString & " = " & iconPath & vbNewLine &
        "UserTaskExecute" & nrTaskToAdd.ToString & " = " & usertaskAusführen,
        "Menüeintrag für Wochenplan in Thera-Pi [Optionen]", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            ' An empty text writes nothing, but the form still closes below.
            If Menütext.Length > 0 Then
                iniSchreiben("usertask.ini", "UserTasks", "AnzahlUserTasks", nrTaskToAdd.ToString)
                iniSchreiben("usertask.ini", "UserTasks", "UserTaskTitel" & nrTaskToAdd.ToString, Menütext)
                ' The UserIcon key is skipped when there is no icon, yet the count still moves up.
                If iconPath.Length > 0 Then iniSchreiben("usertask.ini", "UserTasks", "UserIcon" & nrTaskToAdd.ToString, iconPath)
                iniSchreiben("usertask.ini", "UserTasks", "UserTaskExecute" & nrTaskToAdd.ToString, usertaskAusführen)
            End If
        End If
        ' The form closes whether the preview was confirmed or cancelled.
        Me.Close()

    End Sub

    Private Sub Form_UserTaskEintrag_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing the form by any path sets vTastensperre to True.
        vTastensperre = True
    End Sub

End Class
