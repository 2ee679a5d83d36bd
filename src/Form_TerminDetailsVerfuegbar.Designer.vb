<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_TerminDetailsVerfuegbar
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
        Me.Button_Abbrechen = New System.Windows.Forms.Button()
        Me.lbl_Text = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_Sonstiges = New System.Windows.Forms.Button()
        Me.Button_Fahrt = New System.Windows.Forms.Button()
        Me.Button_Termin = New System.Windows.Forms.Button()
        Me.Button_Freizeit = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Abbrechen
        '
        Me.Button_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Abbrechen.Location = New System.Drawing.Point(359, 46)
        Me.Button_Abbrechen.Name = "Button_Abbrechen"
        Me.Button_Abbrechen.Size = New System.Drawing.Size(108, 28)
        Me.Button_Abbrechen.TabIndex = 5
        Me.Button_Abbrechen.Text = "Abbrechen"
        Me.Button_Abbrechen.UseVisualStyleBackColor = True
        '
        'lbl_Text
        '
        Me.lbl_Text.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Dialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.lbl_Text.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbl_Text.Font = My.MySettings.Default.Schriftart_Dialog
        Me.lbl_Text.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Text.Location = New System.Drawing.Point(76, 20)
        Me.lbl_Text.Name = "lbl_Text"
        Me.lbl_Text.Padding = New System.Windows.Forms.Padding(6)
        Me.lbl_Text.Size = New System.Drawing.Size(382, 94)
        Me.lbl_Text.TabIndex = 0
        Me.lbl_Text.Text = "Text"
        Me.lbl_Text.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.lbl_Text)
        Me.GroupBox1.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Dialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.GroupBox1.Font = My.MySettings.Default.Schriftart_Dialog
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.GroupBox1.Location = New System.Drawing.Point(9, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(461, 117)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "verfügbares Zeitfenster"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Location = New System.Drawing.Point(3, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(82, 94)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_Sonstiges)
        Me.Panel1.Controls.Add(Me.Button_Fahrt)
        Me.Panel1.Controls.Add(Me.Button_Termin)
        Me.Panel1.Controls.Add(Me.Button_Abbrechen)
        Me.Panel1.Controls.Add(Me.Button_Freizeit)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 218)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(467, 84)
        Me.Panel1.TabIndex = 6
        '
        'Button_Sonstiges
        '
        Me.Button_Sonstiges.Location = New System.Drawing.Point(245, 46)
        Me.Button_Sonstiges.Name = "Button_Sonstiges"
        Me.Button_Sonstiges.Size = New System.Drawing.Size(108, 28)
        Me.Button_Sonstiges.TabIndex = 4
        Me.Button_Sonstiges.Text = "Sonstiges"
        Me.Button_Sonstiges.UseVisualStyleBackColor = True
        '
        'Button_Fahrt
        '
        Me.Button_Fahrt.Location = New System.Drawing.Point(126, 46)
        Me.Button_Fahrt.Name = "Button_Fahrt"
        Me.Button_Fahrt.Size = New System.Drawing.Size(108, 28)
        Me.Button_Fahrt.TabIndex = 3
        Me.Button_Fahrt.Text = "Fahrt"
        Me.Button_Fahrt.UseVisualStyleBackColor = True
        '
        'Button_Termin
        '
        Me.Button_Termin.Location = New System.Drawing.Point(12, 12)
        Me.Button_Termin.Name = "Button_Termin"
        Me.Button_Termin.Size = New System.Drawing.Size(341, 28)
        Me.Button_Termin.TabIndex = 1
        Me.Button_Termin.Text = "Termin(e) - Einzelperson oder Gruppe"
        Me.Button_Termin.UseVisualStyleBackColor = True
        '
        'Button_Freizeit
        '
        Me.Button_Freizeit.Location = New System.Drawing.Point(12, 46)
        Me.Button_Freizeit.Name = "Button_Freizeit"
        Me.Button_Freizeit.Size = New System.Drawing.Size(108, 28)
        Me.Button_Freizeit.TabIndex = 2
        Me.Button_Freizeit.Text = "Freizeit"
        Me.Button_Freizeit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Dialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label1.Font = My.MySettings.Default.Schriftart_Dialog
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(9, 121)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(6)
        Me.Label1.Size = New System.Drawing.Size(461, 102)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Wollen Sie die verfügbare Zeit (oder einen Teil davon)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "als Freizeit festleg" &
    "en oder einen Termin anlegen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Behandlung, Fahrt, Gruppe, Sonstiges)?"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form_TerminDetailsVerfuegbar
        '
        Me.AcceptButton = Me.Button_Termin
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Abbrechen
        Me.ClientSize = New System.Drawing.Size(467, 302)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_TerminDetailsVerfuegbar"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Termindetails - verfügbarer Termin"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button_Abbrechen As Button
    Friend WithEvents lbl_Text As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button_Freizeit As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Button_Termin As Button
    Friend WithEvents Button_Sonstiges As Button
    Friend WithEvents Button_Fahrt As Button
End Class
