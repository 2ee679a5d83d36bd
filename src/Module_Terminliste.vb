' Converts appointment data to and from iCalendar text. The two export functions build
' VCALENDAR/VEVENT text from ini-configurable templates that contain <!--...--> placeholders.
' Per-event placeholders are filled right after each event is appended, and shared ones are filled
' once at the end. The import routine parses the layout that Get_icsExportString writes. It keeps
' only events whose UID carries the current vMandant prefix and refills the shared
' Terminlistenfeld, TerminlisteCount and Terminliste.vData from index 1, the same range the list
' export walks.
Option Compare Text

Module Module_Terminliste

    ''' <summary>
    ''' Builds iCalendar text for Terminliste entries: pListenIndex 0 exports entries 1 through
    ''' TerminlisteCount, and any other value exports only that entry. With pHeaderEnabled False the
    ''' result is bare VEVENT blocks, each preceded by a CRLF, with no VCALENDAR wrapper and no
    ''' SEQUENCE line.
    ''' </summary>
    Friend Function Get_icsExportString(pListenIndex As Integer, pHeaderEnabled As Boolean)

        'Wenn Header aktiv start Teminreihentag

        Dim Teminreihentag As String
        Teminreihentag = ""
        If pHeaderEnabled Then
            ' The PRODID template may hold <!--USER-->, which is filled only after all events are
            ' appended.
            Teminreihentag = "BEGIN:VCALENDAR" 'neu
            Teminreihentag += vbCrLf & "VERSION:2.0" 'neu
            Teminreihentag &= vbCrLf & "PRODID:" & iniLesen("wochenplan.ini", "QRCODE", "PRODID", True, "Wochenplan für thera-pi - <!--USER-->") 'neu
            Teminreihentag += vbCrLf & "METHOD:PUBLISH" 'neu
        Else
            Teminreihentag = ""
        End If

        Dim listenindexstart, listenindexende As Integer
        If pListenIndex = 0 Then
            listenindexstart = 1
            listenindexende = TerminlisteCount
        Else
            listenindexstart = pListenIndex
            listenindexende = pListenIndex
        End If

        For i = listenindexstart To listenindexende
            Teminreihentag += vbCrLf & "BEGIN:VEVENT"
            Teminreihentag &= vbCrLf & "ORGANIZER:" & iniLesen("wochenplan.ini", "QRCODE", "ORGANIZER", True, "<!--IKBEZEICHNUNG--> - <!--BEHANDLER-->")
            Teminreihentag &= vbCrLf & "SUMMARY:" & iniLesen("wochenplan.ini", "QRCODE", "SUMMARY", True, "Behandlung")
            Teminreihentag &= vbCrLf & "DESCRIPTION:" & iniLesen("wochenplan.ini", "QRCODE", "DESCRIPTION", True, "Name:<!--NAME-->\nRezept:<!--REZEPT-->\nDauer:<!--TD-->\nBehandler:<!--BEHANDLER-->\n")
            ' A Rezept field (index 3) ending with vTerminstatusString(0) marks a home visit and
            ' selects the LOCATION2 template, which can use patient STAMM fields. Otherwise the
            ' LOCATION1 template is used, and it takes practice fields. The default templates
            ' escape commas as \, as iCalendar text requires.
            If Terminlistenfeld(3, i).Trim.EndsWith(vTerminstatusString(0)) Then ' Hausbesuch
                Teminreihentag &= vbCrLf & "LOCATION:" & iniLesen("wochenplan.ini", "QRCODE", "LOCATION2", True, "Hausbesuch\, <!--STAMM05-->\,<!--STAMM08-->\, <!--STAMM09-->")
            Else ' Praxis
                Teminreihentag &= vbCrLf & "LOCATION:" & iniLesen("wochenplan.ini", "QRCODE", "LOCATION1", True, "<!--PRAXIS1-->\, <!--PRAXIS2-->\, <!--PRAXIS3-->\, <!--PRAXIS4-->\, <!--PRAXIS5-->")
            End If
            ' Load_icsExportFile parses this UID. The two digits right after
            ' "Terminliste___<vMandant>___" are the Behandler's position in Matchcode and are
            ' turned back into a Matchcode entry on import.
            Teminreihentag += vbCrLf & "UID:Terminliste___" & vMandant & "___" & Array.IndexOf(Matchcode, Terminlistenfeld(6, i)).ToString("00") & "BEHANDLEER___<!--DATUM-->___" & i.ToString 'Für spätere Zwecke! 
            If pHeaderEnabled Then ' Header aktiv
                ' SEQUENCE is the whole number of seconds between local Now and 1970-01-01, so a
                ' later export carries a larger value.
                Teminreihentag += vbCrLf & "SEQUENCE:" & Int(Now.Subtract(New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds).ToString
            End If
            ' Date (dd.MM.yyyy) and time (hh:mm) are cut by fixed positions into local iCalendar
            ' form; for example, start time "08:30" becomes "T083000". The fields must have
            ' exactly these layouts for the slicing to work.
            Teminreihentag += vbCrLf & "DTSTART:" & Terminlistenfeld(0, i).Substring(6, 4) & Terminlistenfeld(0, i).Substring(3, 2) & Terminlistenfeld(0, i).Substring(0, 2) & "T" & Terminlistenfeld(1, i).Substring(0, 2) & Terminlistenfeld(1, i).Substring(3, 2) & "00"
            Teminreihentag += vbCrLf & "DTEND:" & Terminlistenfeld(0, i).Substring(6, 4) & Terminlistenfeld(0, i).Substring(3, 2) & Terminlistenfeld(0, i).Substring(0, 2) & "T" & Terminlistenfeld(5, i).Substring(0, 2) & Terminlistenfeld(5, i).Substring(3, 2) & "00"
            Teminreihentag += vbCrLf & "END:VEVENT"
            ' Replace runs over the whole accumulated string, but earlier events had their
            ' placeholders filled in previous iterations, so only the event just appended changes.
            ' Backslashes are doubled as iCalendar text escaping, and the import reverses this.
            Teminreihentag = Replace(Teminreihentag, "<!--DATUM-->", Terminlistenfeld(0, i).Substring(6, 4) & "-" & Terminlistenfeld(0, i).Substring(3, 2) & "-" & Terminlistenfeld(0, i).Substring(0, 2))
            Teminreihentag = Replace(Teminreihentag, "<!--NAME-->", Replace(Terminlistenfeld(2, i), "\", "\\")) ' Name
            Teminreihentag = Replace(Teminreihentag, "<!--REZEPT-->", Replace(Terminlistenfeld(3, i), "\", "\\")) ' Rezept
            Teminreihentag = Replace(Teminreihentag, "<!--TD-->", Terminlistenfeld(4, i) & "Minuten")
            Teminreihentag = Replace(Teminreihentag, "<!--TS-->", Terminlistenfeld(1, i))
            Teminreihentag = Replace(Teminreihentag, "<!--TE-->", Terminlistenfeld(5, i))
            Teminreihentag = Replace(Teminreihentag, "<!--BEHANDLER-->", Terminlistenfeld(6, i))
            For x = 0 To 25
                ' Fills STAMM00 to STAMM25 from the 26 master data fields of entry i.
                Teminreihentag = Teminreihentag.Replace("<!--STAMM" & x.ToString("00") & "-->", Terminliste.vData(x, i))
            Next

        Next i

        ' USER, IKBEZEICHNUNG and PRAXIS placeholders are shared by all events, so they are filled
        ' once here after the footer.
        If pHeaderEnabled Then
            Teminreihentag += vbCrLf & "END:VCALENDAR"
        End If
        Teminreihentag = Replace(Teminreihentag, "<!--USER-->", UserAktiv)
        Teminreihentag = Replace(Teminreihentag, "<!--IKBEZEICHNUNG-->", vIKbezeichnung)
        ' Fills PRAXIS1 to PRAXIS9 with values from escpos_PRAXIS.
        For x = 1 To 9
            Teminreihentag = Replace(Teminreihentag, "<!--PRAXIS" & x.ToString & "-->", escpos_PRAXIS(True, Nothing, "[PRAXIS]" & x.ToString, True))
        Next

        Get_icsExportString = Teminreihentag

    End Function

    ''' <summary>
    ''' Lets the user pick an .ics file and replaces the current Terminliste with the events in it
    ''' that belong to the current vMandant.
    ''' </summary>
    Friend Sub Load_icsExportFile()

        Dim lok_Index As Integer

        Try
            Dim OFD As New OpenFileDialog
            ' The ini path wins; otherwise the dialog starts in the terminlisten folder of the
            ' current mandant below TP_Pfad.
            OFD.InitialDirectory = iniLesen("wochenplan.ini", "TERMINLISTE", "Pfad", True, My.Settings.TP_Pfad.ToString & "\terminlisten\" & vMandant)
            OFD.Filter = "Kalender-Austauschformat|*.ics"
            OFD.Title = "Terminliste öffnen:"
            OFD.CheckFileExists = True
            OFD.AddExtension = True
            If OFD.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If

            ' Discards the previous list before parsing: 7 fields by 100 entries. If an exception
            ' occurs later, the list stays partly filled.
            Terminlistenfeld = New String(6, 99) {}
            TerminlisteCount = 0

            ' Each piece holds one event's text, and the first piece also holds the calendar
            ' header. With the limit of 99, the last piece is the trailing remainder, and the loop
            ' skips it because it reads tmpListe(i - 1). At most 98 events are read, which keeps
            ' lok_Index within the array's upper bound of 99.
            Dim tmpListe() As String = Split(System.IO.File.ReadAllText(OFD.FileName), vbCrLf & "END:VEVENT", 99, CompareMethod.Text)

            Dim Suchindizes(6) As Integer
            Dim Listenindizes(6) As String
            Dim stammdaten(25) As String
            For i = 1 To tmpListe.Length - 1
                ' Events with another mandant, or Kalenderblatt exports whose UID starts with
                ' "Kalenderblatt___", do not match and are ignored.
                If InStr(tmpListe(i - 1), "UID:Terminliste___" & vMandant & "___", CompareMethod.Text) > 0 Then
                    'WAS interessiert?
                    Suchindizes(0) = InStr(tmpListe(i - 1), "DTSTART:", CompareMethod.Text) + 7
                    ' InStr returns a 1-based position p. The value after the 8-character
                    ' "DTSTART:" begins at 0-based index p + 7, so 8 characters give yyyyMMdd.
                    Listenindizes(0) = tmpListe(i - 1).Substring(Suchindizes(0), 8)

                    ' Adding 16 instead of 7 skips the 8 date digits and the "T", leaving hhmmss.
                    Suchindizes(1) = InStr(tmpListe(i - 1), "DTSTART:", CompareMethod.Text) + 16
                    Listenindizes(1) = tmpListe(i - 1).Substring(Suchindizes(1), 6)

                    ' "Name:" has 5 characters, so p + 4 is the first character of the name. The
                    ' value ends at the literal two-character \n from the DESCRIPTION template,
                    ' and \\ is then unescaped. If no \n follows, the name is left empty.
                    Suchindizes(2) = InStr(tmpListe(i - 1), "Name:", CompareMethod.Text) + 4
                    Listenindizes(2) = tmpListe(i - 1).Substring(Suchindizes(2))
                    If InStr(Listenindizes(2), "\n", CompareMethod.Text) > 0 Then
                        Listenindizes(2) = Left(Listenindizes(2), InStr(Listenindizes(2), "\n", CompareMethod.Text) - 1)
                        Listenindizes(2) = Replace(Listenindizes(2), "\\", "\")
                    Else
                        Listenindizes(2) = ""
                    End If

                    ' Same scheme as the name: "Rezept:" has 7 characters, hence + 6.
                    Suchindizes(3) = InStr(tmpListe(i - 1), "Rezept:", CompareMethod.Text) + 6
                    Listenindizes(3) = tmpListe(i - 1).Substring(Suchindizes(3))
                    If InStr(Listenindizes(3), "\n", CompareMethod.Text) > 0 Then
                        Listenindizes(3) = Left(Listenindizes(3), InStr(Listenindizes(3), "\n", CompareMethod.Text) - 1)
                        Listenindizes(3) = Replace(Listenindizes(3), "\\", "\")
                    Else
                        Listenindizes(3) = ""
                    End If

                    ' "DTEND:" has 6 characters, so the date starts at p + 5 and the time, after 8
                    ' digits and "T", at p + 14.
                    Suchindizes(5) = InStr(tmpListe(i - 1), "DTEND:", CompareMethod.Text) + 14
                    Listenindizes(5) = tmpListe(i - 1).Substring(Suchindizes(5), 6)

                    ' Duration in minutes. For example, start 083000 and end 091500 give 9*60+15 =
                    ' 555 minus 8*60+30 = 510, which is "45". Seconds are ignored, and an end
                    ' before the start gives a negative value.
                    Listenindizes(4) = ((Val(Left(Listenindizes(5), 2)) * 60 + Val(Listenindizes(5).Substring(2, 2))) - (Val(Left(Listenindizes(1), 2)) * 60 + Val(Listenindizes(1).Substring(2, 2)))).ToString

                    'In Terminliste einfügen
                    lok_Index += 1
                    ' lok_Index is raised before writing, so imported entries occupy 1 through
                    ' TerminlisteCount, the range Get_icsExportString walks.
                    TerminlisteCount += 1
                    ' Converts back to the list's own formats, dd.MM.yyyy and hh:mm.
                    Terminlistenfeld(0, lok_Index) = Right(Listenindizes(0), 2) & "." & Listenindizes(0).Substring(4, 2) & "." & Left(Listenindizes(0), 4)
                    Terminlistenfeld(1, lok_Index) = Left(Listenindizes(1), 2) & ":" & Listenindizes(1).Substring(2, 2)
                    Terminlistenfeld(2, lok_Index) = Listenindizes(2)
                    Terminlistenfeld(3, lok_Index) = Listenindizes(3)
                    Terminlistenfeld(4, lok_Index) = Listenindizes(4)
                    Terminlistenfeld(5, lok_Index) = Left(Listenindizes(5), 2) & ":" & Listenindizes(5).Substring(2, 2)
                    ' The InStr position plus the prefix length minus 1 is the 0-based index just
                    ' after the UID prefix. Those two digits, read by Val, index Matchcode, which
                    ' mirrors Array.IndexOf in the export.
                    Terminlistenfeld(6, lok_Index) = Matchcode(Val(tmpListe(i - 1).Substring(InStr(tmpListe(i - 1), "UID:Terminliste___" & vMandant & "___", CompareMethod.Text) + ("UID:Terminliste___" & vMandant & "___").Length - 1, 2)))

                    'Stammdaten lesen und anpassen

                    stammdaten = PatStammdatenLesen(CInt(Val(Listenindizes(2).Substring(InStr(Listenindizes(2), "\")))))

                    ' Copies the 26 fields from PatStammdatenLesen into vData so that STAMM
                    ' placeholders work when the list is exported again. PatStammdatenLesen is
                    ' called with the number Val reads after the first backslash in the imported
                    ' name.
                    For lok_Stamm As Integer = 0 To 25
                        Terminliste.vData(lok_Stamm, lok_Index) = stammdaten(lok_Stamm)
                    Next


                End If
            Next

        Catch ex As Exception
            ' Any read or parse exception ends the import and is logged. Entries stored before the
            ' failure remain.
            Call ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a full VCALENDAR for seven days starting at monDatum across Behandler columns 0 to 6.
    ''' It always includes the header and SEQUENCE lines and takes its templates from the ini
    ''' section EXPORT.
    ''' </summary>
    Friend Function Get_icsExportStringKalenderblatt()
        Dim Teminreihentag As String
        Teminreihentag = ""

        Dim Kalenderdaten, belegtetermine As Object
        ' Both sources are held as late-bound Object and indexed the same way: (day, column, slot,
        ' field). In those fields, 0 is the name, 1 the Rezept, 2 the start, 3 the duration and 4
        ' the end.
        If WAZaktiv Then
            Kalenderdaten = KalenderWAZ
            belegtetermine = BelegteTermineWAZ
        Else
            Kalenderdaten = Kalender
            belegtetermine = Module_Allgemein.BelegteTermine
        End If

        Dim PayloadFrei As Boolean = False
        ' Answering Yes also exports slots whose Rezept field is "@FREI"; under Option Compare
        ' Text that test ignores case.
        If MessageBox.Show("Sollen Freizeiten (@FREI) mit exportiert werden?", "Kalenderblatt exportieren", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            PayloadFrei = True
        End If

        Teminreihentag = "BEGIN:VCALENDAR" 'neu
        Teminreihentag += vbCrLf & "VERSION:2.0" 'neu
        Teminreihentag &= vbCrLf & "PRODID:" & iniLesen("wochenplan.ini", "QRCODE", "PRODID", True, "Wochenplan für thera-pi - <!--USER-->") 'neu
        Teminreihentag += vbCrLf & "METHOD:PUBLISH" 'neu

        For Tagesposition = 0 To 6
            For sBehandler = 0 To 6
                ' Skips columns with Behandler 0 and columns whose Matchcode entry is just its own
                ' number as text.
                If Behandler(sBehandler) <> 0 AndAlso Matchcode(Behandler(sBehandler)) <> Behandler(sBehandler).ToString Then
                    Dim Pos As Integer = 0
                    ' Pos is always 0, so every slot from 0 to belegtetermine minus 1 is visited.
                    For Termin = Pos To belegtetermine(Tagesposition, sBehandler) - 1
                        If Kalenderdaten(Tagesposition, sBehandler, Termin, 1) <> "@FREI" OrElse PayloadFrei Then
                            Teminreihentag += vbCrLf & "BEGIN:VEVENT"
                            Teminreihentag &= vbCrLf & "ORGANIZER:" & iniLesen("wochenplan.ini", "EXPORT", "ORGANIZER", True, "<!--IKBEZEICHNUNG--> - <!--BEHANDLER-->")
                            Teminreihentag &= vbCrLf & "SUMMARY:" & iniLesen("wochenplan.ini", "EXPORT", "SUMMARY", True, "Name:<!--NAME-->\, Rezept:<!--REZEPT-->")
                            Teminreihentag &= vbCrLf & "DESCRIPTION:" & iniLesen("wochenplan.ini", "EXPORT", "DESCRIPTION", True, "Name:<!--NAME-->\nRezept:<!--REZEPT-->\nDauer:<!--TD-->\nBehandler:<!--BEHANDLER-->\n")
                            If Kalenderdaten(Tagesposition, sBehandler, Termin, 1).Trim.EndsWith(vTerminstatusString(0)) Then ' Hausbesuch
                                Teminreihentag &= vbCrLf & "LOCATION:" & iniLesen("wochenplan.ini", "EXPORT", "LOCATION2", True, "Hausbesuch")
                            Else ' Praxis
                                Teminreihentag &= vbCrLf & "LOCATION:" & iniLesen("wochenplan.ini", "EXPORT", "LOCATION1", True, "Praxis")
                            End If
                            ' This UID uses the Behandler number itself and starts with
                            ' "Kalenderblatt___", so Load_icsExportFile does not import these
                            ' events.
                            Teminreihentag += vbCrLf & "UID:Kalenderblatt___" & vMandant & "___" & Behandler(sBehandler).ToString("00") & "___BEHANDLEER___<!--DATUM-->___" & Termin.ToString 'Für spätere Zwecke! 
                            Teminreihentag += vbCrLf & "SEQUENCE:" & Int(Now.Subtract(New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds).ToString

                            ' The date comes from monDatum plus the day offset, and the hh:mm
                            ' start field becomes hhmm00.
                            Teminreihentag &= vbCrLf & "DTSTART:" & _
                                             monDatum.AddDays(Tagesposition).ToString("yyyy") & _
                                             monDatum.AddDays(Tagesposition).ToString("MM") & _
                                             monDatum.AddDays(Tagesposition).ToString("dd") & "T" & _
                                             Kalenderdaten(Tagesposition, sBehandler, Termin, 2).Substring(0, 2) & _
                                             Kalenderdaten(Tagesposition, sBehandler, Termin, 2).Substring(3, 2) & _
                                             "00"

                            Teminreihentag &= vbCrLf & "DTEND:" & _
                                             monDatum.AddDays(Tagesposition).ToString("yyyy") & _
                                             monDatum.AddDays(Tagesposition).ToString("MM") & _
                                             monDatum.AddDays(Tagesposition).ToString("dd") & "T" & _
                                             Kalenderdaten(Tagesposition, sBehandler, Termin, 4).Substring(0, 2) & _
                                             Kalenderdaten(Tagesposition, sBehandler, Termin, 4).Substring(3, 2) & _
                                             "00"


                            Teminreihentag += vbCrLf & "END:VEVENT"
                            ' As in the list export, only the event just appended still holds
                            ' placeholders. No STAMM fields are filled here.
                            Teminreihentag = Replace(Teminreihentag, "<!--DATUM-->", monDatum.AddDays(Tagesposition).ToString("yyyy-MM-dd"))
                            Teminreihentag = Replace(Teminreihentag, "<!--NAME-->", Replace(Kalenderdaten(Tagesposition, sBehandler, Termin, 0), "\", "\\")) ' Name
                            Teminreihentag = Replace(Teminreihentag, "<!--REZEPT-->", Replace(Kalenderdaten(Tagesposition, sBehandler, Termin, 1), "\", "\\")) ' Rezept
                            Teminreihentag = Replace(Teminreihentag, "<!--TD-->", Kalenderdaten(Tagesposition, sBehandler, Termin, 3) & "Minuten")
                            Teminreihentag = Replace(Teminreihentag, "<!--TS-->", Kalenderdaten(Tagesposition, sBehandler, Termin, 2))
                            Teminreihentag = Replace(Teminreihentag, "<!--TE-->", Kalenderdaten(Tagesposition, sBehandler, Termin, 4))
                            Teminreihentag = Replace(Teminreihentag, "<!--BEHANDLER-->", Matchcode(CInt(Behandler(sBehandler))))

                        End If
                    Next Termin
                End If
            Next sBehandler
        Next Tagesposition

        ' Shared placeholders are filled once, after the footer, across all events.
        Teminreihentag += vbCrLf & "END:VCALENDAR"
        Teminreihentag = Replace(Teminreihentag, "<!--USER-->", UserAktiv)
        Teminreihentag = Replace(Teminreihentag, "<!--IKBEZEICHNUNG-->", vIKbezeichnung)
        For x = 1 To 9
            Teminreihentag = Replace(Teminreihentag, "<!--PRAXIS" & x.ToString & "-->", escpos_PRAXIS(True, Nothing, "[PRAXIS]" & x.ToString, True))
        Next


        Get_icsExportStringKalenderblatt = Teminreihentag


    End Function

End Module
