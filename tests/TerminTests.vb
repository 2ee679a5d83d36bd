Imports System.Collections.Concurrent
Imports System.Threading
Imports MySqlConnector
Imports Wochenplan.My

' Tests of the appointments (appointment dialogs, groups, block moves, connection worker, hidden
' shortcuts). They run the program's own code against the stub MariaDB of stubs/env.sh.
'
' The program keeps its forms as default instances per thread and expects every continuation on
' its UI thread, so all tests run on one thread with its own synchronization context
' (TerminUi.Ausfuehren). Each test resets the calendar day it writes from the therapist's
' template week (masken), so the tests can be run again on the same database.

''' <summary>One UI thread for the tests: a single-threaded synchronization context that also
''' pumps the WinForms messages.</summary>
Friend NotInheritable Class TerminUi
    Inherits SynchronizationContext

    ''' <summary>
    ''' Callbacks waiting for the UI thread, each with its state. Post adds to it, and the loop in
    ''' Starten takes the callbacks in order.
    ''' </summary>
    Private Shared ReadOnly vWarteschlange As New BlockingCollection(Of Tuple(Of SendOrPostCallback, Object))
    ''' <summary>
    ''' The one UI thread; Send compares against it to decide whether it may run inline.
    ''' </summary>
    Private Shared vThread As Thread
    ''' <summary>
    ''' Guards Starten, so two test threads cannot create two UI threads.
    ''' </summary>
    Private Shared ReadOnly vSperre As New Object
    ''' <summary>
    ''' Set after the first Ausfuehren has run Vorbereiten, and it stays set for the rest of the
    ''' process.
    ''' </summary>
    Private Shared vVorbereitet As Boolean

    ''' <summary>
    ''' Never runs inline, even on the UI thread. The callback runs after the current one returns,
    ''' first in, first out.
    ''' </summary>
    Public Overrides Sub Post(d As SendOrPostCallback, state As Object)
        vWarteschlange.Add(Tuple.Create(d, state))
    End Sub

    ''' <summary>
    ''' On the UI thread the callback runs at once, since waiting there for the loop would block the
    ''' very thread the loop runs on.
    ''' </summary>
    Public Overrides Sub Send(d As SendOrPostCallback, state As Object)
        If Thread.CurrentThread Is vThread Then
            d(state)
        Else
            ' From another thread, the callback is queued and the caller blocks until it has run,
            ' also when it throws.
            Using vFertig As New ManualResetEventSlim
                Post(Sub(s)
                         Try
                             d(s)
                         Finally
                             vFertig.Set()
                         End Try
                     End Sub, state)
                vFertig.Wait()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' One instance is shared; any copy would use the same queue and thread anyway.
    ''' </summary>
    Public Overrides Function CreateCopy() As SynchronizationContext
        Return Me
    End Function

    ''' <summary>
    ''' Creates the UI thread once; later calls return at once.
    ''' </summary>
    Private Shared Sub Starten()
        SyncLock vSperre
            If vThread IsNot Nothing Then Return
            vThread = New Thread(Sub()
                                     ' The program works with German dates ("dd.MM.yyyy"), as on the practice's computers.
                                     Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                                     ' Sets both cultures, so parsing and messages match the
                                     ' German strings the program builds.
                                     Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE")
                                     ' Without this, the first control created on the thread would
                                     ' install a WindowsFormsSynchronizationContext in place of
                                     ' TerminUi, and continuations would bypass the queue.
                                     WindowsFormsSynchronizationContext.AutoInstall = False
                                     ' Installed on the new thread, so every await inside a test
                                     ' resumes here.
                                     SynchronizationContext.SetSynchronizationContext(New TerminUi)
                                     Dim vEintrag As Tuple(Of SendOrPostCallback, Object) = Nothing
                                     Do
                                         ' Waits up to 15 ms for a callback. When none comes,
                                         ' DoEvents handles window messages, so timers, painting
                                         ' and modal loops keep running between callbacks.
                                         If vWarteschlange.TryTake(vEintrag, 15) Then
                                             vEintrag.Item1.Invoke(vEintrag.Item2)
                                         Else
                                             Application.DoEvents()
                                         End If
                                     Loop Until vWarteschlange.IsAddingCompleted
                                 End Sub)
            ' WinForms expects a single-threaded apartment, and the apartment must be set before
            ' Start.
            vThread.SetApartmentState(ApartmentState.STA)
            ' A background thread does not keep the process alive.
            vThread.IsBackground = True
            vThread.Start()
            ' The thread ends before the test domain is unloaded: an abort that met it inside a window's
            ' message handling went to the program's error dialog, and the unload waited for that dialog.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                                  ' No new callbacks are accepted, and the loop leaves
                                                                  ' on its next check; Join waits at most 10 s.
                                                                  vWarteschlange.CompleteAdding()
                                                                  vThread.Join(10000)
                                                              End Sub
        End SyncLock
    End Sub

    ''' <summary>Runs pAktion on the UI thread (after the one-time preparation) and waits for it.</summary>
    Friend Shared Sub Ausfuehren(pAktion As Func(Of Task), Optional pTimeoutMs As Integer = 90000)
        ' Must be called from a thread other than the UI thread. The Wait below blocks the calling
        ' thread, while the queued callback needs the UI loop to run.
        Starten()
        ' Carries success or the exception from the UI thread back to the waiting test thread.
        Dim vErgebnis As New TaskCompletionSource(Of Boolean)
        vWarteschlange.Add(Tuple.Create(Of SendOrPostCallback, Object)(
            Async Sub(s)
                Try
                    ' The shared list holds only this run's messages, so an error reports just
                    ' those.
                    vMeldungen.Clear()
                    Await MitMeldungen(
                        Async Function()
                            ' The first run on the thread prepares the program once; later tests
                            ' call Grundzustand themselves.
                            If Not vVorbereitet Then
                                Await Vorbereiten()
                                vVorbereitet = True
                            End If
                            Await pAktion()
                        End Function)
                    ' Exceptions are caught here rather than leaving the Async Sub, where they
                    ' would never reach the test.
                    vErgebnis.SetResult(True)
                Catch ex As Exception
                    vErgebnis.SetException(ex)
                End Try
            End Sub, Nothing))
        Try
            ' After a timeout the action keeps running on the UI thread. The exception lists the
            ' message boxes seen so far.
            If Not vErgebnis.Task.Wait(pTimeoutMs) Then Throw New TimeoutException("UI-Thread: Zeitüberschreitung | Meldungen: " & String.Join(" / ", vMeldungen))
        Catch ex As AggregateException
            ' Task.Wait wraps a failure in an AggregateException. The inner exception is rethrown
            ' with its message and the collected texts.
            Throw New Exception(ex.InnerException.Message & " | Meldungen: " & String.Join(" / ", vMeldungen), ex.InnerException)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the finalizers of controls that were never disposed while neither UI thread draws: under
    ''' Mono they free their X drawables from the finalizer thread, which can crash a drawing thread.
    ''' </summary>
    Friend Shared Sub FinalizerAusfuehren()
        ' Before the UI thread exists or is prepared, nothing can be drawing, so the collection
        ' runs on the caller's thread.
        If vThread Is Nothing OrElse Not vVorbereitet Then
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Else
            ' Otherwise it runs on the UI thread, which cannot draw while it is busy with the
            ' collection.
            Ausfuehren(Function()
                           GC.Collect()
                           GC.WaitForPendingFinalizers()
                           Return Task.CompletedTask
                       End Function)
        End If
    End Sub

    ''' <summary>Texts of the message boxes the program showed during the last Ausfuehren.</summary>
    Friend Shared ReadOnly vMeldungen As New List(Of String)

    ''' <summary>
    ''' Start-up the program would do: host folder and mandant, database from rehajava.ini,
    ''' global settings, the group table, the frame of the main window; the refresh timer is
    ''' stopped so that it does not read the week in the middle of a test.
    ''' </summary>
    Private Shared Async Function Vorbereiten() As Task
        Await Grundzustand()
    End Function

    ''' <summary>
    ''' Sets the start-up state again (other test classes share the program's globals); the tests
    ''' of this file call it first.
    ''' </summary>
    Friend Shared Async Function Grundzustand() As Task
        ' The same run folder that the settings tests use.
        Dim vRun As String = If(Environment.GetEnvironmentVariable("RUN"), "/tmp/wochenplan-run")
        MySettings.Default.TP_Pfad = IO.Path.Combine(vRun, "tp")
        vMandant = "123456789"
        ' TestMYSQL must return 1, so a missing database fails each test here with a plain message
        ' instead of somewhere in the middle.
        If Module_SQL.TestMYSQL(False) <> 1 Then Throw New InvalidOperationException("Keine Datenbank (stubs/env.sh start?)")
        ' Reads the global settings first; the lines after it override some of them for the tests.
        GlobaleVariablenLesen()
        vGruppenVerwenden = True
        Module_SQL.SQLdefault()
        ' Only the first seven columns count, as in Spalte. If therapist 1 is not among them,
        ' column 0 gets it, so Spalte(1) returns 0.
        If Array.IndexOf(Behandler, CByte(1), 0, 7) < 0 Then Behandler(0) = 1
        MyProject.Forms.Kalenderblatt.Form1NeuAufbauen()
        MyProject.Forms.Kalenderblatt.Timer_Aktualisieren.Stop()
        ' Both flags are off, so the handlers save and the program works in its normal mode.
        ProgrammstartAktiv = False
        WAZaktiv = False
        ' The awaited delay makes the function complete asynchronously, and the rest of the caller
        ' resumes through the queue.
        Await Task.Delay(1)
    End Function

    ' ---------------------------------------------------------------- database helpers of the tests

    Friend Shared Function Verbindung() As MySqlConnection
        ' The connection string exists only after the first preparation, so that is done here when
        ' needed. This goes through Ausfuehren and must not be called on the UI thread.
        If Not vVorbereitet Then Ausfuehren(Function() Task.Delay(1))
        ' A new connection on each call; the caller owns and disposes it.
        Dim vConn As New MySqlConnection(vConnectionString)
        vConn.Open()
        Return vConn
    End Function

    ''' <summary>Resets a calendar day of therapist pNummer to the therapist's template week.</summary>
    Friend Shared Sub TagZuruecksetzen(pDatum As Date, pNummer As Integer)
        ' BELEGT plus five fields for each of 60 rows, 301 assignments in all. Rows 1 to 45 copy
        ' the template, and rows 46 to 60 become NULL.
        Dim vSpalten As New List(Of String) From {"f.BELEGT=m.BELEGT"}
        For i As Integer = 1 To 60
            For Each vFeld As String In {"T", "N", "TS", "TD", "TE"}
                If i <= 45 Then
                    vSpalten.Add("f." & vFeld & i & "=m." & vFeld & i)
                Else
                    vSpalten.Add("f." & vFeld & i & "=NULL")
                End If
            Next
        Next
        ' The template is the masken row of the same therapist whose ART equals the date's day
        ' index. A date with no flexkc row is left as it is.
        Using vConn = Verbindung(), vCmd As New MySqlCommand("UPDATE flexkc f JOIN masken m ON m.BEHANDLER=f.BEHANDLER AND m.ART=@art SET " &
                                                          String.Join(", ", vSpalten) & " WHERE f.BEHANDLER=@beh AND f.DATUM=@datum", vConn)
            vCmd.Parameters.AddWithValue("@art", DatumToIndexTag(pDatum, 1))
            ' The therapist number is written with two digits before BEHANDLER: 1 gives
            ' 01BEHANDLER.
            vCmd.Parameters.AddWithValue("@beh", pNummer.ToString("00") & "BEHANDLER")
            vCmd.Parameters.AddWithValue("@datum", pDatum.Date)
            vCmd.ExecuteNonQuery()
        End Using
        ' Removes every lock, not only those of this day, so a leftover lock cannot block the next
        ' test.
        Using vConn = Verbindung(), vCmd As New MySqlCommand("DELETE FROM flexlock", vConn)
            vCmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The slots of a calendar day as "T|N|HH:mm|HH:mm" (start, end).</summary>
    Friend Shared Function Tag(pDatum As Date, pNummer As Integer) As List(Of String)
        ' Rows beyond BELEGT are ignored. No row for the day, or a BELEGT that is not a number,
        ' gives an empty list.
        Dim vListe As New List(Of String)
        Using vConn = Verbindung(), vCmd As New MySqlCommand("SELECT * FROM flexkc WHERE BEHANDLER=@beh AND DATUM=@datum", vConn)
            vCmd.Parameters.AddWithValue("@beh", pNummer.ToString("00") & "BEHANDLER")
            vCmd.Parameters.AddWithValue("@datum", pDatum.Date)
            Using vReader = vCmd.ExecuteReader()
                If vReader.Read() Then
                    ' Val on the text: "3" gives three rows, and a DBNull, which becomes empty
                    ' text, gives none.
                    For i As Integer = 1 To CInt(Val(vReader("BELEGT").ToString))
                        ' Only the first five characters of each time are kept, so 08:30:00
                        ' becomes 08:30. The stored duration TD is not part of the string.
                        vListe.Add(vReader("T" & i).ToString.Trim & "|" & vReader("N" & i).ToString.Trim & "|" &
                                   Microsoft.VisualBasic.Left(vReader("TS" & i).ToString, 5) & "|" & Microsoft.VisualBasic.Left(vReader("TE" & i).ToString, 5))
                    Next
                End If
            End Using
        End Using
        Return vListe
    End Function

    ''' <summary>Books an entry the way the edit panel does (EditierfelderSetzen + Termin_neuAnlegen).</summary>
    Friend Shared Async Function Buchen(pDatum As Date, pSpalte As Integer, pT As String, pN As String, pVon As String, pBis As String) As Task(Of Boolean)
        ' The times are parsed as time spans on the date. "08:30" to "09:00" gives 30 minutes,
        ' passed on as a Short.
        Dim vVon As Date = pDatum.Date.Add(TimeSpan.Parse(pVon))
        Dim vBis As Date = pDatum.Date.Add(TimeSpan.Parse(pBis))
        ' Fills the edit panel's fields with name, code, the therapist of column pSpalte, the date
        ' and the times; the remaining arguments stay empty.
        EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, pT, pN, Behandler(pSpalte), pDatum.Date, vVon, CShort((vBis - vVon).TotalMinutes), vBis, True)
        ' Returns the program's own success flag for the save.
        Return Await Termin_neuAnlegen("Test", False, False)
    End Function

    ''' <summary>Shows the week of pDatum (reads it into Kalender).</summary>
    Friend Shared Async Function WocheAnzeigen(pDatum As Date) As Task
        ' DatumAnzeigen shows the week of monDatum and reads it into Kalender.
        monDatum = pDatum
        Await DatumAnzeigen()
        ' Stopped after each display, so the timer cannot read the week during the test.
        MyProject.Forms.Kalenderblatt.Timer_Aktualisieren.Stop()
    End Function

    ''' <summary>
    ''' Column of therapist pNummer among the first seven, or -1 if it is not shown.
    ''' </summary>
    Friend Shared Function Spalte(pNummer As Integer) As Integer
        Return Array.IndexOf(Behandler, CByte(pNummer), 0, 7)
    End Function

    ''' <summary>
    ''' Closes the program's message boxes while pAktion runs (under Mono a message box is a form;
    ''' a WinForms timer ticks inside its modal loop). Returns the texts of the closed boxes.
    ''' </summary>
    Friend Shared Async Function MitMeldungen(pAktion As Func(Of Task)) As Task(Of List(Of String))
        ' Only the boxes closed by this call are listed here; the shared vMeldungen gets them too.
        Dim vTexte As New List(Of String)
        ' Ticks every 300 ms. Being a WinForms timer, it ticks on this thread, also inside a
        ' message box's modal loop.
        Using vTimer As New System.Windows.Forms.Timer With {.Interval = 300}
            AddHandler vTimer.Tick, Sub()
                                        ' A snapshot, because closing a box changes OpenForms.
                                        For Each vForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            ' Only forms whose type name contains MessageBox are
                                            ' closed; other modal dialogs stay open.
                                            If vForm.GetType.Name.Contains("MessageBox") Then
                                                ' Mono draws a message box's text itself and keeps it in msgbox_text.
                                                Dim vFeld = vForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                ' Title, box text and the captions of its controls,
                                                ' such as the buttons, joined with spaces.
                                                Dim vText As String = vForm.Text & ": " & If(vFeld Is Nothing, "", CStr(vFeld.GetValue(vForm)) & " ") & String.Join(" ", vForm.Controls.Cast(Of Control).Select(Function(c) c.Text))
                                                vTexte.Add(vText)
                                                vMeldungen.Add(vText)
                                                Console.WriteLine("Meldung: " & vText)
                                                ' Every box is answered OK, confirmations included.
                                                vForm.DialogResult = DialogResult.OK
                                                vForm.Close()
                                            End If
                                        Next
                                    End Sub
            vTimer.Start()
            Await pAktion()
            ' The Using disposes the timer even if pAktion throws. When these calls are nested,
            ' each box is recorded by whichever timer closes it first.
            vTimer.Stop()
        End Using
        Return vTexte
    End Function

    ''' <summary>A workday of the seeded range, pWochen weeks after the current one (0 = Monday).</summary>
    Friend Shared Function Werktag(pWochen As Integer, pWochentag As Integer) As Date
        ' Today minus its day index gives the current Monday. With pWochen 2 and pWochentag 1, the
        ' result is that Monday plus 15 days, the Tuesday two weeks on.
        Return Today.AddDays(-DatumToIndexTag(Today, 0)).AddDays(7 * pWochen + pWochentag)
    End Function

End Class

''' <summary>
''' Each test runs the program's code on the shared UI thread through TerminUi.Ausfuehren, then
''' checks the stored rows from the test thread.
''' </summary>
Public Class TerminTests
    Implements IDisposable

    ' The calendar days the tests write are put back to the template week afterwards, so other
    ' tests find the seeded state.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes after each test, so the three days the tests write are reset for
        ' therapist 1 every time.
        For Each vDatum As Date In {TerminUi.Werktag(2, 1), TerminUi.Werktag(2, 3), TerminUi.Werktag(3, 1)}
            TerminUi.TagZuruecksetzen(vDatum, 1)
        Next
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Form_Backgroundworker: the worker opens the shared connection the callers then use.

    <Fact>
    Public Sub Backgroundworker_oeffnetGemeinsameVerbindung()
        ' Without the exclusive flag, the worker's connection becomes the shared gMyConnection.
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Dim vForm = MyProject.Forms.Form_Backgroundworker
                ' Cleared first, so Assert.Same proves that the worker set it.
                gMyConnection = Nothing
                ' Arguments False and 2; the next test passes True instead.
                vForm.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {False, 2})
                ' warte_bgw waits up to 5000 ms and returns True when the worker finished in time.
                Assert.True(Await vForm.warte_bgw(vForm.bgw_SQLheaderGlobal, 5000))
                Assert.True(vForm.bgw_SQLheaderGlobalResult)
                Assert.Same(gMyConnection, vForm.bgw_SQLheaderGlobalMyConnection)
                Assert.Equal(ConnectionState.Open, CType(gMyConnection, MySqlConnection).State)
                ' Closed and cleared, so later code does not pick up this test's connection.
                gMyConnection.Close()
                gMyConnection.Dispose()
                gMyConnection = Nothing
            End Function)
    End Sub

    ''' <summary>
    ''' With True, the worker returns a connection of its own and leaves gMyConnection at Nothing.
    ''' </summary>
    <Fact>
    Public Sub Backgroundworker_exklusiv_laesstGlobaleVerbindungLeer()
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Dim vForm = MyProject.Forms.Form_Backgroundworker
                gMyConnection = Nothing
                vForm.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {True, 2})
                Assert.True(Await vForm.warte_bgw(vForm.bgw_SQLheaderGlobal, 5000))
                Dim vConn As MySqlConnection = vForm.bgw_SQLheaderGlobalMyConnection
                Assert.Equal(ConnectionState.Open, vConn.State)
                Assert.Null(gMyConnection)
                ' The test owns that connection and closes it itself.
                vConn.Close()
            End Function)
    End Sub

    ''' <summary>
    ''' A worker that takes 1500 ms meets a 200 ms wait.
    ''' </summary>
    <Fact>
    Public Sub WarteBgw_Zeitueberschreitung_liefertFalse()
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                ' warte_bgw requests cancellation on timeout, which the assert below shows, and
                ' that request needs this setting.
                Dim vLangsam As New ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
                AddHandler vLangsam.DoWork, Sub(s, e) Thread.Sleep(1500)
                vLangsam.RunWorkerAsync()
                Assert.False(Await MyProject.Forms.Form_Backgroundworker.warte_bgw(vLangsam, 200))
                ' The DoWork handler never checks the flag, so the worker still sleeps out its
                ' full 1500 ms.
                Assert.True(vLangsam.CancellationPending)
            End Function)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Booking and the single-appointment dialog.

    <Fact>
    Public Sub Buchung_ueberTerminNeuAnlegen_stehtInFlexkc()
        ' The Tuesday two weeks on; Dispose resets it again.
        Dim vDatum As Date = TerminUi.Werktag(2, 1)
        TerminUi.TagZuruecksetzen(vDatum, 1)
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Assert.True(Await TerminUi.Buchen(vDatum, TerminUi.Spalte(1), "Test, Tina\9", "KG7001", "08:30", "09:00"))
            End Function)
        ' Read straight from the database on the test thread, so only what was saved counts.
        Assert.Contains("Test, Tina\9|KG7001|08:30|09:00", TerminUi.Tag(vDatum, 1))
        ' A slot of the day without a stored duration (TD NULL) does not keep the booking from being saved.
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlCommand("UPDATE flexkc SET TD19=NULL WHERE BEHANDLER='01BEHANDLER' AND DATUM=@datum", vConn)
            ' Leaves slot 19 with no stored duration.
            vCmd.Parameters.AddWithValue("@datum", vDatum.Date)
            vCmd.ExecuteNonQuery()
        End Using
        ' No Grundzustand here; the state left by the first run on the same UI thread is still in
        ' place.
        TerminUi.Ausfuehren(
            Async Function()
                Assert.True(Await TerminUi.Buchen(vDatum, TerminUi.Spalte(1), "Test, Tom\8", "KG7002", "09:00", "09:30"))
            End Function)
        Assert.Contains("Test, Tom\8|KG7002|09:00|09:30", TerminUi.Tag(vDatum, 1))
    End Sub

    ''' <summary>
    ''' Changes the name, code and end of a booked appointment through the dialog's save.
    ''' </summary>
    <Fact>
    Public Sub Einzeltermin_Speichern_aendertNameUndZeitInFlexkc()
        Dim vDatum As Date = TerminUi.Werktag(2, 1)
        TerminUi.TagZuruecksetzen(vDatum, 1)
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Dim vSpalte As Integer = TerminUi.Spalte(1)
                ' Booked first, then the week is read, so Kalender holds the appointment the save
                ' looks for.
                Assert.True(Await TerminUi.Buchen(vDatum, vSpalte, "Test, Tina\9", "KG7001", "14:00", "14:30"))
                Await TerminUi.WocheAnzeigen(vDatum)
                ' Day index within the shown week, Monday being 0.
                Dim vTag As Integer = DatumToIndexTag(vDatum, 0)

                ' as the double click does it
                Dim vForm = MyProject.Forms.Form_TerminDetailsEinzeltermin
                ' Window 13:00 to 15:00, appointment 14:00 to 14:30.
                vForm.ZeitgrenzenSetzen("13:00", "15:00", "14:00:00", "14:30")
                vForm.Bezeichnung.Text = "Test, Tina\9"
                vForm.Rezeptcode.Text = "KG7001"
                vForm.Wochentag = vTag
                vForm.BehandlerIndex = vSpalte

                ' The old name, code, start and end, then the new ones. The times are built on
                ' Today, while the day comes from vTag and the column from vSpalte.
                Assert.True(Await Form_TerminDetailsEinzeltermin.DetailsSpeichern(vTag, vSpalte, "Test, Tina\9", "KG7001",
                            Today.Add(TimeSpan.Parse("14:00")), Today.Add(TimeSpan.Parse("14:30")),
                            "Test, Tanja\9", "KG7002", Today.Add(TimeSpan.Parse("14:00")), Today.Add(TimeSpan.Parse("15:00"))))
            End Function)
        Dim vTagDaten = TerminUi.Tag(vDatum, 1)
        Assert.Contains("Test, Tanja\9|KG7002|14:00|15:00", vTagDaten)
        ' The old name is gone, so the entry was changed rather than copied.
        Assert.DoesNotContain(vTagDaten, Function(s) s.StartsWith("Test, Tina"))
    End Sub

    ''' <summary>
    ''' The Thursday two weeks on gets two bookings back to back.
    ''' </summary>
    <Fact>
    Public Sub Einzeltermin_Speichern_aufBelegteZeit_stelltOriginalWiederHer()
        Dim vDatum As Date = TerminUi.Werktag(2, 3)
        TerminUi.TagZuruecksetzen(vDatum, 1)
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Dim vSpalte As Integer = TerminUi.Spalte(1)
                Assert.True(Await TerminUi.Buchen(vDatum, vSpalte, "Test, Tina\9", "KG7001", "09:00", "09:30"))
                Assert.True(Await TerminUi.Buchen(vDatum, vSpalte, "Test, Udo\8", "KG7003", "09:30", "10:00"))
                Await TerminUi.WocheAnzeigen(vDatum)
                Dim vTag As Integer = DatumToIndexTag(vDatum, 0)
                ' 09:00-10:00 would cover the second appointment: not written (with a message), the
                ' first comes back
                Dim vErgebnis As Boolean = True
                ' The inner MitMeldungen returns the boxes this save showed.
                Dim vMeldungen = Await TerminUi.MitMeldungen(
                    Async Function()
                        vErgebnis = Await Form_TerminDetailsEinzeltermin.DetailsSpeichern(vTag, vSpalte, "Test, Tina\9", "KG7001",
                                    Today.Add(TimeSpan.Parse("09:00")), Today.Add(TimeSpan.Parse("09:30")),
                                    "Test, Tina\9", "KG7001", Today.Add(TimeSpan.Parse("09:00")), Today.Add(TimeSpan.Parse("10:00")))
                    End Function)
                ' False: nothing was written.
                Assert.False(vErgebnis)
                Assert.NotEmpty(vMeldungen)
            End Function)
        Dim vTagDaten = TerminUi.Tag(vDatum, 1)
        Assert.Contains("Test, Tina\9|KG7001|09:00|09:30", vTagDaten)
        Assert.Contains("Test, Udo\8|KG7003|09:30|10:00", vTagDaten)
    End Sub

    ''' <summary>
    ''' A lock row held by another machine for therapist 1's day must make dbLock refuse.
    ''' </summary>
    <Fact>
    Public Sub FremdeSperre_blockiertBearbeitung()
        Dim vDatum As Date = TerminUi.Werktag(2, 1)
        TerminUi.TagZuruecksetzen(vDatum, 1)
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlCommand("INSERT INTO flexlock (sperre, maschine, zeit, sperrid) VALUES (@sperre, @maschine, @zeit, @id)", vConn)
            ' The lock key is the therapist key followed by the date as dd.MM.yyyy.
            vCmd.Parameters.AddWithValue("@sperre", "01BEHANDLER" & vDatum.ToString("dd.MM.yyyy"))
            vCmd.Parameters.AddWithValue("@maschine", "10.9.9.9/ANDERER-PC")
            vCmd.Parameters.AddWithValue("@zeit", "1")
            vCmd.Parameters.AddWithValue("@id", "4711")
            vCmd.ExecuteNonQuery()
        End Using
        Dim vErlaubt As Boolean = True
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Await Task.Delay(1)
                ' Asked for the same day with -1; False means editing is refused.
                vErlaubt = Module_SQL.dbLock(TerminUi.Spalte(1).ToString, vDatum.ToString("dd.MM.yyyy"), -1)
            End Function)
        Assert.False(vErlaubt)
        ' TagZuruecksetzen deletes every flexlock row, this lock included.
        TerminUi.TagZuruecksetzen(vDatum, 1)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Groups: template editor and the group appointment dialog.

    <Fact>
    Public Sub Gruppenvorlage_anlegenUndSpeichern_stehtAlsVorlageInDerTabelle()
        ' Creates a group template, fills it through the editor form and reads the stored row
        ' back.
        Dim vID As Integer
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Await Task.Delay(1)
                Dim vForm = MyProject.Forms.Form_GruppenbehandlungenDefinieren
                ' VorlageNeu returns the new id, which the SELECT and VorlageLoeschen below use.
                vID = vForm.VorlageNeu()
                vForm.VorlageLaden(vID)
                vForm.TextBox_Bezeichnung.Text = "Rückenschule"
                vForm.NumericUpDown_Personenanzahl.Value = 8
                ' Row 0 of the participant grid: cell 1 holds the name, cell 2 the code.
                vForm.dgv_Teilnehmer.Rows(0).Cells(1).Value = "Schmidt, Anna\3"
                vForm.dgv_Teilnehmer.Rows(0).Cells(2).Value = "KG1002"
                Assert.True(vForm.VorlageSpeichern(vID))
            End Function)
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlCommand("SELECT vorlage, Bezeichnung, Personenanzahl, T1, N1, T2 FROM flexkcgruppentermine WHERE id=@id", vConn)
            vCmd.Parameters.AddWithValue("@id", vID)
            Using vReader = vCmd.ExecuteReader()
                ' Read returns False if no row has that id.
                Assert.True(vReader.Read())
                ' vorlage 1 marks the row as a template.
                Assert.Equal(1, CInt(vReader("vorlage")))
                Assert.Equal("Rückenschule", vReader("Bezeichnung").ToString)
                Assert.Equal(8, CInt(vReader("Personenanzahl")))
                Assert.Equal("Schmidt, Anna\3", vReader("T1").ToString)
                Assert.Equal("KG1002", vReader("N1").ToString)
                ' Only the first participant was filled in, so T2 stays NULL.
                Assert.True(IsDBNull(vReader("T2")))
            End Using
        End Using
        ' Deleted through the form on the UI thread; if an assert above failed, the row stays.
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Await Task.Delay(1)
                Assert.True(MyProject.Forms.Form_GruppenbehandlungenDefinieren.VorlageLoeschen(vID))
            End Function)
    End Sub

    ''' <summary>
    ''' The time pickers can be stepped past the allowed window, but OK then refuses with a message.
    ''' </summary>
    <Fact>
    Public Sub Gruppentermin_PfeiltastenUeberDieZeitgrenzen_beendenNichtsUndOKweistZurueck()
        TerminUi.Ausfuehren(
            Async Function()
                ' No Grundzustand; the form only receives times, keys and one click.
                Dim vForm = MyProject.Forms.Form_TerminDetailsGruppe
                ' start and end at the limits of the allowed window 12:00 - 13:00
                vForm.ZeitgrenzenSetzen("12:00", "13:00", "12:00", "13:00")
                ' the keys as the pickers get them: → selects the hour, ↓ and ↑ step past the limits
                Dim vTaste As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                ' Each picker gets Right, two Down and four Up, so two more Up than Down.
                For Each vPicker As DateTimePicker In {vForm.TS, vForm.TE}
                    For Each vKey As Keys In {Keys.Right, Keys.Down, Keys.Down, Keys.Up, Keys.Up, Keys.Up, Keys.Up}
                        ' OnKeyDown is protected, so reflection calls it with each key.
                        vTaste.Invoke(vPicker, {New KeyEventArgs(vKey)})
                    Next
                Next
                ' The end went past the window's 13:00 and the key handling did not pull it back.
                Assert.True(vForm.TE.Value > Today.Add(TimeSpan.Parse("13:00")))
                ' OK rejects the time outside the window.
                GetType(Form_TerminDetailsGruppe).GetMethod("Button_OK_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                    Invoke(vForm, {vForm.Button_OK, EventArgs.Empty})
                Await Task.Delay(1)
                ' The box was closed by the MitMeldungen that Ausfuehren wraps around the action,
                ' which records it in vMeldungen.
                Assert.Contains(TerminUi.vMeldungen, Function(m) m.StartsWith("Zeitbereich fehlerhaft"))
            End Function)
    End Sub

    ''' <summary>
    ''' Changes a group appointment through the group save: new name, description, duration and
    ''' participant.
    ''' </summary>
    <Fact>
    Public Sub Gruppentermin_DetailsSpeichern_schreibtGruppeUndKalender()
        Dim vDatum As Date = TerminUi.Werktag(3, 1)
        TerminUi.TagZuruecksetzen(vDatum, 1)
        Dim vID As Integer
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Dim vSpalte As Integer = TerminUi.Spalte(1)
                vID = MyProject.Forms.Form_GruppenbehandlungenDefinieren.VorlageNeu()
                ' The code is the id in three digits followed by the group status text, so id 7
                ' gives "007" and then vTerminstatusString(2).
                Dim vCode As String = vID.ToString("000") & vTerminstatusString(2)
                Assert.True(Await TerminUi.Buchen(vDatum, vSpalte, "Gruppe", vCode, "13:00", "14:00"))
                Await TerminUi.WocheAnzeigen(vDatum)
                Dim vTag As Integer = DatumToIndexTag(vDatum, 0)

                ' as the double click on a group appointment does it
                Dim vForm = MyProject.Forms.Form_TerminDetailsGruppe
                ' Window 12:00 to 17:00, appointment 13:00 to 14:00.
                vForm.ZeitgrenzenSetzen("12:00", "17:00", "13:00:00", "14:00")
                vForm.Bezeichnung.Text = "Gruppe"
                vForm.Rezeptcode.Text = vCode
                vForm.Wochentag = vTag
                vForm.KursID = vID
                vForm.BehandlerIndex = vSpalte
                ' Loads the group row of vID into the form.
                Assert.True(vForm.GruppeLesen(vID))
                ' NumericUpDown3 holds the number of persons, stored as Personenanzahl 5.
                vForm.NumericUpDown3.Value = 5
                ' Row 1 of the grid becomes the second participant, saved as T2 and N2.
                vForm.dgv_Teilnehmer.Rows(1).Cells(1).Value = "Mustermann, Max\1"
                vForm.dgv_Teilnehmer.Rows(1).Cells(2).Value = "KG1001"
                ' The appointment must be found in Kalender before saving; -1 would mean it is not
                ' there.
                Assert.True(Form_TerminDetailsEinzeltermin.TerminSuchen(vTag, vSpalte, "Gruppe", vCode, Today.Add(TimeSpan.Parse("13:00"))) > -1)

                ' Row 0 holds the appointment as it is, row 1 as it becomes. The eight fields are
                ' name, code, start, minutes, end, description and two "0" fields.
                Dim vSatz(1, 7) As String
                For Each vZeile As Integer In {0, 1}
                    vSatz(vZeile, 0) = "Gruppe" : vSatz(vZeile, 1) = vCode
                    vSatz(vZeile, 2) = "13:00" : vSatz(vZeile, 3) = "60" : vSatz(vZeile, 4) = "14:00"
                    vSatz(vZeile, 5) = "" : vSatz(vZeile, 6) = "0" : vSatz(vZeile, 7) = "0"
                Next
                vSatz(1, 0) = "Wassergymnastik"
                ' 90 minutes from 13:00 end at 14:30.
                vSatz(1, 3) = "90" : vSatz(1, 4) = "14:30"
                vSatz(1, 5) = "im Bewegungsbad"
                ' Saves the calendar entry and the group row together for this date and column.
                Assert.True(Await TerminDetailsGruppe_DetailsSpeichern(vDatum, vSpalte, vSatz))
            End Function)
        ' Joining T and N shows that the entry with the new name carries a code starting with the
        ' id.
        Assert.Contains("Wassergymnastik|" & vID.ToString("000"), String.Join(";", TerminUi.Tag(vDatum, 1)))
        Assert.Contains(TerminUi.Tag(vDatum, 1), Function(s) s.StartsWith("Wassergymnastik|") AndAlso s.EndsWith("|13:00|14:30"))
        ' The group row has the new name, the description, the number of persons and the
        ' participant from the form.
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlCommand("SELECT Bezeichnung, Beschreibung, Personenanzahl, T2, N2 FROM flexkcgruppentermine WHERE id=@id", vConn)
            vCmd.Parameters.AddWithValue("@id", vID)
            Using vReader = vCmd.ExecuteReader()
                Assert.True(vReader.Read())
                Assert.Equal("Wassergymnastik", vReader("Bezeichnung").ToString)
                Assert.Equal("im Bewegungsbad", vReader("Beschreibung").ToString)
                Assert.Equal(5, CInt(vReader("Personenanzahl")))
                Assert.Equal("Mustermann, Max\1", vReader("T2").ToString)
                Assert.Equal("KG1001", vReader("N2").ToString)
            End Using
        End Using
        ' The group row is deleted directly, and the day is reset.
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlCommand("DELETE FROM flexkcgruppentermine WHERE id=@id", vConn)
            vCmd.Parameters.AddWithValue("@id", vID)
            vCmd.ExecuteNonQuery()
        End Using
        TerminUi.TagZuruecksetzen(vDatum, 1)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Block move dialog: preview rows that TerminMoveDelete and TerminMoveWrite read.

    <Fact>
    Public Sub Blockdialog_Vorschau_listetQuelleMitFahrtenUndLegtZeitenLueckenlos()
        ' Fills the day buffer at index 7 by hand and checks the dialog's four tables built from
        ' it.
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Await Task.Delay(1)
                ' source column (copy at day index 7): travel 08:00-08:15, appointment 08:15-08:45,
                ' travel 08:45-09:00
                Dim vBeh As Integer = 0
                ' Three source rows, placed at rows 4 to 6.
                Dim vQuelle = {{"Fahrt", vTerminstatusString(3), "08:00:00", "15", "08:15:00"},
                               {"Test, Tina\9", "KG7001", "08:15:00", "30", "08:45:00"},
                               {"Fahrt", vTerminstatusString(3), "08:45:00", "15", "09:00:00"}}
                For i As Integer = 0 To 2
                    For f As Integer = 0 To 4
                        Kalender(7, vBeh, 4 + i, f) = vQuelle(i, f)
                    Next
                Next
                ' Rows 0 to 3 are empty 15-minute slots: i = 0 gives 07:00 to 07:15, and i = 3
                ' gives 07:45 to 08:00.
                For i As Integer = 0 To 3
                    Kalender(7, vBeh, i, 0) = "" : Kalender(7, vBeh, i, 1) = "" : Kalender(7, vBeh, i, 3) = "15"
                    Kalender(7, vBeh, i, 2) = TimeSpan.FromMinutes(7 * 60 + 15 * i).ToString("hh\:mm\:ss")
                    Kalender(7, vBeh, i, 4) = TimeSpan.FromMinutes(7 * 60 + 15 * (i + 1)).ToString("hh\:mm\:ss")
                Next
                ' No dummy rows among the 60 rows of the copy.
                For i As Integer = 0 To 59
                    vDummyRows(7, vBeh, i) = 0
                Next
                ' Seven used rows: the four empty slots and the three source rows.
                BelegteTermine(7, vBeh) = 7
                KalenderMarkierung(0) = "17.03.2026" : KalenderMarkierung(1) = "1" : KalenderMarkierung(2) = vBeh.ToString
                ReDim vDragBlock(1, 4)
                vDragBlock(0, 0) = "30" : vDragBlock(0, 1) = "15" : vDragBlock(0, 2) = "15" : vDragBlock(0, 4) = "5"
                vDragBlock(1, 0) = "5" : vDragBlock(1, 1) = "5" : vDragBlock(1, 2) = "Test, Tina\9" : vDragBlock(1, 3) = "KG7001" : vDragBlock(1, 4) = "30"

                Dim vForm = MyProject.Forms.Form_TerminblockVerschiebenDialogA
                ' target window 10:00-12:00, drop at 10:30
                vForm.newBlock(0) = "0" : vForm.newBlock(1) = "0" : vForm.newBlock(2) = "10:00" : vForm.newBlock(3) = "12:00"
                vForm.newBlock(4) = "30" : vForm.newBlock(5) = "15" : vForm.newBlock(6) = "15" : vForm.newBlock(7) = "15"
                vForm.newBlock(8) = "15" : vForm.newBlock(9) = "30" : vForm.newBlock(10) = "15" : vForm.newBlock(11) = "15"
                vForm.newBlock(12) = "1" : vForm.newBlock(14) = "2" : vForm.newBlock(15) = "Mi 18.03.2026" : vForm.newBlock(16) = "0"
                ' Builds the source table and the three proposals from these fields.
                vForm.TabellenAufbauen()

                ' left: travel, appointment, travel, each with day, column and grid row for the cut
                Assert.Equal(3, vForm.dgv1.Rows.Count)
                Assert.Equal("08:00", vForm.dgv1.Rows(0).Cells(1).Value)
                ' Cell 7 is the grid row: the first source row sits at row 4.
                Assert.Equal("4", vForm.dgv1.Rows(0).Cells(7).Value)
                Assert.Equal("KG7001", vForm.dgv1.Rows(1).Cells(4).Value)
                Assert.Equal("1", vForm.dgv1.Rows(1).Cells(5).Value)
                Assert.Equal("08:45", vForm.dgv1.Rows(2).Cells(1).Value)

                ' right: flush before / flush after / at the drop position, proposal = tab 2
                Assert.Equal(2, vForm.TabControl1.SelectedIndex)
                ' Flush before: travel from 10:00, appointment 10:15 to 10:45, travel 10:45 to
                ' 11:00, then the rest of the window.
                Assert.Equal({"10:00", "10:15", "10:45", "11:00"}, Enumerable.Range(0, 4).Select(Function(r) CStr(vForm.dgv2.Rows(r).Cells(1).Value)).ToArray())
                ' The rest runs from 11:00 to 12:00, which is 60 minutes.
                Assert.Equal("60", vForm.dgv2.Rows(3).Cells(2).Value)
                ' Flush after: 60 free minutes first, then travel at 11:00, the appointment at
                ' 11:15 and travel from 11:45 to 12:00.
                Assert.Equal({"10:00", "11:00", "11:15", "11:45"}, Enumerable.Range(0, 4).Select(Function(r) CStr(vForm.dgv3.Rows(r).Cells(1).Value)).ToArray())
                ' At the drop: free 10:00 to 10:15, travel from 10:15, appointment 10:30 to 11:00,
                ' travel 11:00 to 11:15.
                Assert.Equal({"10:00", "10:15", "10:30", "11:00", "11:15"}, Enumerable.Range(0, 5).Select(Function(r) CStr(vForm.dgv4.Rows(r).Cells(1).Value)).ToArray())
                ' From 11:15 to 12:00 leaves 45 free minutes.
                Assert.Equal("45", vForm.dgv4.Rows(4).Cells(2).Value)
            End Function)
    End Sub

    <Fact>
    Public Sub Blocklayout_zuLangeFahrtWirdHintenZuerstGekuerzt()
        ' Window 60, appointment 30, and 20 minutes of travel before and after.
        Dim a As Integer = 20, d As Integer = 20, f As Integer = 0
        ' True with the travel mark; 30 minutes are left for travel.
        Assert.True(Form_TerminblockVerschiebenDialogA.LayoutBerechnen(True, 60, 30, a, d, f))
        Assert.Equal(20, a)
        ' 20 + 30 + 10 = 60: the travel after is cut by 10, while the travel before keeps its 20.
        Assert.Equal(10, d)
    End Sub

    <Fact>
    Public Sub Blocklayout_ohneFahrtmarkeKeineFahrtUndFreizeitImFenster()
        ' Without the travel mark, both travels become 0.
        Dim a As Integer = 15, d As Integer = 15, f As Integer = 100
        Assert.False(Form_TerminblockVerschiebenDialogA.LayoutBerechnen(False, 60, 30, a, d, f))
        Assert.Equal(0, a)
        Assert.Equal(0, d)
        ' The input 100 is replaced: 60 minus 30 leaves 30 free minutes.
        Assert.Equal(30, f)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Hidden shortcuts forward to the marked column's context item.

    <Fact>
    Public Sub VerborgenerKurzbefehl_Kopieren_merktMarkiertenTermin()
        ' Copying through a hidden item marks the appointment given in markierterTermin.
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Dim vDatum As Date = TerminUi.Werktag(2, 1)
                Await TerminUi.WocheAnzeigen(vDatum)
                ' Status 0 first, so the 2 afterwards comes from the copy.
                vStatusMarkierung = 0
                ' Day index, column, and row 2 of the marked appointment.
                markierterTermin = {DatumToIndexTag(vDatum, 0), TerminUi.Spalte(1), 2}
                Dim vBlatt = MyProject.Forms.Kalenderblatt
                ' The grid selection is cleared, so the result rests on markierterTermin alone.
                vBlatt.BehandlerTagHolen(markierterTermin(0), markierterTermin(1)).DataGridView1.ClearSelection()
                ' PerformClick does nothing on a disabled item.
                vBlatt.TerminKopierenToolStripMenuItem.Enabled = True
                vBlatt.TerminKopierenToolStripMenuItem.PerformClick()
                Assert.Equal(2, vStatusMarkierung)
                ' KalenderMarkierung(1) holds the day index and KalenderMarkierung(3) the row.
                Assert.Equal(DatumToIndexTag(vDatum, 0).ToString, KalenderMarkierung(1))
                Assert.Equal("2", KalenderMarkierung(3))
            End Function)
    End Sub

    <Fact>
    Public Sub VerborgenerKurzbefehl_BehandlertagLoeschen_machtDenTagZurFreizeit()
        Dim vDatum As Date = TerminUi.Werktag(3, 1)
        TerminUi.TagZuruecksetzen(vDatum, 1)
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Await TerminUi.WocheAnzeigen(vDatum)
                ' Row 3 of therapist 1's day.
                markierterTermin = {DatumToIndexTag(vDatum, 0), TerminUi.Spalte(1), 3}
                Dim vBlatt = MyProject.Forms.Kalenderblatt
                vBlatt.BehandlertagLöschenToolStripMenuItem.Enabled = True
                ' the confirmation is answered with OK (TerminUi closes message boxes with OK)
                vBlatt.BehandlertagLöschenToolStripMenuItem.PerformClick()
                ' The deletion completes after the click returns; 3 s gives the queue time to
                ' finish it.
                Await Task.Delay(3000)
                ' The confirmation box was shown and answered OK.
                Assert.Contains(TerminUi.vMeldungen, Function(m) m.StartsWith("Sicherheitsabfrage"))
            End Function)
        ' One row over the whole day, 07:00 to 22:00, with an empty name.
        Assert.Equal({"|@FREI|07:00|22:00"}, TerminUi.Tag(vDatum, 1).ToArray())
        ' A day not created yet (no stored row): nothing is saved, so the journal gets no "Freizeit" booking.
        Dim vOhneZeile As Date = TerminUi.Werktag(6, 1)
        TerminUi.Ausfuehren(
            Async Function()
                ' No Grundzustand here; only the week changes.
                Await TerminUi.WocheAnzeigen(vOhneZeile)
                markierterTermin = {DatumToIndexTag(vOhneZeile, 0), TerminUi.Spalte(1), 0}
                ' Journal row count before the click.
                Dim vBuchungen As Integer = frm_Buchungsliste.DataGridView1.Rows.Count
                MyProject.Forms.Kalenderblatt.BehandlertagLöschenToolStripMenuItem.PerformClick()
                Await Task.Delay(3000)
                ' A box mentioning Terminbearbeitung appears instead of the change.
                Assert.Contains(TerminUi.vMeldungen, Function(m) m.Contains("Terminbearbeitung"))
                ' No journal row was added.
                Assert.Equal(vBuchungen, frm_Buchungsliste.DataGridView1.Rows.Count)
            End Function)
    End Sub

    ''' <summary>
    ''' Abbrechen ends copy mode and disables paste.
    ''' </summary>
    <Fact>
    Public Sub VerborgenerKurzbefehl_Abbrechen_beendetKopiermodus()
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.Grundzustand()
                Dim vDatum As Date = TerminUi.Werktag(2, 1)
                Await TerminUi.WocheAnzeigen(vDatum)
                markierterTermin = {DatumToIndexTag(vDatum, 0), TerminUi.Spalte(1), 2}
                ' Status 2 as a copy leaves it.
                vStatusMarkierung = 2
                Dim vBlatt = MyProject.Forms.Kalenderblatt
                vBlatt.AbbrechenToolStripMenuItem.Enabled = True
                vBlatt.AbbrechenToolStripMenuItem.PerformClick()
                Assert.Equal(0, vStatusMarkierung)
                ' Nothing can be pasted once copy mode has ended.
                Assert.False(vBlatt.TerminEinfügenToolStripMenuItem.Enabled)
            End Function)
    End Sub

End Class
