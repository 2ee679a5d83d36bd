Partial Class Kalenderblatt
    Inherits System.Windows.Forms.Form

    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents lblStatus1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents lblStatus2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents Button_Tag_left As Button
End Class
