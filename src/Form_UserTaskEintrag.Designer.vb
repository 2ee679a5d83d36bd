<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_UserTaskEintrag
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_UserTaskEintrag))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Abbrechen = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox1_Text = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1_Icon = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RadioButton_einFenster = New System.Windows.Forms.RadioButton()
        Me.RadioButton_multistart = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TextBox_User = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ComboBox_IK = New System.Windows.Forms.ComboBox()
        Me.RadioButton_mitParameter = New System.Windows.Forms.RadioButton()
        Me.RadioButton_ohneParameter = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Controls.Add(Me.Button_Abbrechen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 260)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(520, 60)
        Me.Panel1.TabIndex = 6
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(12, 20)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(108, 28)
        Me.Button_OK.TabIndex = 8
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Abbrechen
        '
        Me.Button_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Abbrechen.Location = New System.Drawing.Point(400, 20)
        Me.Button_Abbrechen.Name = "Button_Abbrechen"
        Me.Button_Abbrechen.Size = New System.Drawing.Size(108, 28)
        Me.Button_Abbrechen.TabIndex = 9
        Me.Button_Abbrechen.Text = "Abbrechen"
        Me.Button_Abbrechen.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox1_Text)
        Me.GroupBox1.Location = New System.Drawing.Point(103, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(405, 64)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Menütext"
        '
        'TextBox1_Text
        '
        Me.TextBox1_Text.Location = New System.Drawing.Point(11, 23)
        Me.TextBox1_Text.MaxLength = 60
        Me.TextBox1_Text.Name = "TextBox1_Text"
        Me.TextBox1_Text.Size = New System.Drawing.Size(387, 24)
        Me.TextBox1_Text.TabIndex = 1
        Me.TextBox1_Text.Text = "Wochenplan - Alternative zu TK"
        Me.ToolTip1.SetToolTip(Me.TextBox1_Text, "Dieser Text erscheint in dem thera-pi Usertask-Menü")
        Me.TextBox1_Text.WordWrap = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBox1_Icon)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(77, 64)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Symbol"
        '
        'PictureBox1_Icon
        '
        Me.PictureBox1_Icon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1_Icon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1_Icon.Location = New System.Drawing.Point(24, 23)
        Me.PictureBox1_Icon.Name = "PictureBox1_Icon"
        Me.PictureBox1_Icon.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1_Icon.TabIndex = 0
        Me.PictureBox1_Icon.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1_Icon, "Zum Auswählen eines Symbols bitte hier klicken...")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox6)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.RadioButton_mitParameter)
        Me.GroupBox3.Controls.Add(Me.RadioButton_ohneParameter)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 87)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(496, 163)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Aufruf-Optionen"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RadioButton_einFenster)
        Me.GroupBox6.Controls.Add(Me.RadioButton_multistart)
        Me.GroupBox6.Enabled = False
        Me.GroupBox6.Location = New System.Drawing.Point(320, 79)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(169, 74)
        Me.GroupBox6.TabIndex = 10
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Anzeigefenster"
        '
        'RadioButton_einFenster
        '
        Me.RadioButton_einFenster.AutoSize = True
        Me.RadioButton_einFenster.Checked = True
        Me.RadioButton_einFenster.Location = New System.Drawing.Point(6, 24)
        Me.RadioButton_einFenster.Name = "RadioButton_einFenster"
        Me.RadioButton_einFenster.Size = New System.Drawing.Size(99, 22)
        Me.RadioButton_einFenster.TabIndex = 6
        Me.RadioButton_einFenster.TabStop = True
        Me.RadioButton_einFenster.Text = "ein Fenster"
        Me.RadioButton_einFenster.UseVisualStyleBackColor = True
        '
        'RadioButton_multistart
        '
        Me.RadioButton_multistart.AutoSize = True
        Me.RadioButton_multistart.Location = New System.Drawing.Point(6, 46)
        Me.RadioButton_multistart.Name = "RadioButton_multistart"
        Me.RadioButton_multistart.Size = New System.Drawing.Size(135, 22)
        Me.RadioButton_multistart.TabIndex = 7
        Me.RadioButton_multistart.Text = "mehrere Fenster"
        Me.RadioButton_multistart.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBox_User)
        Me.GroupBox5.Enabled = False
        Me.GroupBox5.Location = New System.Drawing.Point(163, 79)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(147, 74)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "LogIn"
        '
        'TextBox_User
        '
        Me.TextBox_User.Location = New System.Drawing.Point(6, 26)
        Me.TextBox_User.MaxLength = 60
        Me.TextBox_User.Name = "TextBox_User"
        Me.TextBox_User.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox_User.Size = New System.Drawing.Size(135, 24)
        Me.TextBox_User.TabIndex = 5
        Me.TextBox_User.UseSystemPasswordChar = True
        Me.TextBox_User.WordWrap = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ComboBox_IK)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(6, 79)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(147, 74)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "IK-Nummer"
        '
        'ComboBox_IK
        '
        Me.ComboBox_IK.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_IK.FormattingEnabled = True
        Me.ComboBox_IK.Location = New System.Drawing.Point(7, 24)
        Me.ComboBox_IK.Name = "ComboBox_IK"
        Me.ComboBox_IK.Size = New System.Drawing.Size(134, 26)
        Me.ComboBox_IK.TabIndex = 4
        '
        'RadioButton_mitParameter
        '
        Me.RadioButton_mitParameter.AutoSize = True
        Me.RadioButton_mitParameter.Location = New System.Drawing.Point(24, 51)
        Me.RadioButton_mitParameter.Name = "RadioButton_mitParameter"
        Me.RadioButton_mitParameter.Size = New System.Drawing.Size(199, 22)
        Me.RadioButton_mitParameter.TabIndex = 3
        Me.RadioButton_mitParameter.Text = "mit folgenden Parametern:"
        Me.RadioButton_mitParameter.UseVisualStyleBackColor = True
        '
        'RadioButton_ohneParameter
        '
        Me.RadioButton_ohneParameter.AutoSize = True
        Me.RadioButton_ohneParameter.Checked = True
        Me.RadioButton_ohneParameter.Location = New System.Drawing.Point(24, 23)
        Me.RadioButton_ohneParameter.Name = "RadioButton_ohneParameter"
        Me.RadioButton_ohneParameter.Size = New System.Drawing.Size(396, 22)
        Me.RadioButton_ohneParameter.TabIndex = 2
        Me.RadioButton_ohneParameter.TabStop = True
        Me.RadioButton_ohneParameter.Text = "Standard (IK und LogIn aus Thera-Pi, ein Anzeigefenster)"
        Me.ToolTip1.SetToolTip(Me.RadioButton_ohneParameter, resources.GetString("RadioButton_ohneParameter.ToolTip"))
        Me.RadioButton_ohneParameter.UseVisualStyleBackColor = True
        '
        'Form_UserTaskEintrag
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Abbrechen
        Me.ClientSize = New System.Drawing.Size(520, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "ColorDialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Dialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Form_UserTaskEintrag"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Thera-Pi Menüeintrag erstellen (usertask.ini)"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PictureBox1_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Abbrechen As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1_Text As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_ohneParameter As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_mitParameter As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox_IK As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_einFenster As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_multistart As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox_User As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
