Imports MySqlConnector
Imports Wochenplan.Module_Allgemein
Imports Wochenplan.My

' Tests of the week view's rules (Module_Allgemein.2.vb): reading the week query into the calendar
' arrays, grid row to slot, the status of a grid row and the weekday index. They set the globals
' Behandler, vDummyRows, Takt and vTerminstatusString and put them back afterwards.
Public Class WochenansichtTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so these four copies snapshot the shared globals
    ''' before every test. Clone gives a separate array. The elements are bytes, integers and
    ''' strings, so later writes to the globals don't reach the copies.
    ''' </summary>
    Private ReadOnly vBehandler As Byte() = CType(Behandler.Clone(), Byte())
    Private ReadOnly vTakt As Integer() = CType(Takt.Clone(), Integer())
    Private ReadOnly vStatusTexte As String() = CType(vTerminstatusString.Clone(), String())
    Private ReadOnly vZusatzzeilen As Integer(,,) = CType(vDummyRows.Clone(), Integer(,,))

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Copies the saved values back element by element into the existing global arrays rather
        ' than assigning new ones. Code that already holds a reference to Behandler, Takt,
        ' vTerminstatusString or vDummyRows therefore sees the restored contents. Array.Copy
        ' treats the three-dimensional vDummyRows as one flat run of Length elements, which works
        ' because the snapshot has the same shape.
        Array.Copy(vBehandler, Behandler, Behandler.Length)
        Array.Copy(vTakt, Takt, Takt.Length)
        Array.Copy(vStatusTexte, vTerminstatusString, vTerminstatusString.Length)
        Array.Copy(vZusatzzeilen, vDummyRows, vDummyRows.Length)
    End Sub

    ' ---------------------------------------------------------------- helpers

    ''' <summary>
    ''' A reader shaped like one block of the UNION week query: A, TS of the block's first slot,
    ''' then T, N, TD for 15 slots, then BEHANDLER, BELEGT, WOTAG.
    ''' </summary>
    Private Shared Function WochenTabelle() As DataTable
        ' The reader is read by position, so the column order matters: A at 0, TS1 at 1, the 45
        ' slot columns T1, N1, TD1 … T15, N15, TD15 at 2 to 46, then BEHANDLER at 47, BELEGT at 48
        ' and WOTAG at 49. Zeile fills the row by these indexes.
        Dim t As New DataTable
        t.Columns.Add("A", GetType(String))
        t.Columns.Add("TS1", GetType(String))
        For i As Integer = 1 To 15
            t.Columns.Add("T" & i, GetType(String))
            t.Columns.Add("N" & i, GetType(String))
            t.Columns.Add("TD" & i, GetType(String))
        Next
        t.Columns.Add("BEHANDLER", GetType(String))
        t.Columns.Add("BELEGT", GetType(Integer))
        t.Columns.Add("WOTAG", GetType(Long))
        Return t
    End Function

    ''' <summary>
    ''' Adds one row to t. The slots are given flat in T, N, TD order, so the third slot's length is
    ''' slots(8). Any value past the end of slots, or passed as Nothing, becomes DBNull, which is
    ''' how the tests produce NULL columns.
    ''' </summary>
    Private Shared Function Zeile(t As DataTable, a As String, ts As String, behandler As String, belegt As Integer, wotag As Long, ParamArray slots As Object()) As DataRow
        Dim r As DataRow = t.NewRow()
        r(0) = a
        ' CObj makes both branches Object, since String and DBNull have no common type for If.
        r(1) = If(ts Is Nothing, CObj(DBNull.Value), ts)
        For i As Integer = 0 To 44
            r(2 + i) = If(i < slots.Length AndAlso slots(i) IsNot Nothing, slots(i), DBNull.Value)
        Next
        r(47) = behandler
        r(48) = belegt
        r(49) = wotag
        t.Rows.Add(r)
        Return r
    End Function

    ''' <summary>
    ''' Clears eight therapist columns, then shows therapist 5 in column 0 and therapist 3 in column
    ''' 1. A row with BEHANDLER "03" lands in column 1 and "05" in column 0, while any other number,
    ''' such as "09", has no column.
    ''' </summary>
    Private Shared Sub SpaltenSetzen()
        For i As Integer = 0 To 7
            Behandler(i) = 0
        Next
        Behandler(0) = 5
        Behandler(1) = 3
    End Sub

    ''' <summary>One day in column 0 of day 0: T, N, TS, TD per slot.</summary>
    Private Shared Function Tag(ParamArray slots As String()()) As String(,,,)
        ' Same bounds as the arrays passed to sqlReaderToArray above. Each inner array needs at
        ' least four items. Field 4, the end time, stays Nothing unless a test sets it, as the
        ' day-end test does.
        Dim k(7, 7, 59, 4) As String
        For i As Integer = 0 To slots.Length - 1
            k(0, 0, i, 0) = slots(i)(0)
            k(0, 0, i, 1) = slots(i)(1)
            k(0, 0, i, 2) = slots(i)(2)
            k(0, 0, i, 3) = slots(i)(3)
        Next
        Return k
    End Function

    Private Shared Sub StatusTexteSetzen()
        ' The status code test compares the N values against these texts: "KG7HB", "12\G" and
        ' "@FAHRT" expect codes 4, 9 and 5 there. Index 1 is left unchanged. Clearing vDummyRows
        ' makes every grid row exactly one slot, so row and slot index are equal unless a test
        ' adds extra rows.
        vTerminstatusString(0) = "HB"
        vTerminstatusString(2) = "\G"
        vTerminstatusString(3) = "@FAHRT"
        vTerminstatusString(4) = "Fahrt"
        Array.Clear(vDummyRows, 0, vDummyRows.Length)
    End Sub

    ' ---------------------------------------------------------------- DatumToIndexTag

    <Fact>
    Public Sub DatumToIndexTag_zaehltAbMontag()
        ' Monday gives 0 and the Sunday six days later gives 6. With the second argument 1, the
        ' same Sunday gives 7 instead.
        Assert.Equal(0, DatumToIndexTag(New Date(2026, 12, 14)))      ' Montag
        Assert.Equal(6, DatumToIndexTag(New Date(2026, 12, 20)))      ' Sonntag
        Assert.Equal(7, DatumToIndexTag(New Date(2026, 12, 20), 1))   ' ART Sonntag
    End Sub

    ' ---------------------------------------------------------------- sqlReaderToArray

    <Fact>
    Public Sub SqlReaderToArray_baut_Zeiten_aus_Blockstart_und_Dauer()
        SpaltenSetzen()
        Dim t = WochenTabelle()
        ' Trace: A "0" puts the block's first slot at slot 0, and TS1 08:00:00 is its start.
        ' BEHANDLER "03" is column 1, WOTAG 2 is day 2, and BELEGT 3 limits the block to three
        ' slots. Each slot starts where the one before ends: 08:00 + 30 = 08:30, 08:30 + 45 =
        ' 09:15, and the third slot, with no length, starts and ends at 09:15.
        Zeile(t, "0", "08:00:00", "03", 3, 2, "Meier, Eva\7", "KG1", "30", Nothing, Nothing, "45", "", "@FREI", Nothing)
        Dim k(7, 7, 59, 4) As String
        Dim b(7, 7) As Integer

        sqlReaderToArray(New DataTableReader(t), k, b)

        ' BELEGT is stored unchanged as the slot count of that day and column.
        Assert.Equal(3, b(2, 1))
        Assert.Equal({"Meier, Eva\7", "KG1", "08:00:00", "30", "08:30:00"}, {k(2, 1, 0, 0), k(2, 1, 0, 1), k(2, 1, 0, 2), k(2, 1, 0, 3), k(2, 1, 0, 4)})
        ' NULL becomes " ", a NULL length "0"
        Assert.Equal({" ", " ", "08:30:00", "45", "09:15:00"}, {k(2, 1, 1, 0), k(2, 1, 1, 1), k(2, 1, 1, 2), k(2, 1, 1, 3), k(2, 1, 1, 4)})
        Assert.Equal({"", "@FREI", "09:15:00", "0", "09:15:00"}, {k(2, 1, 2, 0), k(2, 1, 2, 1), k(2, 1, 2, 2), k(2, 1, 2, 3), k(2, 1, 2, 4)})
    End Sub

    <Fact>
    Public Sub SqlReaderToArray_spaeterer_Block_beginnt_beim_Versatz_und_endet_bei_BELEGT()
        SpaltenSetzen()
        Dim t = WochenTabelle()
        ' A "15" is the offset: the block's first slot goes to slot 15 and starts at TS1 16:00.
        ' BELEGT 17 ends the block after slot 16, so the third triplet ("nicht mehr", "X", "30")
        ' is never written, and slots below 15 aren't touched.
        Zeile(t, "15", "16:00:00", "05", 17, 0, "Kurs\G", "12\G", "60", "", "@FREI", "300", "nicht mehr", "X", "30")
        Dim k(7, 7, 59, 4) As String
        Dim b(7, 7) As Integer

        sqlReaderToArray(New DataTableReader(t), k, b)

        Assert.Equal(17, b(0, 0))
        Assert.Equal("Kurs\G", k(0, 0, 15, 0))
        Assert.Equal("16:00:00", k(0, 0, 15, 2))
        ' Slot 15 runs 16:00 to 17:00, and slot 16 adds 300 minutes: 17:00 + 5 h = 22:00.
        Assert.Equal("22:00:00", k(0, 0, 16, 4))
        Assert.Null(k(0, 0, 17, 0))
        Assert.Null(k(0, 0, 14, 0))
    End Sub

    <Fact>
    Public Sub SqlReaderToArray_uebergeht_nicht_gezeigte_Behandler()
        SpaltenSetzen()
        Dim t = WochenTabelle()
        ' Therapist 9 is in neither column set by SpaltenSetzen, so the row is skipped and every
        ' slot count stays 0.
        Zeile(t, "0", "08:00:00", "09", 1, 1, "Fremd", "KG9", "30")
        Dim k(7, 7, 59, 4) As String
        Dim b(7, 7) As Integer

        sqlReaderToArray(New DataTableReader(t), k, b)

        For d As Integer = 0 To 6
            For s As Integer = 0 To 7
                Assert.Equal(0, b(d, s))
            Next
        Next
    End Sub

    ' ---------------------------------------------------------------- KalenderIndexErmitteln

    <Fact>
    Public Sub KalenderIndexErmitteln_zaehlt_Zusatzzeilen_mit()
        Array.Clear(vDummyRows, 0, vDummyRows.Length)
        vDummyRows(3, 2, 1) = 3     ' slot 1 takes rows 1..4

        Assert.Equal(1, KalenderIndexErmitteln(3, 2, 1))
        Assert.Equal(1, KalenderIndexErmitteln(3, 2, 4))
        ' Row 5 lies past slot 1's three extra rows, so row 5 − 3 gives slot 2. Without the extra
        ' rows it would be slot 5.
        Assert.Equal(2, KalenderIndexErmitteln(3, 2, 5))
    End Sub

    <Fact>
    Public Sub KalenderIndexErmitteln_Zeile_vor_dem_Tag_ist_erster_Slot()
        Array.Clear(vDummyRows, 0, vDummyRows.Length)
        ' A row index of −1 gives slot 0 rather than a negative index.
        Assert.Equal(0, KalenderIndexErmitteln(0, 0, -1))
    End Sub

    ' ---------------------------------------------------------------- ModulTerminStatusErmitteln

    <Theory>
    <InlineData(0, "0")>    ' @FREI
    <InlineData(1, "1")>    ' verfügbar
    <InlineData(2, "5")>    ' Fahrt
    <InlineData(3, "4")>    ' Hausbesuch
    <InlineData(4, "9")>    ' Gruppe
    <InlineData(5, "3")>    ' Einzeltermin
    Public Sub ModulTerminStatusErmitteln_Statuscode(zeile As Integer, code As String)
        ' Six slots, one per case. BelegteTermine 6 makes all of them count as filled, and element
        ' 0 of the result is the row's status code.
        StatusTexteSetzen()
        Dim k = Tag({"", "@FREI", "07:00:00", "60"}, {"", "", "08:00:00", "30"}, {"Fahrt", "@FAHRT", "08:30:00", "15"},
                    {"Haus, Paul\4", "KG7HB", "08:45:00", "30"}, {"Rückenschule", "12\G", "09:15:00", "60"}, {"Meier, Eva\7", "KG1", "10:15:00", "30"})
        Dim b(7, 7) As Integer
        b(0, 0) = 6

        Assert.Equal(code, ModulTerminStatusErmitteln(0, 0, zeile, k, b)(0))
    End Sub

    <Fact>
    Public Sub ModulTerminStatusErmitteln_geteilte_verfuegbare_Zeit_gibt_Zeilenbeginn_und_Fenster()
        StatusTexteSetzen()
        ' Takt(0) is 15 here. The expected row start and the raster value in s(12) both follow
        ' from it.
        Takt(0) = 15
        ' @FREI 07:00-08:00, available 08:00-09:00 split into four rows, available 09:00-09:30, booked
        Dim k = Tag({"", "@FREI", "07:00:00", "60"}, {"", "", "08:00:00", "60"}, {"", "", "09:00:00", "30"}, {"Meier, Eva\7", "KG1", "09:30:00", "30"})
        ' Slot 1 gets three extra rows, so rows 1 to 4 are its 15-minute steps. Row 3 is slot 1 at
        ' 08:00 + 2 × 15 = 08:30, which is what s(1) = "1" and s(2) = "08:30" expect.
        vDummyRows(0, 0, 1) = 3
        Dim b(7, 7) As Integer
        b(0, 0) = 4

        Dim s = ModulTerminStatusErmitteln(0, 0, 3, k, b)     ' third row of the split slot

        Assert.Equal("1", s(1))
        Assert.Equal("08:30", s(2))
        ' From 08:30, the window reaches 30 minutes back to the slot start. It reaches forward 30
        ' minutes in slot 1 plus 30 in the available slot 2, 60 in all, up to the booking. s(15)
        ' is the slot's own start.
        Assert.Equal("30", s(8))      ' back to 08:00
        Assert.Equal("60", s(9))      ' on to 09:30
        Assert.Equal("15", s(12))     ' one raster
        Assert.Equal("08:00", s(15))
    End Sub

    <Fact>
    Public Sub ModulTerminStatusErmitteln_Termin_nennt_freie_Zeit_und_Fahrten_daneben()
        StatusTexteSetzen()
        ' Layout: available 08:00–08:20, travel 08:20–08:30, the house visit at slot 2 from 08:30
        ' to 09:00, travel 09:00–09:15, then available 09:15–10:00.
        Dim k = Tag({"", "", "08:00:00", "20"}, {"Fahrt", "@FAHRT", "08:20:00", "10"}, {"Haus, Paul\4", "KG7HB", "08:30:00", "30"},
                    {"Fahrt", "@FAHRT", "09:00:00", "15"}, {"", "", "09:15:00", "45"})
        Dim b(7, 7) As Integer
        b(0, 0) = 5

        Dim s = ModulTerminStatusErmitteln(0, 0, 2, k, b)

        ' Code 4 for the house visit at slot 2, 08:30, 30 minutes. Then comes the neighbour before
        ' (code 5, 10 minutes) and the neighbour after (code 5, 15 minutes). s(10) and s(11) below
        ' repeat the two travel lengths.
        Assert.Equal({"4", "2", "08:30", "30", "5", "10", "5", "15"}, s.Take(8).ToArray())
        Assert.Equal("0", s(8))       ' travel directly before, no free time
        Assert.Equal("30", s(9))
        Assert.Equal("10", s(10))
        Assert.Equal("15", s(11))
        Assert.Equal("30", s(12))
    End Sub

    <Fact>
    Public Sub ModulTerminStatusErmitteln_Fahrt_gibt_Vor_und_Nachlauf()
        StatusTexteSetzen()
        ' The travel at row 0 lasts 20 minutes and is followed by the house visit. Both s(13) and
        ' s(14) come out as 20.
        Dim k = Tag({"Fahrt", "@FAHRT", "08:00:00", "20"}, {"Haus, Paul\4", "KG7HB", "08:20:00", "30"})
        Dim b(7, 7) As Integer
        b(0, 0) = 2

        Dim s = ModulTerminStatusErmitteln(0, 0, 0, k, b)

        Assert.Equal({"20", "20"}, {s(13), s(14)})
    End Sub

    <Fact>
    Public Sub ModulTerminStatusErmitteln_Zeile_hinter_dem_Tag_liegt_am_Tagesende()
        StatusTexteSetzen()
        Dim k = Tag({"", "@FREI", "07:00:00", "900"})
        ' Tag leaves the end field empty, so it is set here. Row 1 lies past the only slot, and
        ' the expected s(15) "22:00" is that slot's end (07:00 + 900 minutes).
        k(0, 0, 0, 4) = "22:00:00"
        Dim b(7, 7) As Integer
        b(0, 0) = 1

        Dim s = ModulTerminStatusErmitteln(0, 0, 1, k, b)

        ' s(1) "1" equals the slot count, the first index past the filled slots. s(0) is empty
        ' because no slot lies there.
        Assert.Equal({"", "1", "22:00"}, {s(0), s(1), s(15)})
        ' The neighbour before is the @FREI slot, code 0.
        Assert.Equal("0", s(4))
    End Sub

End Class

' The week view against the stub database (stubs/env.sh), on the test UI thread of TerminTests
' (TerminUi). Each test resets the calendar day it changes from the therapist's template week.
Public Class WochenansichtDatenbankTests

    ''' <summary>
    ''' What the program finds on a German workstation with its default settings: German dates
    ''' ("dd.MM.yyyy" of the recurring appointments) and the settings it reads while booking.
    ''' </summary>
    Private Shared Sub Arbeitsplatz()
        ' Set on the current thread, which is the test UI thread the callers run this on.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        MySettings.Default.ConnectionWait = "WAIT 020"
        MySettings.Default.Kalender_AutoansichtAnfuegend = False
        ' The seeded therapist columns (other test classes change them).
        Array.Copy(New Byte() {1, 2, 3, 0, 0, 0, 0}, Behandler, 7)
    End Sub

    Private Shared Sub Aendern(pDatum As Date, pNummer As Integer, pSql As String)
        ' Writes straight to the database, as another workstation would, without going through the
        ' program's calendar. pSql is spliced into SET exactly as written so a test can set any
        ' columns, such as "T4='…', N4='KG88'". The therapist and date go in as parameters.
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlCommand("UPDATE flexkc SET " & pSql & " WHERE BEHANDLER=@beh AND DATUM=@datum", vConn)
            ' The BEHANDLER key is the number padded to two digits plus "BEHANDLER", so therapist
            ' 1 is "01BEHANDLER".
            vCmd.Parameters.AddWithValue("@beh", pNummer.ToString("00") & "BEHANDLER")
            vCmd.Parameters.AddWithValue("@datum", pDatum.Date)
            vCmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Marks the first grid row of slot pSlot of the day pDatum in the column of therapist pNummer.</summary>
    Private Shared Sub Markieren(pDatum As Date, pNummer As Integer, pSlot As Integer)
        ' The day index counts from the displayed Monday monDatum, so pDatum must lie in the week
        ' shown. A date in another week gives an index outside 0 to 6.
        Dim vTag As Integer = CInt((pDatum.Date - monDatum.Date).TotalDays)
        Dim vSpalte As Integer = TerminUi.Spalte(pNummer)
        ' markierterTermin holds day, column and grid row. The move routines are called without
        ' arguments, so each move test calls Markieren after WocheAnzeigen.
        markierterTermin = {vTag, vSpalte, KalenderZeileErmitteln(vTag, vSpalte, pSlot)}
    End Sub

    <Fact>
    Public Sub DatumAnzeigen_zeigt_die_Montagswoche_des_Datums_mit_ihren_Terminen()
        ' The Wednesday of a week whose Monday the test expects to be Werktag(3, 0).
        Dim vMittwoch As Date = TerminUi.Werktag(3, 2)
        TerminUi.Ausfuehren(
            Async Function()
                Arbeitsplatz()
                TerminUi.TagZuruecksetzen(vMittwoch, 1)
                Try
                    Assert.True(Await TerminUi.Buchen(vMittwoch, TerminUi.Spalte(1), "Test, Anzeige", "KG77", "10:00", "10:30"))
                    ' Kalenderblatt is the shared default form instance, so its day offset is
                    ' zeroed before showing the week.
                    MyProject.Forms.Kalenderblatt.vTagesversatz = 0
                    ' monDatum is set to the Friday of that week at 15:00. DatumAnzeigen has to
                    ' turn it into the week's Monday at midnight, which the equality with
                    ' Werktag(3, 0) checks.
                    monDatum = TerminUi.Werktag(3, 4).AddHours(15)

                    Assert.True(Await DatumAnzeigen())

                    Assert.Equal(TerminUi.Werktag(3, 0), monDatum)
                    Dim vSpalte As Integer = TerminUi.Spalte(1)
                    ' Day index 2 is the Wednesday. The booking 10:00–10:30 is read back at slot 5
                    ' with its end 10:30:00, and the column holds 19 slots after the booking.
                    Assert.Equal({"Test, Anzeige", "KG77", "10:00:00", "30", "10:30:00"},
                                 {Kalender(2, vSpalte, 5, 0), Kalender(2, vSpalte, 5, 1), Kalender(2, vSpalte, 5, 2), Kalender(2, vSpalte, 5, 3), Kalender(2, vSpalte, 5, 4)})
                    Assert.Equal(19, BelegteTermine(2, vSpalte))
                Finally
                    ' Stops the shared form's refresh timer so it doesn't keep reading the week
                    ' during later tests.
                    MyProject.Forms.Kalenderblatt.Timer_Aktualisieren.Stop()
                    TerminUi.TagZuruecksetzen(vMittwoch, 1)
                End Try
            End Function)
    End Sub

    <Fact>
    Public Sub Periodisches_Neulesen_zeigt_die_Aenderung_eines_anderen_Platzes()
        Dim vTag As Date = TerminUi.Werktag(3, 1)
        TerminUi.Ausfuehren(
            Async Function()
                Arbeitsplatz()
                TerminUi.TagZuruecksetzen(vTag, 1)
                Try
                    Await TerminUi.WocheAnzeigen(vTag)
                    ' The change reaches the database after the week was read, so only a fresh
                    ' read can bring T4/N4, slot 3, into the view.
                    Aendern(vTag, 1, "T4='Extern, Anderer Platz', N4='KG88'")
                    Dim vForm = MyProject.Forms.Kalenderblatt

                    ' Runs the form's background week reader. The loop waits up to 200 × 50 ms =
                    ' 10 s for IsBusy to drop.
                    vForm.bgw_WocheLesen.RunWorkerAsync()
                    Dim vWarten As Integer = 0
                    While vForm.bgw_WocheLesen.IsBusy AndAlso vWarten < 200
                        Await Task.Delay(50)
                        vWarten += 1
                    End While
                    ' The extra delay gives the completion work posted to the UI thread time to
                    ' refill Kalender and the grid.
                    Await Task.Delay(200)

                    Dim vSpalte As Integer = TerminUi.Spalte(1)
                    ' T4 is the fourth slot, index 3. Both the array and the first cell of that
                    ' slot's grid row must show it, with the cell text beginning at the slot start
                    ' 09:00.
                    Assert.Equal("Extern, Anderer Platz", Kalender(1, vSpalte, 3, 0))
                    Dim vZeile As Integer = KalenderZeileErmitteln(1, vSpalte, 3)
                    Assert.StartsWith("09:00 Extern, Anderer Platz", CStr(vForm.BehandlerTagHolen(1, vSpalte).DataGridView1.Rows(vZeile).Cells(0).Value))
                Finally
                    TerminUi.TagZuruecksetzen(vTag, 1)
                End Try
            End Function)
    End Sub

    <Fact>
    Public Sub Termin_nachUntenSchiebenTauschen_tauscht_mit_dem_naechsten_Eintrag()
        Dim vTag As Date = TerminUi.Werktag(2, 0)
        TerminUi.Ausfuehren(
            Async Function()
                Arbeitsplatz()
                TerminUi.TagZuruecksetzen(vTag, 1)
                Try
                    ' On the template day these bookings fill slots 2 and 3 (08:30 and 09:00).
                    ' Slot 2 is then marked and moved down.
                    Assert.True(Await TerminUi.Buchen(vTag, TerminUi.Spalte(1), "Test, Unten", "KG1", "08:30", "09:00"))
                    Assert.True(Await TerminUi.Buchen(vTag, TerminUi.Spalte(1), "Test, Danach", "KG2", "09:00", "09:30"))
                    Await TerminUi.WocheAnzeigen(vTag)
                    Markieren(vTag, 1, 2)

                    Termin_nachUntenSchiebenTauschen()

                    Dim vListe = TerminUi.Tag(vTag, 1)
                    ' The entries trade name and N, but each slot keeps its times. MeinReturnInt 1
                    ' marks a completed write, against 0 in the conflict test.
                    Assert.Equal("Test, Danach|KG2|08:30|09:00", vListe(2))
                    Assert.Equal("Test, Unten|KG1|09:00|09:30", vListe(3))
                    Assert.Equal(1, MeinReturnInt)
                Finally
                    TerminUi.TagZuruecksetzen(vTag, 1)
                End Try
            End Function)
    End Sub

    <Fact>
    Public Sub Termin_nachObenSchieben_rueckt_in_die_verfuegbare_Zeit_davor()
        Dim vTag As Date = TerminUi.Werktag(2, 1)
        TerminUi.Ausfuehren(
            Async Function()
                Arbeitsplatz()
                TerminUi.TagZuruecksetzen(vTag, 1)
                Try
                    Assert.True(Await TerminUi.Buchen(vTag, TerminUi.Spalte(1), "Test, Oben", "KG3", "09:00", "09:30"))
                    Await TerminUi.WocheAnzeigen(vTag)
                    ' Slot 3 (09:00) is marked, and slot 2 before it is available from 08:30 to
                    ' 09:00.
                    Markieren(vTag, 1, 3)

                    Termin_nachObenSchieben()

                    Dim vListe = TerminUi.Tag(vTag, 1)
                    ' The appointment takes over the earlier slot's time, and the slot it left
                    ' becomes available again.
                    Assert.Equal("Test, Oben|KG3|08:30|09:00", vListe(2))
                    Assert.Equal("||09:00|09:30", vListe(3))
                Finally
                    TerminUi.TagZuruecksetzen(vTag, 1)
                End Try
            End Function)
    End Sub

    <Fact>
    Public Sub Termin_nachUntenSchiebenTauschen_schreibt_nichts_wenn_der_Tag_anderswo_geaendert_wurde()
        Dim vTag As Date = TerminUi.Werktag(2, 2)
        TerminUi.Ausfuehren(
            Async Function()
                Arbeitsplatz()
                TerminUi.TagZuruecksetzen(vTag, 1)
                Try
                    Assert.True(Await TerminUi.Buchen(vTag, TerminUi.Spalte(1), "Test, Konflikt", "KG4", "08:30", "09:00"))
                    Await TerminUi.WocheAnzeigen(vTag)
                    ' T5, slot 4, is changed behind the program after the week was read. The day
                    ' in the database then no longer matches the one shown.
                    Aendern(vTag, 1, "T5='Extern, Zwischendurch'")
                    Markieren(vTag, 1, 2)

                    Termin_nachUntenSchiebenTauschen()

                    Dim vListe = TerminUi.Tag(vTag, 1)
                    ' Nothing is written: slot 2 keeps its booking, slot 3 stays available, and
                    ' MeinReturnInt is 0.
                    Assert.Equal("Test, Konflikt|KG4|08:30|09:00", vListe(2))
                    Assert.Equal("||09:00|09:30", vListe(3))
                    Assert.Equal(0, MeinReturnInt)
                Finally
                    TerminUi.TagZuruecksetzen(vTag, 1)
                End Try
            End Function)
    End Sub

    ''' <summary>
    ''' Runs pAktion (a dialog routine), confirms the dialog pDialog with pOK as soon as it shows and
    ''' waits until the written day of therapist 1 has pErwartet in slot pSlot; the progress window
    ''' closes two seconds after the write.
    ''' </summary>
    Private Shared Async Function DialogBestaetigen(pDialog As Form, pOK As Button, pAktion As Action, pTag As Date, pSlot As Integer, pErwartet As String) As Task
        ' The timer ticks on the UI thread every 200 ms and is started before pAktion. If pAktion
        ' shows the dialog modally, that call doesn't return until the dialog closes, but the
        ' ticks still arrive through the dialog's message loop. The timer clicks OK once and then
        ' stops.
        Using vOK As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler vOK.Tick, Sub()
                                     If pDialog.Visible Then
                                         vOK.Stop()
                                         pOK.PerformClick()
                                     End If
                                 End Sub
            vOK.Start()
            pAktion()
            Dim vWarten As Integer = 0
            ' Polls the stored day of therapist 1 every 100 ms, at most 100 times (10 s), until
            ' slot pSlot reads pErwartet. The loop ends either way, so a timeout shows up in the
            ' caller's asserts.
            While TerminUi.Tag(pTag, 1)(pSlot) <> pErwartet AndAlso vWarten < 100
                Await Task.Delay(100)
                vWarten += 1
            End While
        End Using
        ' 2.5 s outlasts the two seconds before the progress window closes, so the next test
        ' doesn't find it still open.
        Await Task.Delay(2500)
    End Function

    <Fact>
    Public Sub TerminDialog_FAHRT_legt_die_Fahrt_im_gewaehlten_Zeitraum_an()
        Dim vTag As Date = TerminUi.Werktag(2, 3)
        TerminUi.Ausfuehren(
            Async Function()
                Arbeitsplatz()
                TerminUi.TagZuruecksetzen(vTag, 1)
                Try
                    Await TerminUi.WocheAnzeigen(vTag)
                    Dim vSpalte As Integer = TerminUi.Spalte(1)
                    Dim vDialog = MyProject.Forms.Form_ZeitbereichTextFestlegen

                    ' Called with day 3, the column and the grid row of slot 3. The travel from
                    ' 09:00 to 09:15 is expected in slot 2 of the stored day.
                    Await DialogBestaetigen(vDialog, vDialog.Button_OK,
                                            Sub() TerminDialog_FAHRT(3, vSpalte, KalenderZeileErmitteln(3, vSpalte, 3), "09:00", "09:15", "08:00", "12:00"),
                                            vTag, 2, "Fahrt|@FAHRT|09:00|09:15")

                    ' the shipped settings merge the available slots around it afterwards
                    Assert.Equal("Fahrt|@FAHRT|09:00|09:15", TerminUi.Tag(vTag, 1)(2))
                    Assert.Equal("||09:15|12:00", TerminUi.Tag(vTag, 1)(3))
                Finally
                    TerminUi.TagZuruecksetzen(vTag, 1)
                End Try
            End Function)
    End Sub

    <Fact>
    Public Sub TerminDialog_FREI_legt_Freizeit_im_gewaehlten_Zeitraum_an()
        Dim vTag As Date = TerminUi.Werktag(2, 4)
        TerminUi.Ausfuehren(
            Async Function()
                Arbeitsplatz()
                TerminUi.TagZuruecksetzen(vTag, 1)
                Try
                    Await TerminUi.WocheAnzeigen(vTag)
                    Dim vSpalte As Integer = TerminUi.Spalte(1)
                    Dim vDialog = MyProject.Forms.Form_ZeitbereichFestlegen

                    ' The same flow for free time on day 4: slot 2 is expected to hold @FREI from
                    ' 09:00 to 09:30 with an empty name.
                    Await DialogBestaetigen(vDialog, vDialog.Button_OK,
                                            Sub() TerminDialog_FREI(4, vSpalte, KalenderZeileErmitteln(4, vSpalte, 3), "09:00", "09:30", "08:00", "12:00"),
                                            vTag, 2, "|@FREI|09:00|09:30")

                    Assert.Equal("|@FREI|09:00|09:30", TerminUi.Tag(vTag, 1)(2))
                Finally
                    TerminUi.TagZuruecksetzen(vTag, 1)
                End Try
            End Function)
    End Sub

    <Fact>
    Public Sub Zeitbereich_Pfeiltaste_ueber_die_Grenze_wird_protokolliert_und_der_Dialog_bleibt()
        Dim vLog As String = vLogDatei
        ' The log goes to a fresh temp file so only this test's entries are searched. The old path
        ' is put back in Finally.
        vLogDatei = IO.Path.Combine(IO.Path.GetTempPath(), "wp_zeitbereich_" & Guid.NewGuid().ToString("N") & ".log")
        Try
            TerminUi.Ausfuehren(
                Async Function()
                    ' The program's application object, as its start creates it.
                    Dim vApp = MyProject.Application
                    Dim vDialog = MyProject.Forms.Form_ZeitbereichFestlegen
                    Using New WAZTests.Dialogwaechter(Sub(dlg) dlg.DialogResult = DialogResult.OK)
                        ' As TerminDialog_VERFUEGBAR: the start can't go before the suggested one.
                        vDialog.TS.MinDate = DateTimePicker.MinimumDateTime
                        vDialog.TS.Value = Today.AddHours(12)
                        vDialog.TS.MinDate = vDialog.TS.Value
                        vDialog.Show()
                        vDialog.TS.Focus()
                        ' → selects the hour, ↓ steps it before MinDate: the keys as Mono's message loop
                        ' delivers them (SendKeys needs an active X window, which Xvfb has none of).
                        Dim vMsg As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.Msg")
                        ' Mono's WinForms posts messages through the internal XplatUI.PostMessage,
                        ' which takes the internal Msg enum. Both are therefore looked up by
                        ' reflection with their exact parameter types.
                        Dim vPost = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage",
                            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static, Nothing, {GetType(IntPtr), vMsg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
                        For Each vTaste As Keys In {Keys.Right, Keys.Down}
                            ' &H100 is WM_KEYDOWN. The key code goes in wParam and lParam is zero.
                            vPost.Invoke(Nothing, {vDialog.TS.Handle, [Enum].ToObject(vMsg, &H100), New IntPtr(vTaste), IntPtr.Zero})
                        Next
                        Dim vWarten As Integer = 0
                        ' Waits up to 50 × 100 ms = 5 s for the log to name
                        ' ArgumentOutOfRangeException. File.Exists is checked first so a file not
                        ' yet created isn't read.
                        While Not (IO.File.Exists(vLogDatei) AndAlso IO.File.ReadAllText(vLogDatei).Contains("ArgumentOutOfRangeException")) AndAlso vWarten < 50
                            Await Task.Delay(100)
                            vWarten += 1
                        End While
                        ' The refused step must leave the dialog open, with its value still at
                        ' noon.
                        Assert.False(vDialog.IsDisposed)
                        Assert.Equal(Today.AddHours(12), vDialog.TS.Value)
                        vDialog.Close()
                    End Using
                End Function)
            ' Checked again, line by line, after Ausfuehren returns, so the test fails if the wait
            ' above merely timed out.
            Assert.Contains(IO.File.ReadAllLines(vLogDatei), Function(z) z.Contains("ArgumentOutOfRangeException"))
        Finally
            ' Deleted before the path is restored, so the temp file is removed and the usual log
            ' is left alone.
            IO.File.Delete(vLogDatei)
            vLogDatei = vLog
        End Try
    End Sub

End Class
