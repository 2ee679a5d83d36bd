Option Compare Text

''' <summary>
''' Hidden host of the worker that opens the database connection. The form is never shown; callers
''' start bgw_SQLheaderGlobal with {exclusive, attempts}, wait with warte_bgw and then read
''' bgw_SQLheaderGlobalResult and bgw_SQLheaderGlobalMyConnection (or gMyConnection when not
''' exclusive).
''' </summary>
Public Class Form_Backgroundworker

    ''' <summary>True when the last run opened a connection.</summary>
    Friend bgw_SQLheaderGlobalResult As Boolean

    ''' <summary>The connection opened by the last run; the same object as gMyConnection when the
    ''' run was not exclusive.</summary>
    Friend bgw_SQLheaderGlobalMyConnection As Object

    Private Sub bgw_SQLheaderGlobal_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw_SQLheaderGlobal.DoWork

        ' Argument (0): True = own connection for the caller, False = shared gMyConnection.
        ' Argument (1): number of attempts to open the connection.
        Dim lokUebergabe As Object = e.Argument
        Dim lokExklusiv As Boolean = CBool(lokUebergabe(0))
        Dim lokVersuche As Integer = CInt(Val(lokUebergabe(1)))
        If lokVersuche < 1 Then lokVersuche = 1

        ' Both results are reset before the connection is opened, so a caller never reads the
        ' values of an earlier run. They are set before the worker leaves DoWork, that is before
        ' IsBusy turns False.
        bgw_SQLheaderGlobalResult = False
        bgw_SQLheaderGlobalMyConnection = Nothing

        Try
            For iV As Integer = 1 To lokVersuche
                If bgw_SQLheaderGlobal.CancellationPending Then
                    e.Cancel = True
                    Exit For
                End If

                ' newSQLconnectionGlobal runs synchronously; it returns Nothing when the
                ' connection cannot be opened.
                Dim lokVerbindung As Object = newSQLconnectionGlobal(lokExklusiv).Result
                If lokVerbindung IsNot Nothing Then
                    bgw_SQLheaderGlobalMyConnection = lokVerbindung
                    bgw_SQLheaderGlobalResult = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bgw_SQLheaderGlobalResult = False
            bgw_SQLheaderGlobalMyConnection = Nothing
        End Try

        e.Result = bgw_SQLheaderGlobalResult

    End Sub

    ''' <summary>
    ''' Waits at most maxWait milliseconds (in 100 steps) for the worker to finish. True: the worker
    ''' finished in time; False: timeout, the worker is asked to stop.
    ''' </summary>
    Friend Async Function warte_bgw(bgw As System.ComponentModel.BackgroundWorker, maxWait As Integer) As Task(Of Boolean)

        For iT As Integer = 0 To 100

            ' Integer division: maxWait 5000 gives 101 steps of 50 ms.
            Await Task.Delay(maxWait \ 100)

            ' normales Ende?
            If Not bgw.IsBusy Then
                Return True
            End If

        Next

        ' timeout
        If bgw.WorkerSupportsCancellation Then bgw.CancelAsync()
        Return False

    End Function

End Class
