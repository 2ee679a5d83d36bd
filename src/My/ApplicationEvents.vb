Namespace My

    'Ereignisse der Anwendung (My.Application).
    Partial Friend Class MyApplication

        ' Under Mono an exception inside a control's own event handling (e.g. a DateTimePicker
        ' stepping past MinDate/MaxDate) reaches this event through Application.ThreadException.
        ' It is logged and the program goes on, as .NET lets the user go on.
        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ErrorLogging(e.Exception, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.ExitApplication = False
        End Sub

    End Class

End Namespace
