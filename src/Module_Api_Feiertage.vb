Option Compare Text

''' <summary>
''' German public holidays, computed offline from the date of Easter (Gauss/Meeus computus).
''' The nationwide holidays always count; the holidays of one federal state are added when
''' wochenplan.ini [FEIERTAGE] Bundesland holds its code (BW, BY, BE, BB, HB, HH, HE, MV, NI, NW,
''' RP, SL, SN, ST, SH, TH).
''' </summary>
Public Module Module_Api_Feiertage

    ''' <summary>Easter Sunday of the Gregorian calendar (anonymous Gregorian algorithm).</summary>
    Public Function Ostersonntag(pJahr As Integer) As Date
        Dim a As Integer = pJahr Mod 19
        Dim b As Integer = pJahr \ 100
        Dim c As Integer = pJahr Mod 100
        Dim d As Integer = b \ 4
        Dim e As Integer = b Mod 4
        Dim f As Integer = (b + 8) \ 25
        Dim g As Integer = (b - f + 1) \ 3
        Dim h As Integer = (19 * a + b - d - g + 15) Mod 30
        Dim i As Integer = c \ 4
        Dim k As Integer = c Mod 4
        Dim l As Integer = (32 + 2 * e + 2 * i - h - k) Mod 7
        Dim m As Integer = (a + 11 * h + 22 * l) \ 451
        Dim monat As Integer = (h + l - 7 * m + 114) \ 31
        Dim tag As Integer = ((h + l - 7 * m + 114) Mod 31) + 1
        Return New Date(pJahr, monat, tag)
    End Function

    ''' <summary>
    ''' The holidays of one year, sorted by date, for the given federal state code ("" = only the
    ''' nationwide ones).
    ''' </summary>
    Public Function FeiertageBerechnen(pJahr As Integer, Optional pBundesland As String = "") As SortedList(Of Date, String)
        Dim liste As New SortedList(Of Date, String)
        Dim ostern As Date = Ostersonntag(pJahr)
        Dim land As String = If(pBundesland, "").Trim.ToUpperInvariant

        ' bundesweit
        liste(New Date(pJahr, 1, 1)) = "Neujahr"
        liste(ostern.AddDays(-2)) = "Karfreitag"
        liste(ostern.AddDays(1)) = "Ostermontag"
        liste(New Date(pJahr, 5, 1)) = "Tag der Arbeit"
        liste(ostern.AddDays(39)) = "Christi Himmelfahrt"
        liste(ostern.AddDays(50)) = "Pfingstmontag"
        liste(New Date(pJahr, 10, 3)) = "Tag der Deutschen Einheit"
        liste(New Date(pJahr, 12, 25)) = "1. Weihnachtstag"
        liste(New Date(pJahr, 12, 26)) = "2. Weihnachtstag"

        ' landesspezifisch
        If {"BW", "BY", "ST"}.Contains(land) Then liste(New Date(pJahr, 1, 6)) = "Heilige Drei Könige"
        If land = "BE" AndAlso pJahr >= 2019 Then liste(New Date(pJahr, 3, 8)) = "Internationaler Frauentag"
        If land = "MV" AndAlso pJahr >= 2023 Then liste(New Date(pJahr, 3, 8)) = "Internationaler Frauentag"
        If land = "BB" Then
            liste(ostern) = "Ostersonntag"
            liste(ostern.AddDays(49)) = "Pfingstsonntag"
        End If
        If {"BW", "BY", "HE", "NW", "RP", "SL"}.Contains(land) Then liste(ostern.AddDays(60)) = "Fronleichnam"
        If land = "SL" Then liste(New Date(pJahr, 8, 15)) = "Mariä Himmelfahrt"
        If land = "TH" AndAlso pJahr >= 2019 Then liste(New Date(pJahr, 9, 20)) = "Weltkindertag"
        If {"BB", "MV", "SN", "ST", "TH"}.Contains(land) OrElse
           ({"HB", "HH", "NI", "SH"}.Contains(land) AndAlso pJahr >= 2018) OrElse pJahr = 2017 Then
            liste(New Date(pJahr, 10, 31)) = "Reformationstag"
        End If
        If {"BW", "BY", "NW", "RP", "SL"}.Contains(land) Then liste(New Date(pJahr, 11, 1)) = "Allerheiligen"
        If land = "SN" Then
            ' Buß- und Bettag: the Wednesday before 23 November
            Dim bbt As New Date(pJahr, 11, 22)
            While bbt.DayOfWeek <> DayOfWeek.Wednesday
                bbt = bbt.AddDays(-1)
            End While
            liste(bbt) = "Buß- und Bettag"
        End If
        Return liste
    End Function

    ''' <summary>The federal state set for the holidays (wochenplan.ini [FEIERTAGE] Bundesland).</summary>
    Private Function FeiertageBundesland() As String
        Try
            Return iniLesen("wochenplan.ini", "FEIERTAGE", "Bundesland", False, "")
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills vFeiertage with the holidays of pAnzahlJahre years from pJahr on:
    ''' (0, i) = "yyyy-MM-dd", (1, i) = name.
    ''' </summary>
    Public Sub FeiertageLaden(pJahr As Integer, Optional pAnzahlJahre As Integer = 1)
        Try
            Dim land As String = FeiertageBundesland()
            Dim alle As New List(Of KeyValuePair(Of Date, String))
            For j As Integer = pJahr To pJahr + Math.Max(pAnzahlJahre, 1) - 1
                alle.AddRange(FeiertageBerechnen(j, land))
            Next
            Dim feld(1, alle.Count - 1) As String
            For i As Integer = 0 To alle.Count - 1
                feld(0, i) = alle(i).Key.ToString("yyyy-MM-dd")
                feld(1, i) = alle(i).Value
            Next
            vFeiertage = feld
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>True when pDatum is a public holiday.</summary>
    Public Function checkFeiertag(pDatum As Date) As Boolean
        Return FeiertageBerechnen(pDatum.Year, FeiertageBundesland()).ContainsKey(pDatum.Date)
    End Function

End Module
