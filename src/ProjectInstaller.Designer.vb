<System.ComponentModel.RunInstaller(True)> Partial Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    'Don't include "Dim components As System.ComponentModel.Container" as we'll 
    'be defining the IContainer type. This avoids the Visual Basic 6 Upgrade 
    'Wizard warning 
    Private components As System.ComponentModel.IContainer

    'Overrides the dispose method to clean up the component list. 
    'Don't change anything in this method! 
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Installer 
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class
