Option Compare Text

''' <summary>
''' User control that lists the appointments found for a name/code pair in DataGridView1. It
''' remembers the last pair so the menu items can reload it, and it can pass selected rows on to the
''' Terminliste form or jump to a row's date.
''' </summary>
Public Class UC_Assistent
    Friend vAssistCheck As Boolean
    ''' <summary>
    ''' Holds the last pName passed to Aktualisieren. The refresh menu item and the period combo box
    ''' replay it.
    ''' </summary>
    Dim vLetzterName As String = ""
    ''' <summary>
    ''' Holds the last pCode passed to Aktualisieren, replayed together with vLetzterName.
    ''' </summary>
    Dim vLetzterCode As String = ""
    ''' <summary>
    ''' Set on every Aktualisieren call from element 1 of the getIDarray result: a dd.MM.yyyy
    ''' string, or empty when no date was found.
    ''' </summary>
    Friend vRezeptDatum As String
    ''' <summary>
    ''' Set from element 2 of the getIDarray result, always the text "TRUE" or "FALSE".
    ''' </summary>
    Friend vRezeptDringlich As String

    ''' <summary>
    ''' Returns a string array with this layout: 0 is the patient id or "-1", 1 is the date, 2 is
    ''' the urgency flag, and every index from 3 up holds a distinct REZ_NR of that patient. The
    ''' caller must pass a command that is already bound to a connection. MyDataReader is reassigned
    ''' ByRef and closed after each query, so the caller can reuse the same objects afterwards.
    ''' </summary>
    Public Function getIDarray(pT As String, pN As String, ByRef MyConnection As Object, ByRef MyCommand As Object, ByRef MyDataReader As Object)
        '----------
        '0: Verweis auf Patienten ID
        '1: Rezeptdatum
        '2: Dringlich (TRUE/FALSE)
        '----------
        Dim codeArray(2) As String
        ' "-1" is the marker for "no patient found". Every later test, here and in Aktualisieren,
        ' compares against this exact string.
        codeArray(0) = "-1"
        codeArray(1) = ""
        codeArray(2) = "FALSE"

        Dim tempREZ = pN
        Dim myKommando As String
        ' Cuts a backslash suffix from the number, for example "R12\2" becomes "R12". This only
        ' happens when the backslash is not the first character.
        If pN.IndexOf("\") > 0 Then tempREZ = Strings.Left(pN, pN.IndexOf("\"))
        If Len(tempREZ) > -1 Then
            '----------
            myKommando = "SELECT PAT_INTERN, REZ_DATUM, DRINGLICH FROM verordn WHERE REZ_NR='" & parseSQLwhere(tempREZ) & "'"
            MyCommand.CommandText = myKommando

            MyDataReader = MyCommand.ExecuteReader
            Do While MyDataReader.Read
                ' Val turns the text into a number before it is stored as a string. If several
                ' rows match, the last row read wins.
                codeArray(0) = Val(MyDataReader("PAT_INTERN").ToString())
                ' A non-empty date is parsed and reformatted to dd.MM.yyyy. An empty value keeps
                ' the "" default.
                If MyDataReader("REZ_DATUM").ToString <> "" Then codeArray(1) = Convert.ToDateTime(MyDataReader("REZ_DATUM").ToString).ToString("dd.MM.yyyy")
                ' Only the exact value "T" marks the entry as urgent; any other value leaves
                ' "FALSE".
                If MyDataReader("DRINGLICH").ToString() = "T" Then codeArray(2) = "TRUE"
            Loop
            MyDataReader.close()
            '----------
            If codeArray(0) = "-1" Then
                myKommando = "SELECT PAT_INTERN FROM faktura WHERE REZ_NR = '" & parseSQLwhere(tempREZ) & "'"
                MyCommand.CommandText = myKommando

                MyDataReader = MyCommand.ExecuteReader
                Do While MyDataReader.Read
                    codeArray(0) = Val(MyDataReader("PAT_INTERN").ToString())
                Loop
                MyDataReader.close()
            End If
            ' Last fallback: the id is taken from the text after the final backslash of pT, for
            ' example "Name\57" gives 57. A zero or non-numeric tail leaves "-1".
            If codeArray(0) = "-1" AndAlso pT.IndexOf("\") > 0 Then
                Dim tempA() = Split(pT, "\")
                If Val(tempA(tempA.Length - 1)) > 0 Then
                    codeArray(0) = Val(tempA(tempA.Length - 1))
                End If
            End If
        End If
        '----------
        If codeArray(0) <> "-1" Then
            myKommando = "SELECT REZ_NR FROM verordn WHERE PAT_INTERN = '" & parseSQLwhere(codeArray(0)) & "'"
            MyCommand.CommandText = myKommando

            MyDataReader = MyCommand.ExecuteReader
            Do While MyDataReader.Read
                ' The search covers the whole array, so a number already taken from verordn is not
                ' added again from faktura.
                If Array.IndexOf(codeArray, MyDataReader("REZ_NR").ToString) = -1 Then
                    ' In VB, ReDim to the current Length adds exactly one slot. A length of 3
                    ' becomes an upper bound of 3, which means a length of 4.
                    ReDim Preserve codeArray(codeArray.Length)
                    codeArray(codeArray.Length - 1) = MyDataReader("REZ_NR").ToString()
                End If
            Loop
            MyDataReader.close()

            myKommando = "SELECT REZ_NR FROM faktura WHERE PAT_INTERN = '" & parseSQLwhere(codeArray(0)) & "'"
            MyCommand.CommandText = myKommando

            MyDataReader = MyCommand.ExecuteReader
            Do While MyDataReader.Read
                If Array.IndexOf(codeArray, MyDataReader("REZ_NR").ToString) = -1 Then
                    ReDim Preserve codeArray(codeArray.Length)
                    codeArray(codeArray.Length - 1) = MyDataReader("REZ_NR").ToString()
                End If
            Loop
            MyDataReader.close()

            ' Only the last element is trimmed. When nothing was appended, that element is the
            ' flag at index 2.
            codeArray(codeArray.Length - 1) = Trim(codeArray(codeArray.Length - 1))
        End If

        ' The result has length 3 when no id was found or when the patient has no prescription
        ' numbers.
        Return codeArray
    End Function

    ''' <summary>
    ''' Does nothing while WAZaktiv is True. Otherwise it rebuilds the grid in several steps. It
    ''' resolves the id and prescription numbers through getIDarray. It then reads matching group
    ''' rows into parallel arrays and queries the data table. Last, it adds one grid row for each
    ''' qualifying slot of each record.
    ''' </summary>
    Public Sub Aktualisieren(pName As String, pCode As String)
        If WAZaktiv = False Then

            vLetzterName = pName
            vLetzterCode = pCode

            ' Clearing first matters because new rows take Rows.Count as their running number,
            ' which stays consecutive only from zero.
            DataGridView1.Rows.Clear()

            DataGridView1.ColumnHeadersDefaultCellStyle.Font = New Font(My.Settings.Schriftart, FontStyle.Bold)
            DataGridView1.DefaultCellStyle.Font = My.Settings.Schriftart
            DataGridView1.RowsDefaultCellStyle.BackColor = Color.White
            DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            Dim MyConnection0 As Object = Nothing
            Dim MyCommand0 As Object = Nothing
            Dim MyDataReader0 As Object = Nothing
            Try
                ' Both the normal path and the Catch block reset the cursor to the default.
                Cursor = Cursors.WaitCursor
                '###########################################################################################################################
                Dim tempOBJECT(5) As String
                Dim Mdauer(1) As Integer
                Dim temptime(1) As Integer

                MyConnection0 = newSQLconnection()
                ' One command object is bound to the connection and reused for every query; only
                ' its CommandText is replaced each time.
                MyCommand0 = newSQLcommand()
                MyCommand0.Connection = MyConnection0
                MyDataReader0 = newSQLdataReader()

                Dim rString, sString As String
                Dim rCheck As Boolean
                Dim usedGruppenNamen(), usedGruppenCodes(), usedGruppenTimes() As String
                Dim usedGruppenPosi(), usedGruppenBelegung() As Integer

                Dim tempA(0) As String
                ' tempA layout: 0 is the id or "-1", 1 is the date, 2 is "TRUE"/"FALSE", and from
                ' 3 on come the prescription numbers.
                tempA = getIDarray(pName, pCode, MyConnection0, MyCommand0, MyDataReader0)
                vRezeptDatum = tempA(1)
                vRezeptDringlich = tempA(2)

                ' The parallel group arrays start with one unused slot at index 0. Real entries
                ' begin at index 1, which is why the loop that adds group keys to rString starts
                ' at 1.
                ReDim usedGruppenNamen(0)
                ReDim usedGruppenCodes(0)
                ReDim usedGruppenTimes(59)
                ReDim usedGruppenPosi(0)
                ReDim usedGruppenBelegung(0)

                ' Builds one OR block per column pair T1..T60 / N1..N60. A row matches when a T
                ' column ends with "\" plus the id, or when an N column equals one of the
                ' prescription numbers, either exactly or followed by a backslash.
                sString = "SELECT distinct * FROM flexkcgruppentermine WHERE "
                Dim zlTemp As Integer            '1=TERM1, 2=TERM2, 3=TERM3, 4=TERM4, 
                For zlTemp = 1 To 60
                    ' With no id and no prescription numbers, the condition "0=1" makes the query
                    ' return no rows.
                    If (zlTemp = 1 AndAlso tempA(0) = "-1") And tempA.Length < 4 Then
                        sString += " 0=1 "
                        Exit For
                    End If
                    If zlTemp > 1 Then sString += " OR "   '1=TERM1, 2=TERM2, 3=TERM3, 4=TERM4, ....
                    Dim tempStr = zlTemp.ToString
                    If tempA(0) <> "-1" Then sString = String.Concat(sString, "T", tempStr, " LIKE '%", parseSQL("\" & tempA(0)), "'")
                    Dim zlCount As Integer
                    If tempA.Length > 3 Then
                        sString = String.Concat(sString, " OR N", tempStr, " REGEXP ('")
                        For zlCount = 3 To tempA.Length - 1
                            ' Each number adds two alternatives, "^X$" and "^X\". With two numbers
                            ' A and B the pattern reads ^A$|^A\|^B$|^B\ before parseSQLwhere is
                            ' applied.
                            sString = String.Concat(sString, "^", parseSQLwhere(tempA(zlCount)), "$|^", parseSQLwhere(tempA(zlCount) & "\"))
                            If zlCount < tempA.Length - 1 Then sString = String.Concat(sString, "|")
                        Next
                        sString = String.Concat(sString, "')")
                    End If
                Next
                ' Only the 100 rows with the highest id are read.
                sString += " ORDER BY id DESC LIMIT 100"
                MyCommand0.CommandText() = sString

                '####### Gruppentermine ######################################################################################
                If vTerminstatusString(2) <> "Funktion_nicht_verwenden" Then
                    MyDataReader0 = MyCommand0.ExecuteReader()
                    Do While MyDataReader0.Read()
                        ' The names array grows first. The other arrays are then sized from its
                        ' new Length, so they end up one element longer, and index Length-1 of the
                        ' names array is valid in all of them.
                        ReDim Preserve usedGruppenNamen(usedGruppenNamen.Length)
                        ReDim Preserve usedGruppenCodes(usedGruppenNamen.Length)
                        ' This is scratch space for the current row only, so it is reset on every
                        ' row.
                        ReDim usedGruppenTimes(59)
                        ReDim Preserve usedGruppenPosi(usedGruppenNamen.Length)
                        ReDim Preserve usedGruppenBelegung(usedGruppenNamen.Length)

                        ' The group key is the row id followed by vTerminstatusString(2), passed
                        ' through parseSQLwhere. The lookup of tempPW later applies the same call,
                        ' so the two values compare equally.
                        usedGruppenNamen(usedGruppenNamen.Length - 1) = parseSQLwhere(MyDataReader0("id").ToString & vTerminstatusString(2))
                        ' Vorbereitung and Nachbereitung are minute values. They are later
                        ' subtracted from the duration and shift the displayed start and end
                        ' times.
                        usedGruppenPosi(usedGruppenNamen.Length - 1) = MyDataReader0("Vorbereitung")
                        usedGruppenBelegung(usedGruppenNamen.Length - 1) = MyDataReader0("Nachbereitung")
                        For ix As Integer = 1 To 60
                            ' Skips N columns that are null or blank.
                            If MyDataReader0("N" & ix) IsNot DBNull.Value AndAlso MyDataReader0("N" & ix) > " " Then
                                usedGruppenTimes(ix - 1) = MyDataReader0("N" & ix).ToString
                                For ix2 = 3 To tempA.Length - 1
                                    ' Records which prescription number this group belongs to, by
                                    ' exact match or by number plus a backslash suffix. If several
                                    ' columns match, the last match wins.
                                    If tempA(ix2) = usedGruppenTimes(ix - 1) Or InStr(usedGruppenTimes(ix - 1) & "\", tempA(ix2) & "\") > 0 Then
                                        usedGruppenCodes(usedGruppenNamen.Length - 1) = tempA(ix2)
                                    End If
                                Next
                            End If
                        Next
                    Loop
                    MyDataReader0.Close()
                End If

                '####### Datentermine ######################################################################################
                rString = String.Concat(" REGEXP '")
                ' Builds a REGEXP for the data table from at most 10 prescription numbers, indices
                ' 3 through 12, because the loop exits right after adding index 12.
                For zlTemp = 3 To tempA.Length - 1   '0=ID, 1=RezeptDatum, 2=Dringlich, 3... Rezeptnummer und evtl \1 \2 \3
                    If zlTemp > 3 Then rString = String.Concat(rString, "|")
                    rString = String.Concat(rString, "^", parseSQLwhere(tempA(zlTemp)), "$|^", parseSQLwhere(tempA(zlTemp) & "\"))   'genaue Treffer
                    If zlTemp > 11 Then Exit For
                Next
                'Damit auch die Gruppen mit ins Datenfenster kommen
                For zlTemp = 1 To usedGruppenNamen.Length - 1
                    ' A separator is needed when an earlier term exists. That is the case when
                    ' prescription numbers were written or when this is not the first group.
                    If zlTemp > 1 Or tempA.Length > 3 Then rString = String.Concat(rString, "|")
                    rString = String.Concat(rString, "^", usedGruppenNamen(zlTemp), "$")  'genaue Treffer
                Next
                ' When there are no numbers and no groups, this leaves exactly " REGEXP '' OR".
                ' The per-slot loop checks for that value and skips the N condition.
                rString = String.Concat(rString, "' OR")

                sString = String.Concat("SELECT distinct * FROM ", datenTabelle, " WHERE ")
                sString = String.Concat(sString, "Behandler REGEXP '")

                ' BEHANDLER must start with the two-digit number of an active matchcode. For
                ' example, active entries 3 and 12 give ^03|^12. rCheck tracks whether a separator
                ' is needed.
                For zlTemp = 0 To 99
                    If MatchcodeAktiv(zlTemp) = True Then
                        If rCheck = True Then sString = String.Concat(sString, "|")
                        sString = String.Concat(sString, "^", zlTemp.ToString("00"))
                        rCheck = True
                    End If
                Next
                rCheck = False
                sString = String.Concat(sString, "' AND ")

                If WAZaktiv = True Then
                    sString = String.Concat(sString, "ART>='0' AND (")
                Else
                    ' The window spans the setting times seven days on each side of today, and
                    ' both ends are exclusive. For example, a setting of 4 gives 28 days before to
                    ' 28 days after. A non-numeric setting gives Val 0, so no date passes both
                    ' bounds.
                    sString = String.Concat(sString, "DATUM>'", Today.AddDays(Val(My.Settings.Terminfolge_Darstellungszeitraum) * -7).ToString("yyyy-MM-dd"), "' AND ")
                    sString = String.Concat(sString, "DATUM<'", Today.AddDays(Val(My.Settings.Terminfolge_Darstellungszeitraum) * +7).ToString("yyyy-MM-dd"), "' AND (")
                End If
                ' For each slot up to datenMaxTermine, a record matches when T ends with "\" plus
                ' the id, or N matches rString, or T equals the name and N equals the code. A
                ' blank name or code also accepts NULL.
                For ix = 1 To datenMaxTermine
                    Dim tempStr = ix.ToString

                    If tempA(0) <> "-1" Then sString = String.Concat(sString, "T", tempStr, " LIKE '%", parseSQLwhere("\" & tempA(0)), "' OR ")
                    If rString <> " REGEXP '' OR" Then sString = String.Concat(sString, "N", tempStr, rString)
                    If Trim(pName) > "" Then
                        sString = String.Concat(sString, " (T", tempStr, " = '", parseSQLwhere(Trim(pName)), "'")
                    Else
                        sString = String.Concat(sString, " ((T", tempStr, " = '", parseSQLwhere(Trim(pName)), "' OR T", tempStr, " IS NULL)")
                    End If
                    If Trim(pCode) > "" Then
                        sString = String.Concat(sString, " AND N", tempStr, " = '", parseSQLwhere(Trim(pCode)), "')")
                    Else
                        sString = String.Concat(sString, " AND (N", tempStr, " = '", parseSQLwhere(Trim(pCode)), "' OR N", tempStr, " IS NULL))")
                    End If
                    If ix < datenMaxTermine Then sString = String.Concat(sString, " OR ")
                Next
                ' Only the 255 newest records by DATUM are read.
                sString = String.Concat(sString, ") ORDER BY DATUM DESC LIMIT 255;")
                MyCommand0.CommandText() = sString

                MyDataReader0 = MyCommand0.ExecuteReader()
                Do While MyDataReader0.Read()
                    If (MyDataReader0("BEHANDLER") IsNot DBNull.Value) Then
                        ' BELEGT is the number of used slots. Slot k is read from the columns
                        ' named with k+1, for example T1, N1 and TD1 for slot 0.
                        For zlSlot As Double = 0.0 To (Val(MyDataReader0("BELEGT").ToString()) - 1.0) Step 1.0
                            Dim rueckGruppentermin As Boolean = False
                            Dim tempFW As String = ""
                            Dim tempPW As String = ""
                            ' These values are reset per slot so that a group prefix or group
                            ' times from the previous slot do not carry over.
                            tempOBJECT(3) = ""
                            tempOBJECT(4) = ""
                            ReDim Mdauer(1)

                            If (MyDataReader0("T" & (zlSlot + 1.0).ToString()) IsNot DBNull.Value) Then
                                tempFW = MyDataReader0("T" & (zlSlot + 1.0).ToString())
                            End If
                            If (MyDataReader0("N" & (zlSlot + 1.0).ToString()) IsNot DBNull.Value) Then
                                tempPW = MyDataReader0("N" & (zlSlot + 1.0).ToString())
                            End If
                            ' A slot qualifies in four ways. The first is an exact name and code
                            ' pair. The second is a name ending with "\" plus the id. The third is
                            ' a code ending with the group marker while groups are enabled; this
                            ' also supplies the code and the prep and follow-up minutes. The
                            ' fourth is a code whose part before the backslash is found in tempA.
                            If Trim(tempFW) = Trim(pName) And Trim(tempPW) = Trim(pCode) Then
                                rueckGruppentermin = True
                            ElseIf tempFW.EndsWith("\" & tempA(0).ToString()) Then
                                rueckGruppentermin = True
                            ElseIf tempPW.EndsWith(vTerminstatusString(2)) AndAlso vGruppenVerwenden = True Then
                                rueckGruppentermin = True
                                tempOBJECT(3) = "Gruppentermin "
                                If Array.IndexOf(usedGruppenNamen, parseSQLwhere(tempPW)) > -1 Then
                                    tempOBJECT(4) = String.Concat(usedGruppenCodes(Array.IndexOf(usedGruppenNamen, parseSQLwhere(tempPW))), " ")
                                    Mdauer(0) = usedGruppenPosi(Array.IndexOf(usedGruppenNamen, parseSQLwhere(tempPW)))
                                    Mdauer(1) = usedGruppenBelegung(Array.IndexOf(usedGruppenNamen, parseSQLwhere(tempPW)))
                                End If
                            Else
                                If InStr(tempPW, "\") > 0 Then
                                    ' Keeps only the part before the backslash, for example
                                    ' "R12\2" becomes "R12".
                                    tempPW = Strings.Left(tempPW, InStr(tempPW, "\") - 1)
                                End If
                                If tempPW.Length > 0 Then
                                    If Array.IndexOf(tempA, tempPW) > 0 Then
                                        rueckGruppentermin = True
                                    End If
                                End If
                            End If
                            If rueckGruppentermin = True Then

                                If (MyDataReader0("TD" & (zlSlot + 1.0).ToString()) IsNot DBNull.Value) Then
                                    ' Splits the duration, minus prep and follow-up, into hours
                                    ' and minutes. For example, TD 95, prep 10 and follow-up 5
                                    ' leave 80, which gives 1 and 20, shown as "01:20".
                                    temptime(0) = (Val(MyDataReader0("TD" & (zlSlot + 1.0).ToString())) - Mdauer(0) - Mdauer(1)) \ 60.0
                                    temptime(1) = Val(MyDataReader0("TD" & (zlSlot + 1.0).ToString())) - Mdauer(0) - Mdauer(1) - (temptime(0) * 60)
                                Else
                                    temptime(0) = 0
                                    temptime(1) = 0
                                End If
                                If MyDataReader0("DATUM") IsNot DBNull.Value Then
                                    tempOBJECT(0) = Convert.ToDateTime(MyDataReader0("DATUM")).ToString("ddd dd.MM.yyyy")
                                Else
                                    tempOBJECT(0) = ""
                                End If
                                If MyDataReader0("TS" & zlSlot + 1.0) IsNot DBNull.Value Then
                                    ' The start moves later by the prep minutes, and the end moves
                                    ' earlier by the follow-up minutes below.
                                    tempOBJECT(1) = Convert.ToDateTime(MyDataReader0("TS" & zlSlot + 1.0)).AddMinutes(Mdauer(0)).ToString("HH:mm")
                                Else
                                    tempOBJECT(1) = ""
                                End If
                                If MyDataReader0("TE" & zlSlot + 1.0) IsNot DBNull.Value Then
                                    tempOBJECT(2) = Convert.ToDateTime(MyDataReader0("TE" & zlSlot + 1.0)).AddMinutes(Mdauer(1) * -1).ToString("HH:mm")
                                Else
                                    tempOBJECT(2) = ""
                                End If
                                If MyDataReader0("T" & zlSlot + 1.0) IsNot DBNull.Value Then
                                    ' This text is appended, so group slots show "Gruppentermin "
                                    ' in front of the name.
                                    tempOBJECT(3) &= MyDataReader0("T" & zlSlot + 1.0)
                                Else
                                    tempOBJECT(3) &= ""
                                End If
                                If MyDataReader0("N" & zlSlot + 1.0) IsNot DBNull.Value Then
                                    tempOBJECT(4) &= MyDataReader0("N" & zlSlot + 1.0)
                                Else
                                    tempOBJECT(4) &= ""
                                End If
                                If (MyDataReader0("BEHANDLER").ToString()) IsNot DBNull.Value Then
                                    tempOBJECT(5) = MyDataReader0("BEHANDLER").ToString()
                                Else
                                    tempOBJECT(5) = ""
                                End If


                                ' Behandler holds Byte values. The first two characters of
                                ' BEHANDLER are converted and looked up. A found value goes into
                                ' the row; otherwise -1 is written.
                                If Array.IndexOf(Behandler, Convert.ToByte(Val(sLeft(MyDataReader0("BEHANDLER"), 2)))) > -1 Then

                                    ' Column order is: running number, date, start, duration, end,
                                    ' name, code, matchcode, Behandler value, "TERMIN",
                                    ' prescription date and the urgent flag.
                                    DataGridView1.Rows.Add(DataGridView1.Rows.Count, tempOBJECT(0), tempOBJECT(1), temptime(0).ToString("00") & ":" & temptime(1).ToString("00"), tempOBJECT(2), tempOBJECT(3), tempOBJECT(4), Matchcode(Val(sLeft(tempOBJECT(5), 2))),
                                                       Behandler(Array.IndexOf(Behandler, Convert.ToByte(Val(sLeft(tempOBJECT(5), 2))))), "TERMIN", tempA(1), Convert.ToBoolean(tempA(2)))

                                Else
                                    DataGridView1.Rows.Add(DataGridView1.Rows.Count, tempOBJECT(0), tempOBJECT(1), temptime(0).ToString("00") & ":" & temptime(1).ToString("00"), tempOBJECT(2), tempOBJECT(3), tempOBJECT(4), Matchcode(Val(sLeft(tempOBJECT(5), 2))),
                                                       -1, "TERMIN", tempA(1), Convert.ToBoolean(tempA(2)))

                                End If

                                '###############################
                            End If
                        Next
                    End If
                Loop
                MyDataReader0.Close()
                '###########################################################################################################################
                MyConnection0.Close()
                MyCommand0.Dispose()
                MyConnection0.Dispose()
                Cursor = Cursors.Default

            Catch ex As Exception
                ' The error is logged. Whichever objects were created are released, the cursor is
                ' reset, and the stack trace and message are shown.
                ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                If MyDataReader0 IsNot Nothing Then MyDataReader0.Close()
                If MyCommand0 IsNot Nothing Then MyCommand0.Dispose()
                If MyConnection0 IsNot Nothing Then
                    MyConnection0.Close()
                    MyConnection0.Dispose()
                End If
                Cursor = Cursors.Default
                MessageBox.Show(ex.StackTrace & vbCrLf & vbCrLf & ex.Message, "Fehlermeldung")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies up to 99 selected rows into the global Terminlistenfeld, then opens Terminliste and
    ''' triggers its reload. Index 0 of the second dimension stays unused because tempZZ is
    ''' incremented before each write.
    ''' </summary>
    Private Sub AuswahlAnTerminlisteSenden()
        Try
            Dim _myform = Kalenderblatt

            ' The array is recreated with 7 fields by 100 entries, so earlier selections are
            ' discarded.
            ReDim Terminlistenfeld(6, 99)
            TerminlisteCount = 0
            Dim tempZZ As Integer = 0

            ' Sorting by the running number in descending order lists the rows added last first.
            DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Descending) 'für den Textteil der Druckausgabe

            For ix As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(ix).Selected And tempZZ < 99 Then
                    tempZZ += 1
                    TerminlisteCount += 1
                    ' The date cell holds "ddd dd.MM.yyyy" text. It is parsed back and stored as
                    ' dd.MM.yyyy. The other fields take the start, name, code, duration, end and
                    ' matchcode cells.
                    Terminlistenfeld(0, tempZZ) = Convert.ToDateTime(DataGridView1.Rows(ix).Cells(1).Value).ToString("dd.MM.yyyy")
                    Terminlistenfeld(1, tempZZ) = DataGridView1.Rows(ix).Cells(2).Value
                    Terminlistenfeld(2, tempZZ) = DataGridView1.Rows(ix).Cells(5).Value
                    Terminlistenfeld(3, tempZZ) = DataGridView1.Rows(ix).Cells(6).Value
                    Terminlistenfeld(4, tempZZ) = DataGridView1.Rows(ix).Cells(3).Value
                    Terminlistenfeld(5, tempZZ) = DataGridView1.Rows(ix).Cells(4).Value
                    Terminlistenfeld(6, tempZZ) = DataGridView1.Rows(ix).Cells(7).Value

                End If
            Next

            Terminliste.Show()
            Terminliste.Select()
            Terminliste.Button2_Reload.PerformClick()

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    Private Sub ToolStripMenuItem5_Terminzettel_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5_Terminzettel.Click
        AuswahlAnTerminlisteSenden()
    End Sub

    Private Sub ToolStripMenuItem3_Aktualisieren_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3_Aktualisieren.Click
        ' Reloads with the last name and code pair.
        Aktualisieren(vLetzterName, vLetzterCode)
    End Sub

    Private Sub ToolStripComboBox1_Darstellungszeitraum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1_Darstellungszeitraum.SelectedIndexChanged
        ' Ignored while ProgrammstartAktiv is True. Otherwise the chosen period is saved to the
        ' settings and the list is reloaded with it.
        If ProgrammstartAktiv = False Then
            My.Settings.Terminfolge_Darstellungszeitraum = ToolStripComboBox1_Darstellungszeitraum.Text
            My.Settings.Save()
            Aktualisieren(vLetzterName, vLetzterCode)
        End If
    End Sub

    ''' <summary>
    ''' Takes the date of the first selected row into monDatum and awaits DatumAnzeigen. Nothing
    ''' happens when no row is selected.
    ''' </summary>
    Private Async Sub ToolStripMenuItem6_Anzeigen_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6_Anzeigen.Click
        Dim mysel As Integer = -1
        For ix As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(ix).Selected Then
                mysel = ix
                Exit For
            End If
        Next
        If mysel > -1 Then
            monDatum = Convert.ToDateTime(DataGridView1.Rows(mysel).Cells(1).Value)
            Await DatumAnzeigen()
        End If
    End Sub
End Class
