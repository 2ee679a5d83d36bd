' Lets the user edit a list of appointment templates, each a title and a template file name, for
' one of two output kinds chosen by Parameter.Text at load: "Drucker" uses the TERMIN_DRUCK
' section and shtml files, "ESCPOS" uses TERMIN_ESCPOS and tpl files. The grid always ends with a
' placeholder row that becomes a real entry once a file is picked for it. OK writes every row
' except that placeholder to wochenplan.ini and then rebuilds both module-level template arrays
' from the file. With Option Compare Text, the mode checks and the path comparison ignore case.
Option Compare Text
Imports System.Windows.Forms
Imports Wochenplan.Module_Allgemein

Public Class Terminvorlage_Auswahl
    ''' <summary>
    ''' INI section chosen in Load and used by OK_Button_Click. It stays empty if Parameter.Text
    ''' matches neither mode.
    ''' </summary>
    Dim vSection As String

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK

        ' Minus one leaves out the trailing placeholder row, so three templates plus the
        ' placeholder (four rows) store Anzahl=3.
        Call iniSchreiben("wochenplan.ini", vSection, "Anzahl", (DataGridView1.Rows.Count - 1).ToString)

        Dim i As Integer
        For i = 1 To DataGridView1.Rows.Count - 1
            ' Grid row i-1 is stored under key i, so the INI keys are numbered from 1.
            Call iniSchreiben("wochenplan.ini", vSection, "Titel" & i.ToString, DataGridView1.Rows.Item(i - 1).Cells(0).Value)
            Call iniSchreiben("wochenplan.ini", vSection, "File" & i.ToString, DataGridView1.Rows.Item(i - 1).Cells(1).Value)
        Next i

        ' Both arrays are reloaded from the INI file, not only the edited section. Row 0 holds
        ' titles and row 1 holds files; column 0 holds the count and FilePraxis, and columns 1..n
        ' hold the entries. A missing Anzahl gives Val("")=0, an array of size (1,0), and a loop
        ' that does not run.
        ReDim vTerminvorlage_Druck(1, Val(iniLesen("wochenplan.ini", "TERMIN_DRUCK", "Anzahl", False, "")))
        vTerminvorlage_Druck(0, 0) = (Val(iniLesen("wochenplan.ini", "TERMIN_DRUCK", "Anzahl", False, ""))).ToString
        vTerminvorlage_Druck(1, 0) = iniLesen("wochenplan.ini", "TERMIN_DRUCK", "FilePraxis", False, "")
        For j As Double = 1 To Val(vTerminvorlage_Druck(0, 0))
            vTerminvorlage_Druck(0, j) = iniLesen("wochenplan.ini", "TERMIN_DRUCK", "Titel" & j.ToString, False, "")
            vTerminvorlage_Druck(1, j) = iniLesen("wochenplan.ini", "TERMIN_DRUCK", "File" & j.ToString, False, "")
        Next j
        ReDim vTerminvorlage_ESCPOS(1, Val(iniLesen("wochenplan.ini", "TERMIN_ESCPOS", "Anzahl", False, "")))
        vTerminvorlage_ESCPOS(0, 0) = (Val(iniLesen("wochenplan.ini", "TERMIN_ESCPOS", "Anzahl", False, ""))).ToString
        vTerminvorlage_ESCPOS(1, 0) = iniLesen("wochenplan.ini", "TERMIN_ESCPOS", "FilePraxis", False, "")
        For j As Double = 1 To Val(vTerminvorlage_ESCPOS(0, 0))
            vTerminvorlage_ESCPOS(0, j) = iniLesen("wochenplan.ini", "TERMIN_ESCPOS", "Titel" & j.ToString, False, "")
            vTerminvorlage_ESCPOS(1, j) = iniLesen("wochenplan.ini", "TERMIN_ESCPOS", "File" & j.ToString, False, "")
        Next j

        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Terminvorlage_Auswahl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DataGridView1.Rows.Clear()
        If Parameter.Text = "Drucker" Then
            vSection = "TERMIN_DRUCK"
            OpenFileDialog1.Filter = "shtml-Vorlagen|*.shtml|Alle Dateien|*.*"

            ' Column 0 holds the count as text, so entries start at index 1.
            For j As Double = 1 To Val(vTerminvorlage_Druck(0, 0))
                DataGridView1.Rows.Add(vTerminvorlage_Druck(0, j), vTerminvorlage_Druck(1, j), "Datei", "löschen", "Code")
            Next
        ElseIf Parameter.Text = "ESCPOS" Then
            vSection = "TERMIN_ESCPOS"
            OpenFileDialog1.Filter = "ESCPOS-Vorlagen|*.tpl|Alle Dateien|*.*"

            For j As Double = 1 To Val(vTerminvorlage_ESCPOS(0, 0))
                DataGridView1.Rows.Add(vTerminvorlage_ESCPOS(0, j), vTerminvorlage_ESCPOS(1, j), "Datei", "löschen", "Code")
            Next
        End If
        ' Placeholder row with a "Neu" file button and empty delete and code cells.
        DataGridView1.Rows.Add("neue Bezeichnung", "Dateiname", "Neu", "", "")
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Try
            ' Header clicks report RowIndex -1.
            If e.RowIndex < 0 Then Exit Sub
            If e.ColumnIndex = 2 Then       'Datei Öffnen
                OpenFileDialog1.InitialDirectory = vPfadVorlagen & vMandant
                OpenFileDialog1.FileName = DataGridView1.Rows.Item(e.RowIndex).Cells(1).Value
                OpenFileDialog1.CheckFileExists = True

                If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Accepts only a file lying directly in the template folder: joining that
                    ' folder with the bare file name must reproduce the selected full path. Only
                    ' the file name is stored in the grid.
                    If IO.Path.Combine(OpenFileDialog1.InitialDirectory, OpenFileDialog1.SafeFileName) = OpenFileDialog1.FileName Then
                        DataGridView1.Rows.Item(e.RowIndex).Cells(1).Value = OpenFileDialog1.SafeFileName
                        ' Picking a file for the placeholder row turns it into a normal entry and
                        ' appends a fresh placeholder.
                        If e.RowIndex = DataGridView1.Rows.Count - 1 Then
                            DataGridView1.Rows.Item(e.RowIndex).Cells(2).Value = "Datei"
                            DataGridView1.Rows.Item(e.RowIndex).Cells(3).Value = "löschen"
                            DataGridView1.Rows.Item(e.RowIndex).Cells(4).Value = "Code"
                            DataGridView1.Rows.Add("neue Bezeichnung", "Dateiname", "Neu", "", "")
                        End If
                    Else
                        MessageBox.Show("Das Verzeichnis ist ungültig!")
                    End If
                End If
            ElseIf e.ColumnIndex = 3 Then   'Vorlage löschen
                ' The upper bound excludes the last row, so the placeholder can never be removed.
                If e.RowIndex > -1 AndAlso e.RowIndex < DataGridView1.Rows.Count - 1 AndAlso
                        MessageBox.Show("Sind Sie sicher, dass Sie die gewählte Vorlage aus der Liste entfernen wollen?",
                                        "Sicherheitsfrage", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    DataGridView1.Rows.Remove(DataGridView1.Rows.Item(e.RowIndex))
                End If
            ElseIf e.ColumnIndex = 4 Then    'Quellcode
                If Parameter.Text = "Drucker" Then
                    ' The editor receives "mode,full path" in its Parameter field. The path is
                    ' built from the template folder and the stored file name.
                    HTML_Editor.Parameter.Text = "Vorlage HTML," & vPfadVorlagen & vMandant & "\" & DataGridView1.Rows.Item(e.RowIndex).Cells(1).Value
                End If
                If Parameter.Text = "ESCPOS" Then
                    HTML_Editor.Parameter.Text = "Vorlage ESCPOS," & vPfadVorlagen & vMandant & "\" & DataGridView1.Rows.Item(e.RowIndex).Cells(1).Value
                End If
                HTML_Editor.ShowDialog()
            End If
        Catch ex As Exception
            ' Any exception from the cell actions is passed to ErrorLogging instead of escaping
            ' the handler.
            Call ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
End Class
