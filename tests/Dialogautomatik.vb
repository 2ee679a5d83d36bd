' Test helper for the whole test assembly: before each test it makes sure that every modal dialog
' (a MessageBox or a form shown with ShowDialog) that the code under test opens is answered once it
' has stayed open for three seconds, so that no run waits for a person; a test's own dialog handling
' comes first. Tests read what was answered in Beantwortet and may set Antwort before they act (it is
' reset to OK before each test).
<Assembly: Dialogautomatik()>

<AttributeUsage(AttributeTargets.Assembly Or AttributeTargets.Class Or AttributeTargets.Method)>
Public NotInheritable Class DialogautomatikAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    <ThreadStatic> Private Shared vTimer As Timer
    Public Shared Property Antwort As DialogResult = DialogResult.OK
    Public Shared ReadOnly Beantwortet As New List(Of String)
    Private Shared ReadOnly vOffenSeit As New Dictionary(Of Form, Date)

    Public Overrides Sub Before(methodUnderTest As Reflection.MethodInfo)
        Antwort = DialogResult.OK
        SyncLock Beantwortet
            Beantwortet.Clear()
        End SyncLock
        If vTimer Is Nothing Then
            vTimer = New Timer With {.Interval = 300}
            AddHandler vTimer.Tick, AddressOf DialogeBeantworten
            vTimer.Start()
        End If
    End Sub

    Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
        TerminUi.FinalizerAusfuehren()
    End Sub

    Private Shared Sub DialogeBeantworten(sender As Object, e As EventArgs)
        ' A dialog closed in the meantime starts its three seconds anew when it opens again.
        SyncLock vOffenSeit
            For Each vForm As Form In vOffenSeit.Keys.ToList()
                If vForm.IsDisposed OrElse Not (vForm.Visible AndAlso vForm.Modal) Then vOffenSeit.Remove(vForm)
            Next
        End SyncLock
        For Each vForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not vForm.Modal Then Continue For
            SyncLock vOffenSeit
                If Not vOffenSeit.ContainsKey(vForm) Then vOffenSeit(vForm) = Now
                If (Now - vOffenSeit(vForm)).TotalSeconds < 3 Then Continue For
                vOffenSeit.Remove(vForm)
            End SyncLock
            SyncLock Beantwortet
                Beantwortet.Add(vForm.Text)
            End SyncLock
            ' The tests have two UI threads; the dialog is closed on its own one.
            Dim vAntwort As DialogResult = Antwort
            vForm.BeginInvoke(Sub() vForm.DialogResult = vAntwort)
        Next
    End Sub
End Class
