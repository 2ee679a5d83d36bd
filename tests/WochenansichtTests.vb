Imports Wochenplan.Module_Allgemein

' Tests of the week view's rules (Module_Allgemein.2.vb): reading the week query into the calendar
' arrays, grid row to slot, the status of a grid row and the weekday index. They set the globals
' Behandler, vDummyRows, Takt and vTerminstatusString, so they run in one collection.
<Collection("Module_Allgemein")>
Public Class WochenansichtTests

    ' ---------------------------------------------------------------- helpers

    ''' <summary>
    ''' A reader shaped like one block of the UNION week query: A, TS of the block's first slot,
    ''' then T, N, TD for 15 slots, then BEHANDLER, BELEGT, WOTAG.
    ''' </summary>
    Private Shared Function WochenTabelle() As DataTable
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

    Private Shared Function Zeile(t As DataTable, a As String, ts As String, behandler As String, belegt As Integer, wotag As Long, ParamArray slots As Object()) As DataRow
        Dim r As DataRow = t.NewRow()
        r(0) = a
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

    Private Shared Sub SpaltenSetzen()
        For i As Integer = 0 To 7
            Behandler(i) = 0
        Next
        Behandler(0) = 5
        Behandler(1) = 3
    End Sub

    ''' <summary>One day in column 0 of day 0: T, N, TS, TD per slot.</summary>
    Private Shared Function Tag(ParamArray slots As String()()) As String(,,,)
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
        vTerminstatusString(0) = "HB"
        vTerminstatusString(2) = "\G"
        vTerminstatusString(3) = "@FAHRT"
        vTerminstatusString(4) = "Fahrt"
        Array.Clear(vDummyRows, 0, vDummyRows.Length)
    End Sub

    ' ---------------------------------------------------------------- DatumToIndexTag

    <Fact>
    Public Sub DatumToIndexTag_zaehltAbMontag()
        Assert.Equal(0, DatumToIndexTag(New Date(2026, 12, 14)))      ' Montag
        Assert.Equal(6, DatumToIndexTag(New Date(2026, 12, 20)))      ' Sonntag
        Assert.Equal(7, DatumToIndexTag(New Date(2026, 12, 20), 1))   ' ART Sonntag
    End Sub

    ' ---------------------------------------------------------------- sqlReaderToArray

    <Fact>
    Public Sub SqlReaderToArray_baut_Zeiten_aus_Blockstart_und_Dauer()
        SpaltenSetzen()
        Dim t = WochenTabelle()
        Zeile(t, "0", "08:00:00", "03", 3, 2, "Meier, Eva\7", "KG1", "30", Nothing, Nothing, "45", "", "@FREI", Nothing)
        Dim k(7, 7, 59, 4) As String
        Dim b(7, 7) As Integer

        sqlReaderToArray(New DataTableReader(t), k, b)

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
        Zeile(t, "15", "16:00:00", "05", 17, 0, "Kurs\G", "12\G", "60", "", "@FREI", "300", "nicht mehr", "X", "30")
        Dim k(7, 7, 59, 4) As String
        Dim b(7, 7) As Integer

        sqlReaderToArray(New DataTableReader(t), k, b)

        Assert.Equal(17, b(0, 0))
        Assert.Equal("Kurs\G", k(0, 0, 15, 0))
        Assert.Equal("16:00:00", k(0, 0, 15, 2))
        Assert.Equal("22:00:00", k(0, 0, 16, 4))
        Assert.Null(k(0, 0, 17, 0))
        Assert.Null(k(0, 0, 14, 0))
    End Sub

    <Fact>
    Public Sub SqlReaderToArray_uebergeht_nicht_gezeigte_Behandler()
        SpaltenSetzen()
        Dim t = WochenTabelle()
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
        Assert.Equal(2, KalenderIndexErmitteln(3, 2, 5))
    End Sub

    <Fact>
    Public Sub KalenderIndexErmitteln_Zeile_vor_dem_Tag_ist_erster_Slot()
        Array.Clear(vDummyRows, 0, vDummyRows.Length)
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
        Takt(0) = 15
        ' @FREI 07:00-08:00, available 08:00-09:00 split into four rows, available 09:00-09:30, booked
        Dim k = Tag({"", "@FREI", "07:00:00", "60"}, {"", "", "08:00:00", "60"}, {"", "", "09:00:00", "30"}, {"Meier, Eva\7", "KG1", "09:30:00", "30"})
        vDummyRows(0, 0, 1) = 3
        Dim b(7, 7) As Integer
        b(0, 0) = 4

        Dim s = ModulTerminStatusErmitteln(0, 0, 3, k, b)     ' third row of the split slot

        Assert.Equal("1", s(1))
        Assert.Equal("08:30", s(2))
        Assert.Equal("30", s(8))      ' back to 08:00
        Assert.Equal("60", s(9))      ' on to 09:30
        Assert.Equal("15", s(12))     ' one raster
        Assert.Equal("08:00", s(15))
    End Sub

    <Fact>
    Public Sub ModulTerminStatusErmitteln_Termin_nennt_freie_Zeit_und_Fahrten_daneben()
        StatusTexteSetzen()
        Dim k = Tag({"", "", "08:00:00", "20"}, {"Fahrt", "@FAHRT", "08:20:00", "10"}, {"Haus, Paul\4", "KG7HB", "08:30:00", "30"},
                    {"Fahrt", "@FAHRT", "09:00:00", "15"}, {"", "", "09:15:00", "45"})
        Dim b(7, 7) As Integer
        b(0, 0) = 5

        Dim s = ModulTerminStatusErmitteln(0, 0, 2, k, b)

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
        k(0, 0, 0, 4) = "22:00:00"
        Dim b(7, 7) As Integer
        b(0, 0) = 1

        Dim s = ModulTerminStatusErmitteln(0, 0, 1, k, b)

        Assert.Equal({"", "1", "22:00"}, {s(0), s(1), s(15)})
        Assert.Equal("0", s(4))
    End Sub

End Class
