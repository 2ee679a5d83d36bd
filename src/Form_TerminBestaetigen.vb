' Confirms one treatment date for a prescription. On load it reads the prescription row from
' verordn and counts how often each of its up to four position numbers already appears in the
' stored TERMINE history. It then shows those positions in a grid whose check cells lock once the
' prescribed count is reached. On confirmation, or automatically for a hidden call with one open
' position, SpeichernUndEnde appends a line to TERMINE; if that update hits no row, it marks a
' group appointment slot instead. The properties must be set before the form loads, because Load
' reads them. Option Compare Text makes the = and > string comparisons here case-insensitive.
Option Compare Text
Public Class Form_TerminBestaetigen

    ''' <summary>
    ''' False asks Initialisieren to save without user interaction; it is set to True whenever that
    ''' shortcut does not apply.
    ''' </summary>
    Private pSichtbarkeit As Boolean
    Private pKursID, pNr As Integer
    Private pBehandlerindex As Integer
    Private pN, pT As String
    Private pDatum As Date

    ''' <summary>
    ''' Per-slot data for POS1..POS4, indexed 0..3; vPosFrei(I) stays True while the used count is
    ''' below ANZAHL.
    ''' </summary>
    Private vPosNr(3), vPosBez(3) As String
    Private vAnzahl(3) As Integer
    Private vHMRaktiv As Boolean
    ''' <summary>
    ''' TERMINE text as read at load; the save WHERE clause reuses it, so the update only succeeds
    ''' if the row is unchanged.
    ''' </summary>
    Private vTermine As String
    Private vPreisgruppe As Integer
    Private vPosFrei(3) As Boolean

    WriteOnly Property Sichtbarkeit As Boolean
        Set(value As Boolean)
            pSichtbarkeit = value
        End Set
    End Property

    WriteOnly Property KursID As Integer
        Set(value As Integer)
            pKursID = value
        End Set
    End Property

    WriteOnly Property Teilnehmernummer As Integer
        Set(value As Integer)
            pNr = value
        End Set
    End Property

    WriteOnly Property Behandlerindex As Integer
        Set(value As Integer)
            pBehandlerindex = value
        End Set
    End Property

    WriteOnly Property Rezept As String
        Set(value As String)
            pN = value
        End Set
    End Property

    ''' <summary>
    ''' Readable so the caller can pick up the result; after a successful save it holds the
    ''' ®-prefixed name, cut to 25 characters.
    ''' </summary>
    Property Patient As String
        Get
            Return pT
        End Get
        Set(value As String)
            pT = value
        End Set
    End Property

    WriteOnly Property Behandlungsdatum As Date
        Set(value As Date)
            pDatum = value
        End Set
    End Property

    Private Sub Form_TerminBestaetigen_Load(sender As Object, e As EventArgs) Handles Me.Load
        Initialisieren()
    End Sub

    Private Sub Initialisieren()
        vPosNr = New String(3) {}
        vPosBez = New String(3) {}
        vAnzahl = New Integer(3) {}
        ' Only the part before the first backslash is used, both as REZ_NR and as the value
        ' compared with the two-letter codes below.
        Dim vRezeptTeile() As String = Split(pN, "\", 2, CompareMethod.Text)

        GroupBox1.Text = pDatum.ToString("ddd dd.MM.yyyy") & "     " & pT & "     " & pN

        'HMRAbrechnung prüfen =============
        Dim SQLconnection, SQLcommand, SQLdataReader As Object
        SQLconnection = newSQLconnection()
        SQLcommand = newSQLcommand()
        SQLcommand.Connection = SQLconnection
        SQLdataReader = newSQLdataReader()
        'Verordnung lesen -----------
        SQLcommand.CommandText = "SELECT * FROM verordn WHERE REZ_NR = '" & parseSQLwhere(vRezeptTeile(0)) & "' LIMIT 1"
        SQLdataReader = SQLcommand.ExecuteReader
        Dim SQLi As Integer
        With SQLdataReader
            ' LIMIT 1 allows at most one pass; with no match the positions stay Nothing, so every
            ' grid row is hidden later.
            Do While SQLdataReader.Read
                For SQLi = 1 To 4
                    vPosNr(SQLi - 1) = .Item("POS" & SQLi.ToString)
                    vPosBez(SQLi - 1) = .Item("KUERZEL" & SQLi.ToString)
                    vAnzahl(SQLi - 1) = Val(.Item("ANZAHL" & SQLi.ToString).ToString)
                Next
                If .Item("TERMINE") Is System.DBNull.Value Then vTermine = "" Else vTermine = .Item("TERMINE")
                vPreisgruppe = Val(.Item("PREISGRUPPE").ToString)
            Loop
        End With

        'Aufräumen
        SQLdataReader.Close()
        SQLconnection.Close()
        SQLcommand.Dispose()
        SQLconnection.Dispose()

        ' Physio is the section for any value not listed below.
        Dim vSparte As String = "HMRAbrechnung_Physio"
        If vRezeptTeile(0) = "MA" Then
            vSparte = "HMRAbrechnung_Massage"
        ElseIf vRezeptTeile(0) = "ER" Then
            vSparte = "HMRAbrechnung_Ergo"
        ElseIf vRezeptTeile(0) = "LO" Then
            vSparte = "HMRAbrechnung_Logo"
        ElseIf vRezeptTeile(0) = "RH" Then
            vSparte = "HMRAbrechnung_Reha"
        ElseIf vRezeptTeile(0) = "PO" Then
            vSparte = "HMRAbrechnung_Podo"
        ElseIf vRezeptTeile(0) = "RS" Then
            vSparte = "HMRAbrechnung_Rsport"
        ElseIf vRezeptTeile(0) = "FT" Then
            vSparte = "HMRAbrechnung_Ftrain"
        End If

        Dim vStr As String
        ' The key carries the price group number, e.g. group 3 reads HMRAbrechnung3 in the chosen
        ' section; only the exact value "1" turns on the HMR check in SpeichernUndEnde.
        vStr = iniLesen("preisgruppen.ini", vSparte, "HMRAbrechnung" & vPreisgruppe.ToString, True, "")

        If vStr = "1" Then vHMRaktiv = True Else vHMRaktiv = False

        'Termin schon erfasst? -------
        If InStr(vTermine, pDatum.ToString("yyyy-MM-dd"), CompareMethod.Text) > 0 Then
            MessageBox.Show("Behandlung ist an diesem Tag bereits erfasst.", Application.ProductName & " - Terminbestätigung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If

        'Daten auswerten =================
        Dim vP(3) As Integer
        Dim vTermin(), vSPLIT(), STrennzeichen() As String
        Dim CTrennzeichen() As Char
        Dim I, vC, G As Integer
        ReDim vTermin(0), vSPLIT(0)
        ReDim CTrennzeichen(2)
        ' Assigning vbCrLf to a Char keeps only its first character, so the separators are CR, CR
        ' and LF; the empty pieces between CR and LF have one field and fail the five-field check.
        CTrennzeichen(0) = vbCrLf
        CTrennzeichen(1) = vbCrLf
        CTrennzeichen(2) = vbLf
        ReDim STrennzeichen(0)

        For I = 0 To 3

            vP(I) = 0
            If vPosNr(I) > "" Then
                'Termine ---------------
                vTermin = vTermine.Split(CTrennzeichen)
                For vC = 1 To vTermin.Length
                    vSPLIT = Split(vTermin(vC - 1), "@")
                    ' Only lines with exactly five @ fields count, matching the format written on
                    ' save; field 3 holds the comma list of position numbers.
                    If vSPLIT.Length = 5 Then
                        STrennzeichen = Split(vSPLIT(3), ",")
                        For G = 1 To STrennzeichen.Length
                            If STrennzeichen(G - 1) = vPosNr(I) Then vP(I) += 1
                        Next
                    End If
                Next

                ' Two slots with the same number each counted every occurrence, so the count is
                ' split. The lower slot gets the rounded-up half and the higher slot the
                ' rounded-down half: 5 uses in slots 0 and 1 give 3 and 2, while 4 uses give 2 and
                ' 2. Only the first matching pair in this ElseIf chain is handled.
                If vPosNr(0) = vPosNr(1) Then
                    If I = 0 Or I = 1 Then
                        'jede 2. Behandlung erst wieder in Position 2:
                        'bei einer Positionsnr 1 wenn rest 2 frei ist
                        If vP(I) / 2 <> vP(I) \ 2 Then
                            If I = 0 Then
                                vP(I) \= 2
                                vP(I) += 1
                            Else
                                vP(I) \= 2
                            End If
                        Else
                            vP(I) \= 2
                        End If
                    End If
                ElseIf vPosNr(2) = vPosNr(1) Then
                    If I = 2 Or I = 1 Then
                        If vP(I) / 2 <> vP(I) \ 2 Then
                            If I = 1 Then
                                vP(I) \= 2
                                vP(I) += 1
                            Else
                                vP(I) \= 2
                            End If
                        Else
                            vP(I) \= 2
                        End If
                    End If
                ElseIf vPosNr(0) = vPosNr(2) Then
                    If I = 0 Or I = 2 Then
                        If vP(I) / 2 <> vP(I) \ 2 Then
                            If I = 0 Then
                                vP(I) \= 2
                                vP(I) += 1
                            Else
                                vP(I) \= 2
                            End If
                        Else
                            vP(I) \= 2
                        End If
                    End If
                End If
            End If

            vPosFrei(I) = vP(I) < vAnzahl(I)
        Next

        DataGridView1.Rows.Clear()
        ' SQLi is reused to count visible rows, starting at 4 and dropping by one per empty slot.
        SQLi = 4
        For I = 0 To 3
            ' The check column holds the strings "FALSE" and "TRUE", not Booleans; the click
            ' handler and SpeichernUndEnde compare those strings.
            DataGridView1.Rows.Add("FALSE", vPosBez(I), vP(I).ToString, vAnzahl(I).ToString)
            DataGridView1.Rows(I).Cells(0).ReadOnly = Not vPosFrei(I)
            If vPosNr(I) > "" Then
                DataGridView1.Rows(I).Visible = True
            Else
                DataGridView1.Rows(I).Visible = False
                SQLi -= 1
            End If
        Next I
        '' Leistung vorbesetzen, falls Aufruf ohne GUI-Anzeige und keine HMR-Goodie-Option vorhanden
        If pSichtbarkeit = False Then
            If SQLi = 1 Then
                If DataGridView1.Rows(0).Cells(0).ReadOnly = False Then
                    DataGridView1.Rows(0).Cells(0).Value = "TRUE"
                    SpeichernUndEnde()
                    Exit Sub
                End If
            End If
        End If
        pSichtbarkeit = True

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            ' A cell can only be switched on while its slot is free; a click on a "TRUE" cell or
            ' on a locked slot sets it to "FALSE".
            If vPosFrei(e.RowIndex) And sender.rows(e.RowIndex).cells(e.ColumnIndex).value = "FALSE" Then
                sender.rows(e.RowIndex).cells(e.ColumnIndex).value = "TRUE"
            Else
                sender.rows(e.RowIndex).cells(e.ColumnIndex).value = "FALSE"
            End If
        End If
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        SpeichernUndEnde()
    End Sub

    Private Sub Form_TerminBestaetigen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Sets a flag held outside this form on every close, whatever the result.
        vTastensperre = True
    End Sub


    Private Sub SpeichernUndEnde()
        Dim vEnde As Boolean = True
        Dim vLeistung As String = ""
        Dim VSplit(0) As String
        Dim vRezeptTeile() As String = Split(pN, "\", 2, CompareMethod.Text)
        Dim I As Integer

        'Leistung auswerten
        For I = 0 To 2
            If DataGridView1.Rows(I).Cells(0).Value = "TRUE" Then
                If vLeistung <> "" Then vLeistung &= ","
                vLeistung &= vPosNr(I)
            End If
        Next
        ' With HMR active, rows 0 to 2 must give one position or two identical ones: "X" and "X,X"
        ' pass, while "", "X,Y" or three entries block saving.
        If vHMRaktiv Then
            '' nur 1 oder 2 STK. der gleichen Pos. Nr., bei HMR
            VSplit = Split(vLeistung, ",")
            If vLeistung = "" Then
                vEnde = False
            ElseIf VSplit.Length > 2 Then
                vEnde = False
            ElseIf VSplit.Length = 2 Then
                If VSplit(0) <> VSplit(1) Then vEnde = False
            End If
        End If
        If DataGridView1.Rows(3).Cells(0).Value = "TRUE" Then
            If vLeistung <> "" Then vLeistung &= ","
            vLeistung &= vPosNr(3)
        End If

        'Speicherbeginn =================
        Dim SQLconnection, SQLcommand, SQLdataReader As Object
        Dim SQLstring, SQLwhere As String
        ' Cancel is the default result; only the full success path sets OK.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        If Not vEnde Then
            MessageBox.Show("Behandlung ist so voraussichtlich nicht abrechenbar, deshalb ist Terminbestätigung hier nicht möglich.", Application.ProductName & " - Terminbestätigung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If
        SQLconnection = newSQLconnection()
        SQLcommand = newSQLcommand()
        SQLcommand.Connection = SQLconnection
        SQLdataReader = newSQLdataReader()
        SQLwhere = "'"
        'Verordnung lesen -----------
        SQLstring = "SELECT * FROM verordn WHERE REZ_NR = '" & parseSQLwhere(vRezeptTeile(0)) & "' LIMIT 1"
        SQLcommand.CommandText = SQLstring
        SQLdataReader = SQLcommand.ExecuteReader
        'Verordnung schreiben -----------
        SQLstring = "UPDATE verordn SET TERMINE = '"
        With SQLdataReader
            Do While SQLdataReader.Read
                If .Item("TERMINE") Is System.DBNull.Value And vTermine = "" Then
                    If SQLstring > "UPDATE verordn SET TERMINE = '" Then SQLstring &= vbLf
                    ' New entry is date@matchcode@@positions@isodate plus LF, which gives the five
                    ' fields counted on load; checking two rows with the same number puts it twice
                    ' into field 3.
                    SQLstring &= parseSQL(pDatum.ToString("dd.MM.yyyy") & "@" & Matchcode(Behandler(pBehandlerindex)) & "@@" & vLeistung & "@" & pDatum.ToString("yyyy-MM-dd") & vbLf)
                    SQLwhere = "' AND TERMINE IS NULL"
                Else
                    SQLstring &= parseSQL(.Item("TERMINE") & pDatum.ToString("dd.MM.yyyy") & "@" & Matchcode(Behandler(pBehandlerindex)) & "@@" & vLeistung & "@" & pDatum.ToString("yyyy-MM-dd") & vbLf)
                    ' The WHERE clause pins the TERMINE value seen at load, or NULL, so a row
                    ' changed since then makes ExecuteNonQuery return 0 and the group fallback
                    ' runs.
                    SQLwhere = "' AND TERMINE = '" & parseSQL(vTermine) & "'"
                End If
            Loop
        End With
        SQLstring &= "'"
        SQLstring &= " WHERE REZ_NR = '" & parseSQL(vRezeptTeile(0)) & SQLwhere
        SQLdataReader.Close()
        SQLcommand.CommandText = SQLstring
        ' Zero rows also result when no verordn row was read, since SQLwhere then stays a bare
        ' closing quote.
        If SQLcommand.ExecuteNonQuery() = 0 Then
            'Gruppentermin aktualisieren ---------------------
            If vTerminstatusString(2) <> "Funktion_nicht_verwenden" And pNr > 0 Then
                ' Marks the slot T<pNr> of the group appointment by prefixing ® to the name, cut
                ' to 25 characters, and only while the slot still holds the plain name.
                SQLstring = "UPDATE flexkcgruppentermine SET T" & pNr.ToString & "='" & parseSQL(Strings.Left("®" & pT, 25)) & "' WHERE (id=" & pKursID.ToString & " AND T" & pNr.ToString & "='" & parseSQL(pT) & "')"
                SQLcommand.CommandText = SQLstring
                If SQLcommand.ExecuteNonQuery() = 0 Then
                    'Aufräumen
                    SQLconnection.Close()
                    SQLcommand.Dispose()
                    SQLconnection.Dispose()

                    MessageBox.Show("Terminbestätigung ist fehlgeschlagen (weder Einzeltermin noch Gruppe gefunden)!", Application.ProductName & " - Terminbestätigung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()
                    Exit Sub
                End If
            Else
                'Aufräumen
                SQLconnection.Close()
                SQLcommand.Dispose()
                SQLconnection.Dispose()

                MessageBox.Show("Terminbestätigung ist fehlgeschlagen (kein Einzeltermin gefunden)!", Application.ProductName & " - Terminbestätigung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
        End If

        'Aufräumen
        SQLconnection.Close()
        SQLcommand.Dispose()
        SQLconnection.Dispose()

        ' Gives Patient the same marked value as the group slot; this also happens when the
        ' verordn update succeeded.
        pT = Strings.Left("®" & pT, 25)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
