<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_WAZ_Leeren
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Abbrechen = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Sonntag = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Samstag = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Freitag = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Donnerstag = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Mittwoch = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Dienstag = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Montag = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Controls.Add(Me.Button_Abbrechen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 205)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(647, 64)
        Me.Panel1.TabIndex = 7
        '
        'Button_OK
        '
        Me.Button_OK.Enabled = False
        Me.Button_OK.Location = New System.Drawing.Point(12, 9)
        Me.Button_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(275, 46)
        Me.Button_OK.TabIndex = 9
        Me.Button_OK.Text = "WAZ leeren"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Abbrechen
        '
        Me.Button_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Abbrechen.Location = New System.Drawing.Point(486, 9)
        Me.Button_Abbrechen.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Abbrechen.Name = "Button_Abbrechen"
        Me.Button_Abbrechen.Size = New System.Drawing.Size(152, 46)
        Me.Button_Abbrechen.TabIndex = 10
        Me.Button_Abbrechen.Text = "Abbrechen"
        Me.Button_Abbrechen.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(626, 188)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Welche Termine sollen gelöscht werden?"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 116)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(290, 66)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Behandler / Kalendernummer"
        '
        'ComboBox1
        '
        Me.ComboBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(6, 32)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(277, 28)
        Me.ComboBox1.TabIndex = 8
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox_Sonntag)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Samstag)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Freitag)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Donnerstag)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Mittwoch)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Dienstag)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Montag)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 28)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(608, 82)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Wochentage"
        '
        'CheckBox_Sonntag
        '
        Me.CheckBox_Sonntag.AutoSize = True
        Me.CheckBox_Sonntag.Location = New System.Drawing.Point(516, 52)
        Me.CheckBox_Sonntag.Name = "CheckBox_Sonntag"
        Me.CheckBox_Sonntag.Size = New System.Drawing.Size(82, 22)
        Me.CheckBox_Sonntag.TabIndex = 7
        Me.CheckBox_Sonntag.Text = "Sonntag"
        Me.CheckBox_Sonntag.UseVisualStyleBackColor = True
        '
        'CheckBox_Samstag
        '
        Me.CheckBox_Samstag.AutoSize = True
        Me.CheckBox_Samstag.Location = New System.Drawing.Point(516, 24)
        Me.CheckBox_Samstag.Name = "CheckBox_Samstag"
        Me.CheckBox_Samstag.Size = New System.Drawing.Size(86, 22)
        Me.CheckBox_Samstag.TabIndex = 6
        Me.CheckBox_Samstag.Text = "Samstag"
        Me.CheckBox_Samstag.UseVisualStyleBackColor = True
        '
        'CheckBox_Freitag
        '
        Me.CheckBox_Freitag.AutoSize = True
        Me.CheckBox_Freitag.Location = New System.Drawing.Point(367, 24)
        Me.CheckBox_Freitag.Name = "CheckBox_Freitag"
        Me.CheckBox_Freitag.Size = New System.Drawing.Size(72, 22)
        Me.CheckBox_Freitag.TabIndex = 5
        Me.CheckBox_Freitag.Text = "Freitag"
        Me.CheckBox_Freitag.UseVisualStyleBackColor = True
        '
        'CheckBox_Donnerstag
        '
        Me.CheckBox_Donnerstag.AutoSize = True
        Me.CheckBox_Donnerstag.Location = New System.Drawing.Point(197, 52)
        Me.CheckBox_Donnerstag.Name = "CheckBox_Donnerstag"
        Me.CheckBox_Donnerstag.Size = New System.Drawing.Size(104, 22)
        Me.CheckBox_Donnerstag.TabIndex = 4
        Me.CheckBox_Donnerstag.Text = "Donnerstag"
        Me.CheckBox_Donnerstag.UseVisualStyleBackColor = True
        '
        'CheckBox_Mittwoch
        '
        Me.CheckBox_Mittwoch.AutoSize = True
        Me.CheckBox_Mittwoch.Location = New System.Drawing.Point(197, 24)
        Me.CheckBox_Mittwoch.Name = "CheckBox_Mittwoch"
        Me.CheckBox_Mittwoch.Size = New System.Drawing.Size(87, 22)
        Me.CheckBox_Mittwoch.TabIndex = 3
        Me.CheckBox_Mittwoch.Text = "Mittwoch"
        Me.CheckBox_Mittwoch.UseVisualStyleBackColor = True
        '
        'CheckBox_Dienstag
        '
        Me.CheckBox_Dienstag.AutoSize = True
        Me.CheckBox_Dienstag.Location = New System.Drawing.Point(7, 52)
        Me.CheckBox_Dienstag.Name = "CheckBox_Dienstag"
        Me.CheckBox_Dienstag.Size = New System.Drawing.Size(85, 22)
        Me.CheckBox_Dienstag.TabIndex = 2
        Me.CheckBox_Dienstag.Text = "Dienstag"
        Me.CheckBox_Dienstag.UseVisualStyleBackColor = True
        '
        'CheckBox_Montag
        '
        Me.CheckBox_Montag.AutoSize = True
        Me.CheckBox_Montag.Location = New System.Drawing.Point(7, 24)
        Me.CheckBox_Montag.Name = "CheckBox_Montag"
        Me.CheckBox_Montag.Size = New System.Drawing.Size(77, 22)
        Me.CheckBox_Montag.TabIndex = 1
        Me.CheckBox_Montag.Text = "Montag"
        Me.CheckBox_Montag.UseVisualStyleBackColor = True
        '
        'Form_WAZ_Leeren
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.ClientSize = New System.Drawing.Size(647, 269)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_WAZ_Leeren"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "WAZ Leeren"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Abbrechen As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents CheckBox_Montag As CheckBox
    Friend WithEvents CheckBox_Sonntag As CheckBox
    Friend WithEvents CheckBox_Samstag As CheckBox
    Friend WithEvents CheckBox_Freitag As CheckBox
    Friend WithEvents CheckBox_Donnerstag As CheckBox
    Friend WithEvents CheckBox_Mittwoch As CheckBox
    Friend WithEvents CheckBox_Dienstag As CheckBox
End Class
