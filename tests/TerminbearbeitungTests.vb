Imports MySqlConnector
Imports Wochenplan.My

' Tests of the early slot, confirmed treatments and merging available times through the
' routines the context menu of a calendar column calls, against the stub MariaDB of stubs/env.sh.
Public Class TerminbearbeitungTests

    ''' <summary>The column of therapist pNummer on the day pDatum, with its week shown.</summary>
    Private Shared Async Function Spaltentag(pDatum As Date, pNummer As Integer) As Task(Of UC_BehandlerTag)
        ' Shows the week that contains pDatum before asking the calendar sheet for the column, so
        ' the lookup uses the day index from DatumToIndexTag (offset 0) and the column from
        ' TerminUi.Spalte.
        Await TerminUi.WocheAnzeigen(pDatum)
        Return MyProject.Forms.Kalenderblatt.BehandlerTagHolen(DatumToIndexTag(pDatum, 0), TerminUi.Spalte(pNummer))
    End Function

    ''' <summary>
    ''' Polls pBedingung every 100 ms, up to 100 times (about 10 seconds), and never fails itself
    ''' when the condition stays false; the caller's assertions then catch that.
    ''' </summary>
    Private Shared Async Function Warten(pBedingung As Func(Of Boolean)) As Task
        Dim vWarten As Integer = 0
        While Not pBedingung() AndAlso vWarten < 100
            Await Task.Delay(100)
            vWarten += 1
        End While
        ' This pause runs whether or not the condition was met, so every call lasts at least 2.5
        ' seconds; stopping Timer_Aktualisieren afterwards keeps its ticks out of the assertions
        ' that follow.
        Await Task.Delay(2500)
        MyProject.Forms.Kalenderblatt.Timer_Aktualisieren.Stop()
    End Function

    <Fact>
    Public Sub Fruehtermin_legtFreizeitAbFuenfUhrVorOhneSlotZuDoppeln()
        Dim vTag As Date = TerminUi.Werktag(3, 4)
        ' Resetting before taking vVorher makes the snapshot the reset day, and the Finally block
        ' resets it again for later tests.
        TerminUi.TagZuruecksetzen(vTag, 2)
        Dim vVorher As List(Of String) = TerminUi.Tag(vTag, 2)
        ' The copy is put back in Finally, so later tests see the start-of-day setting unchanged
        ' even if an assertion fails.
        Dim vBeginn As Boolean() = CType(vTagesbeginn.Clone(), Boolean())
        Try
            TerminUi.Ausfuehren(
                Async Function()
                    Await TerminUi.Grundzustand()
                    vTagesbeginn = {True, False, False}          ' Tagesstart 5 Uhr
                    Dim vSpalte = Await Spaltentag(vTag, 2)
                    ' as the context menu item does it after its confirmation
                    vSpalte.FruehterminZulassen()
                    ' Waits until the day's first entry is the free block from 05:00 to 07:00.
                    Await Warten(Function() TerminUi.Tag(vTag, 2)(0) = "|@FREI|05:00|07:00")
                    ' A workstation with Tagesstart 6 Uhr draws the 08:00 slot on the 08:00 line.
                    vTagesbeginn = {False, True, False}
                    Await MyProject.Forms.Kalenderblatt.KalenderAnzeigen(-100, True, False)
                    Dim vGrid As DataGridView = vSpalte.DataGridView1
                    ' First throws if no row label starts with "08:00", which also fails the test.
                    Dim vZeile As Integer = vGrid.Rows.Cast(Of DataGridViewRow).First(Function(z) CStr(z.Cells(0).Value).StartsWith("08:00")).Index
                    ' Pixels per minute come from Pixel_je_Stunde, or 40 per hour when it isn't
                    ' positive; with 40 that is 40/60 ≈ 0.667, so 120 minutes give 80 pixels.
                    Dim vPixelMinute As Double = If(Val(MySettings.Default.Pixel_je_Stunde) > 0, Val(MySettings.Default.Pixel_je_Stunde), 40) / 60
                    ' The top of the 08:00 row (header height plus all rows above it) must be
                    ' exactly 120 minutes of pixels, the span from 06:00 to 08:00.
                    Assert.Equal(CInt(Math.Round(120 * vPixelMinute)), If(vGrid.ColumnHeadersVisible, vGrid.ColumnHeadersHeight, 0) + vGrid.Rows.Cast(Of DataGridViewRow).Take(vZeile).Sum(Function(z) z.Height))
                End Function)
            Dim vNachher As List(Of String) = TerminUi.Tag(vTag, 2)
            ' The early slot appears as two free entries at the front, 05:00–07:00 and
            ' 07:00–08:00.
            Assert.Equal({"|@FREI|05:00|07:00", "|@FREI|07:00|08:00"}, vNachher.Take(2).ToArray())
            ' Skipping the old first entry and the two new ones, the rest must match, so the
            ' replaced slot is not duplicated.
            Assert.Equal(vVorher.Skip(1).ToArray(), vNachher.Skip(2).ToArray())
        Finally
            vTagesbeginn = vBeginn
            TerminUi.TagZuruecksetzen(vTag, 2)
        End Try
    End Sub

    <Fact>
    Public Sub TerminBestaetigen_zweimal_stehtAufZweiZeilen()
        ' Two workdays from Werktag with indices 0 and 3; TERMINE of KG1002 is cleared before and
        ' after.
        Dim vTage As Date() = {TerminUi.Werktag(3, 0), TerminUi.Werktag(3, 3)}
        Rezepttermine(True)
        Dim vMatchcode As String = ""
        Try
            TerminUi.Ausfuehren(
                Async Function()
                    Await TerminUi.Grundzustand()
                    vMatchcode = Matchcode(1)
                    ' A prescription number without a row: nothing to choose, OK gives the failure message.
                    With MyProject.Forms.Form_TerminBestaetigen
                        .Rezept = "KG9999"
                        .Behandlungsdatum = vTage(0)
                        .Behandlerindex = TerminUi.Spalte(1)
                        .Patient = "Neu, Paula\9"
                        .Sichtbarkeit = False
                        ' ShowDialog blocks until the dialog closes, so this timer clicks OK once
                        ' the form is visible and stops itself to click only once.
                        Using vKlick As New System.Windows.Forms.Timer With {.Interval = 500}
                            AddHandler vKlick.Tick, Sub()
                                                        If Not .Visible Then Exit Sub
                                                        vKlick.Stop()
                                                        .Button_OK.PerformClick()
                                                    End Sub
                            vKlick.Start()
                            ' With no matching row, OK closes the dialog with Cancel.
                            Assert.Equal(DialogResult.Cancel, .ShowDialog())
                        End Using
                    End With
                    Assert.Contains(TerminUi.vMeldungen, Function(m) m.Contains("kein Einzeltermin gefunden"))
                    For Each vTag As Date In vTage
                        ' as the context menu item does it, for Schmidt's KG1002 (one position)
                        With MyProject.Forms.Form_TerminBestaetigen
                            .Rezept = "KG1002"
                            .Behandlungsdatum = vTag
                            .Behandlerindex = TerminUi.Spalte(1)
                            .Patient = "Schmidt, Anna\3"
                            .Sichtbarkeit = False
                            ' Each confirmation must return OK and adds one line to TERMINE.
                            Assert.Equal(DialogResult.OK, .ShowDialog())
                        End With
                    Next
                End Function)
            ' Expected one line per day as "dd.MM.yyyy@matchcode@@X0501@yyyy-MM-dd", plus a
            ' trailing empty element because the stored text ends with a line feed.
            Assert.Equal(vTage.Select(Function(d) d.ToString("dd.MM.yyyy") & "@" & vMatchcode & "@@X0501@" & d.ToString("yyyy-MM-dd")).Concat({""}).ToArray(),
                         Rezepttermine().Split(CChar(vbLf)))
        Finally
            Rezepttermine(True)
        End Try
    End Sub

    ''' <summary>verordn.TERMINE of KG1002, as seeded (NULL) again with pLeeren.</summary>
    Private Shared Function Rezepttermine(Optional pLeeren As Boolean = False) As String
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlCommand("SELECT TERMINE FROM verordn WHERE REZ_NR='KG1002'", vConn)
            ' With pLeeren the same command runs the UPDATE instead of the SELECT.
            If pLeeren Then vCmd.CommandText = "UPDATE verordn SET TERMINE=NULL WHERE REZ_NR='KG1002'"
            ' The UPDATE yields no result row, so ?. returns Nothing instead of throwing.
            Return vCmd.ExecuteScalar()?.ToString
        End Using
    End Function

    <Fact>
    Public Sub VerfuegbareTermineZusammenfassen_Spalte_fasstMitDenMitgeliefertenEinstellungenZusammen()
        Dim vTag As Date = TerminUi.Werktag(3, 4)
        TerminUi.TagZuruecksetzen(vTag, 2)
        Try
            TerminUi.Ausfuehren(
                Async Function()
                    Await TerminUi.Grundzustand()
                    ' The booking from 09:00 to 09:30 must succeed before merging, so the merge
                    ' has an appointment to work around.
                    Assert.True(Await TerminUi.Buchen(vTag, TerminUi.Spalte(2), "Test, Tina\9", "KG7001", "09:00", "09:30"))
                    Dim vSpalte = Await Spaltentag(vTag, 2)
                    vSpalte.ContextMenu_ZusammenfassenSpalte.PerformClick()
                    ' Waits until the day's entry count drops below 19.
                    Await Warten(Function() TerminUi.Tag(vTag, 2).Count < 19)
                End Function)
            ' After merging, neighbouring available times become single entries (08:00–09:00,
            ' 09:30–12:00, 13:00–17:00), while the free blocks and the booking stay as they were.
            Assert.Equal({"|@FREI|07:00|08:00", "||08:00|09:00", "Test, Tina\9|KG7001|09:00|09:30", "||09:30|12:00",
                          "|@FREI|12:00|13:00", "||13:00|17:00", "|@FREI|17:00|22:00"}, TerminUi.Tag(vTag, 2).ToArray())
        Finally
            TerminUi.TagZuruecksetzen(vTag, 2)
        End Try
    End Sub

End Class
