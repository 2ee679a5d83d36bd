Public Class ProjectInstaller

    Public Sub New()
        MyBase.New()

        'Die Designerunterstützung erfordert den folgenden Aufruf.
        InitializeComponent()

    End Sub

End Class
