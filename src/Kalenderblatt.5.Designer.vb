Partial Class Kalenderblatt
    Inherits System.Windows.Forms.Form

    Public WithEvents Button_Tag_rechts As System.Windows.Forms.Button
    Public WithEvents SplitContainer2 As SplitContainer
    Public WithEvents Panel_Kalender As Panel
    Public WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
