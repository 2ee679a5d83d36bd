<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Progressbar
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar_Gesamtstatus = New System.Windows.Forms.ProgressBar()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar_Details = New System.Windows.Forms.ProgressBar()
        Me.bgw_SQLheaderGlobal = New System.ComponentModel.BackgroundWorker()
        Me.bgw_GruppenteilnehmerBuchen = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ProgressBar_Gesamtstatus)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(6)
        Me.GroupBox1.Size = New System.Drawing.Size(338, 50)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gesamtfortschritt"
        Me.GroupBox1.UseWaitCursor = True
        '
        'ProgressBar_Gesamtstatus
        '
        Me.ProgressBar_Gesamtstatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar_Gesamtstatus.Location = New System.Drawing.Point(6, 23)
        Me.ProgressBar_Gesamtstatus.MarqueeAnimationSpeed = 10
        Me.ProgressBar_Gesamtstatus.Name = "ProgressBar_Gesamtstatus"
        Me.ProgressBar_Gesamtstatus.Size = New System.Drawing.Size(326, 21)
        Me.ProgressBar_Gesamtstatus.TabIndex = 0
        Me.ProgressBar_Gesamtstatus.UseWaitCursor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ProgressBar_Details)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(3, 55)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(6)
        Me.GroupBox2.Size = New System.Drawing.Size(338, 50)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Details"
        Me.GroupBox2.UseWaitCursor = True
        '
        'ProgressBar_Details
        '
        Me.ProgressBar_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar_Details.Location = New System.Drawing.Point(6, 23)
        Me.ProgressBar_Details.MarqueeAnimationSpeed = 10
        Me.ProgressBar_Details.Name = "ProgressBar_Details"
        Me.ProgressBar_Details.Size = New System.Drawing.Size(326, 21)
        Me.ProgressBar_Details.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar_Details.TabIndex = 0
        Me.ProgressBar_Details.UseWaitCursor = True
        '
        'bgw_SQLheaderGlobal
        '
        Me.bgw_SQLheaderGlobal.WorkerReportsProgress = True
        Me.bgw_SQLheaderGlobal.WorkerSupportsCancellation = True
        '
        'bgw_GruppenteilnehmerBuchen
        '
        Me.bgw_GruppenteilnehmerBuchen.WorkerSupportsCancellation = True
        '
        'Form_Progressbar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.ClientSize = New System.Drawing.Size(344, 108)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_Progressbar"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form_Progressbar"
        Me.UseWaitCursor = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ProgressBar_Gesamtstatus As ProgressBar
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ProgressBar_Details As ProgressBar
    Friend WithEvents bgw_SQLheaderGlobal As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgw_GruppenteilnehmerBuchen As System.ComponentModel.BackgroundWorker
End Class
