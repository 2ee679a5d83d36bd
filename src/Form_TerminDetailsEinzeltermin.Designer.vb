<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_TerminDetailsEinzeltermin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TS = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TE = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Bezeichnung = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Rezeptcode = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label_Hinweis = New System.Windows.Forms.Label()
        Me.ButtonNamenSuchen = New System.Windows.Forms.Button()
        Me.Button_Tauschen = New System.Windows.Forms.Button()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Abbrechen = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TS
        '
        Me.TS.CustomFormat = "HH:mm"
        Me.TS.Font = My.MySettings.Default.Schriftart_Dialog
        Me.TS.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TS.Location = New System.Drawing.Point(10, 29)
        Me.TS.Margin = New System.Windows.Forms.Padding(4)
        Me.TS.Name = "TS"
        Me.TS.ShowUpDown = True
        Me.TS.Size = New System.Drawing.Size(130, 24)
        Me.TS.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TS)
        Me.GroupBox1.Font = My.MySettings.Default.Schriftart_Dialog
        Me.GroupBox1.Location = New System.Drawing.Point(18, 3)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(153, 68)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Beginn"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TE)
        Me.GroupBox2.Font = My.MySettings.Default.Schriftart_Dialog
        Me.GroupBox2.Location = New System.Drawing.Point(237, 3)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(153, 68)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ende"
        '
        'TE
        '
        Me.TE.CustomFormat = "HH:mm"
        Me.TE.Font = My.MySettings.Default.Schriftart_Dialog
        Me.TE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TE.Location = New System.Drawing.Point(10, 29)
        Me.TE.Margin = New System.Windows.Forms.Padding(4)
        Me.TE.Name = "TE"
        Me.TE.ShowUpDown = True
        Me.TE.Size = New System.Drawing.Size(130, 24)
        Me.TE.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Bezeichnung)
        Me.GroupBox3.Font = My.MySettings.Default.Schriftart_Dialog
        Me.GroupBox3.Location = New System.Drawing.Point(17, 79)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(153, 68)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Name / Text"
        '
        'Bezeichnung
        '
        Me.Bezeichnung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Bezeichnung.Font = My.MySettings.Default.Schriftart_Dialog
        Me.Bezeichnung.Location = New System.Drawing.Point(11, 28)
        Me.Bezeichnung.MaxLength = 25
        Me.Bezeichnung.Name = "Bezeichnung"
        Me.Bezeichnung.Size = New System.Drawing.Size(130, 24)
        Me.Bezeichnung.TabIndex = 3
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Rezeptcode)
        Me.GroupBox4.Font = My.MySettings.Default.Schriftart_Dialog
        Me.GroupBox4.Location = New System.Drawing.Point(237, 79)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Size = New System.Drawing.Size(153, 68)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Rezept / Code"
        '
        'Rezeptcode
        '
        Me.Rezeptcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Rezeptcode.Font = My.MySettings.Default.Schriftart_Dialog
        Me.Rezeptcode.Location = New System.Drawing.Point(11, 28)
        Me.Rezeptcode.MaxLength = 13
        Me.Rezeptcode.Name = "Rezeptcode"
        Me.Rezeptcode.Size = New System.Drawing.Size(130, 24)
        Me.Rezeptcode.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Label_Hinweis)
        Me.Panel1.Controls.Add(Me.ButtonNamenSuchen)
        Me.Panel1.Controls.Add(Me.Button_Tauschen)
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Controls.Add(Me.Button_Abbrechen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 165)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(408, 84)
        Me.Panel1.TabIndex = 8
        '
        'Label_Hinweis
        '
        Me.Label_Hinweis.ForeColor = System.Drawing.Color.DarkGray
        Me.Label_Hinweis.Location = New System.Drawing.Point(57, 4)
        Me.Label_Hinweis.Name = "Label_Hinweis"
        Me.Label_Hinweis.Size = New System.Drawing.Size(175, 35)
        Me.Label_Hinweis.TabIndex = 152
        Me.Label_Hinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonNamenSuchen
        '
        Me.ButtonNamenSuchen.BackgroundImage = My.Resources.Resources.FeatherIcons_Search
        Me.ButtonNamenSuchen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButtonNamenSuchen.Location = New System.Drawing.Point(18, 4)
        Me.ButtonNamenSuchen.Name = "ButtonNamenSuchen"
        Me.ButtonNamenSuchen.Size = New System.Drawing.Size(32, 32)
        Me.ButtonNamenSuchen.TabIndex = 5
        Me.ButtonNamenSuchen.UseVisualStyleBackColor = True
        '
        'Button_Tauschen
        '
        Me.Button_Tauschen.Location = New System.Drawing.Point(238, 8)
        Me.Button_Tauschen.Name = "Button_Tauschen"
        Me.Button_Tauschen.Size = New System.Drawing.Size(152, 28)
        Me.Button_Tauschen.TabIndex = 6
        Me.Button_Tauschen.Text = "Termin tauschen..."
        Me.Button_Tauschen.UseVisualStyleBackColor = True
        '
        'Button_OK
        '
        Me.Button_OK.Image = My.Resources.Resources.MaterialLight_CheckBold_gruen
        Me.Button_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_OK.Location = New System.Drawing.Point(18, 43)
        Me.Button_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(152, 28)
        Me.Button_OK.TabIndex = 7
        Me.Button_OK.Text = "Speichern"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Abbrechen
        '
        Me.Button_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Abbrechen.Location = New System.Drawing.Point(238, 43)
        Me.Button_Abbrechen.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Abbrechen.Name = "Button_Abbrechen"
        Me.Button_Abbrechen.Size = New System.Drawing.Size(152, 28)
        Me.Button_Abbrechen.TabIndex = 8
        Me.Button_Abbrechen.Text = "Abbrechen"
        Me.Button_Abbrechen.UseVisualStyleBackColor = True
        '
        'Form_TerminDetailsEinzeltermin
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Abbrechen
        Me.ClientSize = New System.Drawing.Size(408, 249)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_TerminDetailsEinzeltermin"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Details - Einzeltermin"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TS As DateTimePicker
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TE As DateTimePicker
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Bezeichnung As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Rezeptcode As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label_Hinweis As Label
    Friend WithEvents ButtonNamenSuchen As Button
    Friend WithEvents Button_Tauschen As Button
    Friend WithEvents Button_OK As Button
    Friend WithEvents Button_Abbrechen As Button
End Class
