Partial Class Kalenderblatt
    Inherits System.Windows.Forms.Form

    Public WithEvents Button_Woche_left As Button

    Public WithEvents Button_Woche_right As System.Windows.Forms.Button
    Public WithEvents UC_KalenderHeader1 As Wochenplan.UC_KalenderHeader
    Public WithEvents UC_KalenderHeader2 As Wochenplan.UC_KalenderHeader
    Public WithEvents UC_KalenderHeader3 As Wochenplan.UC_KalenderHeader
    Public WithEvents UC_KalenderHeader4 As Wochenplan.UC_KalenderHeader
    Public WithEvents UC_KalenderHeader5 As Wochenplan.UC_KalenderHeader
    Public WithEvents UC_KalenderHeader6 As Wochenplan.UC_KalenderHeader
    Public WithEvents UC_KalenderHeader7 As Wochenplan.UC_KalenderHeader

End Class
