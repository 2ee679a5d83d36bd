<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControl1_Zubehoer
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.TabControl1 = New System.Windows.Forms.TabControl()
		Me.Kalender = New System.Windows.Forms.TabPage()
		Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
		Me.Beginn = New System.Windows.Forms.TabPage()
		Me.Unterbrechung = New System.Windows.Forms.TabPage()
		Me.TabControl1.SuspendLayout()
		Me.Kalender.SuspendLayout()
		Me.SuspendLayout()
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.Kalender)
		Me.TabControl1.Controls.Add(Me.Beginn)
		Me.TabControl1.Controls.Add(Me.Unterbrechung)
		Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TabControl1.Location = New System.Drawing.Point(0, 0)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(300, 300)
		Me.TabControl1.TabIndex = 2
		'
		'Kalender
		'
		Me.Kalender.AutoScroll = True
		Me.Kalender.AutoScrollMargin = New System.Drawing.Size(3, 3)
		Me.Kalender.AutoScrollMinSize = New System.Drawing.Size(280, 247)
		Me.Kalender.BackColor = System.Drawing.Color.White
		Me.Kalender.Controls.Add(Me.MonthCalendar1)
		Me.Kalender.Location = New System.Drawing.Point(4, 22)
		Me.Kalender.Name = "Kalender"
		Me.Kalender.Padding = New System.Windows.Forms.Padding(3)
		Me.Kalender.Size = New System.Drawing.Size(292, 274)
		Me.Kalender.TabIndex = 0
		Me.Kalender.Text = "Kalender"
		'
		'MonthCalendar1
		'
		Me.MonthCalendar1.BackColor = System.Drawing.Color.White
		Me.MonthCalendar1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MonthCalendar1.FirstDayOfWeek = System.Windows.Forms.Day.Monday
		Me.MonthCalendar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
		Me.MonthCalendar1.Location = New System.Drawing.Point(3, 3)
		Me.MonthCalendar1.MaxDate = New Date(2100, 12, 31, 0, 0, 0, 0)
		Me.MonthCalendar1.MaxSelectionCount = 1
		Me.MonthCalendar1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.MonthCalendar1.MinimumSize = New System.Drawing.Size(150, 150)
		Me.MonthCalendar1.Name = "MonthCalendar1"
		Me.MonthCalendar1.ShowWeekNumbers = True
		Me.MonthCalendar1.TabIndex = 0
		Me.MonthCalendar1.TitleBackColor = System.Drawing.Color.White
		'
		'Beginn
		'
		Me.Beginn.Location = New System.Drawing.Point(4, 22)
		Me.Beginn.Name = "Beginn"
		Me.Beginn.Padding = New System.Windows.Forms.Padding(3)
		Me.Beginn.Size = New System.Drawing.Size(292, 274)
		Me.Beginn.TabIndex = 1
		Me.Beginn.Text = "Beginn prüfen"
		Me.Beginn.UseVisualStyleBackColor = True
		'
		'Unterbrechung
		'
		Me.Unterbrechung.Location = New System.Drawing.Point(4, 22)
		Me.Unterbrechung.Name = "Unterbrechung"
		Me.Unterbrechung.Size = New System.Drawing.Size(292, 274)
		Me.Unterbrechung.TabIndex = 2
		Me.Unterbrechung.Text = "Unterbrechung prüfen"
		Me.Unterbrechung.UseVisualStyleBackColor = True
		'
		'UserControl1_Zubehoer
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoScroll = True
		Me.AutoScrollMinSize = New System.Drawing.Size(300, 300)
		Me.Controls.Add(Me.TabControl1)
		Me.DoubleBuffered = True
		Me.MaximumSize = New System.Drawing.Size(600, 600)
		Me.MinimumSize = New System.Drawing.Size(150, 150)
		Me.Name = "UserControl1_Zubehoer"
		Me.Size = New System.Drawing.Size(300, 300)
		Me.TabControl1.ResumeLayout(False)
		Me.Kalender.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents Kalender As TabPage
    Friend WithEvents MonthCalendar1 As MonthCalendar
    Friend WithEvents Beginn As TabPage
    Friend WithEvents Unterbrechung As TabPage
End Class
