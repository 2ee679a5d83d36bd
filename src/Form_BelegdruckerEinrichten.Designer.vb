<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_BelegdruckerEinrichten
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
        Me.RadioButton_Netzwerk = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Seriell = New System.Windows.Forms.RadioButton()
        Me.Label_Host = New System.Windows.Forms.Label()
        Me.TextBox_Host = New System.Windows.Forms.TextBox()
        Me.Label_Port = New System.Windows.Forms.Label()
        Me.TextBox_Port = New System.Windows.Forms.TextBox()
        Me.Label_SeriellerPort = New System.Windows.Forms.Label()
        Me.ComboBox_SeriellerPort = New System.Windows.Forms.ComboBox()
        Me.Label_Baud = New System.Windows.Forms.Label()
        Me.ComboBox_Baud = New System.Windows.Forms.ComboBox()
        Me.Label_Vorschaubreite = New System.Windows.Forms.Label()
        Me.TextBox_Vorschaubreite = New System.Windows.Forms.TextBox()
        Me.Label_Zeichen = New System.Windows.Forms.Label()
        Me.TextBox_Zeichen = New System.Windows.Forms.TextBox()
        Me.Label_ZeichenKomprimiert = New System.Windows.Forms.Label()
        Me.TextBox_ZeichenKomprimiert = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Controls.Add(Me.Button_Abbrechen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 292)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 60)
        Me.Panel1.TabIndex = 20
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(12, 20)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(150, 28)
        Me.Button_OK.TabIndex = 0
        Me.Button_OK.Text = "OK und Testdruck"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Abbrechen
        '
        Me.Button_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Abbrechen.Location = New System.Drawing.Point(340, 20)
        Me.Button_Abbrechen.Name = "Button_Abbrechen"
        Me.Button_Abbrechen.Size = New System.Drawing.Size(108, 28)
        Me.Button_Abbrechen.TabIndex = 1
        Me.Button_Abbrechen.Text = "Abbrechen"
        Me.Button_Abbrechen.UseVisualStyleBackColor = True
        '
        'RadioButton_Netzwerk
        '
        Me.RadioButton_Netzwerk.AutoSize = True
        Me.RadioButton_Netzwerk.Checked = True
        Me.RadioButton_Netzwerk.Location = New System.Drawing.Point(12, 20)
        Me.RadioButton_Netzwerk.Name = "RadioButton_Netzwerk"
        Me.RadioButton_Netzwerk.TabIndex = 0
        Me.RadioButton_Netzwerk.TabStop = True
        Me.RadioButton_Netzwerk.Text = "Netzwerk"
        Me.RadioButton_Netzwerk.UseVisualStyleBackColor = True
        '
        'RadioButton_Seriell
        '
        Me.RadioButton_Seriell.AutoSize = True
        Me.RadioButton_Seriell.Location = New System.Drawing.Point(248, 20)
        Me.RadioButton_Seriell.Name = "RadioButton_Seriell"
        Me.RadioButton_Seriell.TabIndex = 1
        Me.RadioButton_Seriell.Text = "Seriell"
        Me.RadioButton_Seriell.UseVisualStyleBackColor = True
        '
        'Label_Host
        '
        Me.Label_Host.Location = New System.Drawing.Point(12, 63)
        Me.Label_Host.Name = "Label_Host"
        Me.Label_Host.Size = New System.Drawing.Size(230, 20)
        Me.Label_Host.TabIndex = 2
        Me.Label_Host.Text = "Adresse (Netzwerk)"
        '
        'TextBox_Host
        '
        Me.TextBox_Host.Location = New System.Drawing.Point(248, 60)
        Me.TextBox_Host.Name = "TextBox_Host"
        Me.TextBox_Host.Size = New System.Drawing.Size(200, 24)
        Me.TextBox_Host.TabIndex = 3
        '
        'Label_Port
        '
        Me.Label_Port.Location = New System.Drawing.Point(12, 95)
        Me.Label_Port.Name = "Label_Port"
        Me.Label_Port.Size = New System.Drawing.Size(230, 20)
        Me.Label_Port.TabIndex = 4
        Me.Label_Port.Text = "Port (Netzwerk)"
        '
        'TextBox_Port
        '
        Me.TextBox_Port.Location = New System.Drawing.Point(248, 92)
        Me.TextBox_Port.Name = "TextBox_Port"
        Me.TextBox_Port.Size = New System.Drawing.Size(200, 24)
        Me.TextBox_Port.TabIndex = 5
        '
        'Label_SeriellerPort
        '
        Me.Label_SeriellerPort.Location = New System.Drawing.Point(12, 127)
        Me.Label_SeriellerPort.Name = "Label_SeriellerPort"
        Me.Label_SeriellerPort.Size = New System.Drawing.Size(230, 20)
        Me.Label_SeriellerPort.TabIndex = 6
        Me.Label_SeriellerPort.Text = "Schnittstelle (seriell)"
        '
        'ComboBox_SeriellerPort
        '
        Me.ComboBox_SeriellerPort.Location = New System.Drawing.Point(248, 124)
        Me.ComboBox_SeriellerPort.Name = "ComboBox_SeriellerPort"
        Me.ComboBox_SeriellerPort.Size = New System.Drawing.Size(200, 24)
        Me.ComboBox_SeriellerPort.TabIndex = 7
        '
        'Label_Baud
        '
        Me.Label_Baud.Location = New System.Drawing.Point(12, 159)
        Me.Label_Baud.Name = "Label_Baud"
        Me.Label_Baud.Size = New System.Drawing.Size(230, 20)
        Me.Label_Baud.TabIndex = 8
        Me.Label_Baud.Text = "Baudrate (seriell)"
        '
        'ComboBox_Baud
        '
        Me.ComboBox_Baud.Location = New System.Drawing.Point(248, 156)
        Me.ComboBox_Baud.Name = "ComboBox_Baud"
        Me.ComboBox_Baud.Size = New System.Drawing.Size(200, 24)
        Me.ComboBox_Baud.TabIndex = 9
        Me.ComboBox_Baud.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        '
        'Label_Vorschaubreite
        '
        Me.Label_Vorschaubreite.Location = New System.Drawing.Point(12, 191)
        Me.Label_Vorschaubreite.Name = "Label_Vorschaubreite"
        Me.Label_Vorschaubreite.Size = New System.Drawing.Size(230, 20)
        Me.Label_Vorschaubreite.TabIndex = 10
        Me.Label_Vorschaubreite.Text = "Vorschaubreite (Pixel)"
        '
        'TextBox_Vorschaubreite
        '
        Me.TextBox_Vorschaubreite.Location = New System.Drawing.Point(248, 188)
        Me.TextBox_Vorschaubreite.Name = "TextBox_Vorschaubreite"
        Me.TextBox_Vorschaubreite.Size = New System.Drawing.Size(200, 24)
        Me.TextBox_Vorschaubreite.TabIndex = 11
        '
        'Label_Zeichen
        '
        Me.Label_Zeichen.Location = New System.Drawing.Point(12, 223)
        Me.Label_Zeichen.Name = "Label_Zeichen"
        Me.Label_Zeichen.Size = New System.Drawing.Size(230, 20)
        Me.Label_Zeichen.TabIndex = 12
        Me.Label_Zeichen.Text = "Zeichen je Zeile"
        '
        'TextBox_Zeichen
        '
        Me.TextBox_Zeichen.Location = New System.Drawing.Point(248, 220)
        Me.TextBox_Zeichen.Name = "TextBox_Zeichen"
        Me.TextBox_Zeichen.Size = New System.Drawing.Size(200, 24)
        Me.TextBox_Zeichen.TabIndex = 13
        '
        'Label_ZeichenKomprimiert
        '
        Me.Label_ZeichenKomprimiert.Location = New System.Drawing.Point(12, 255)
        Me.Label_ZeichenKomprimiert.Name = "Label_ZeichenKomprimiert"
        Me.Label_ZeichenKomprimiert.Size = New System.Drawing.Size(230, 20)
        Me.Label_ZeichenKomprimiert.TabIndex = 14
        Me.Label_ZeichenKomprimiert.Text = "Zeichen je Zeile (komprimiert)"
        '
        'TextBox_ZeichenKomprimiert
        '
        Me.TextBox_ZeichenKomprimiert.Location = New System.Drawing.Point(248, 252)
        Me.TextBox_ZeichenKomprimiert.Name = "TextBox_ZeichenKomprimiert"
        Me.TextBox_ZeichenKomprimiert.Size = New System.Drawing.Size(200, 24)
        Me.TextBox_ZeichenKomprimiert.TabIndex = 15
        '
        'Form_BelegdruckerEinrichten
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Abbrechen
        Me.ClientSize = New System.Drawing.Size(460, 352)
        Me.Controls.Add(Me.RadioButton_Netzwerk)
        Me.Controls.Add(Me.RadioButton_Seriell)
        Me.Controls.Add(Me.Label_Host)
        Me.Controls.Add(Me.TextBox_Host)
        Me.Controls.Add(Me.Label_Port)
        Me.Controls.Add(Me.TextBox_Port)
        Me.Controls.Add(Me.Label_SeriellerPort)
        Me.Controls.Add(Me.ComboBox_SeriellerPort)
        Me.Controls.Add(Me.Label_Baud)
        Me.Controls.Add(Me.ComboBox_Baud)
        Me.Controls.Add(Me.Label_Vorschaubreite)
        Me.Controls.Add(Me.TextBox_Vorschaubreite)
        Me.Controls.Add(Me.Label_Zeichen)
        Me.Controls.Add(Me.TextBox_Zeichen)
        Me.Controls.Add(Me.Label_ZeichenKomprimiert)
        Me.Controls.Add(Me.TextBox_ZeichenKomprimiert)
        Me.Controls.Add(Me.Panel1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "ColorDialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Dialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_BelegdruckerEinrichten"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Belegdrucker (ESC/POS) einrichten"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Abbrechen As System.Windows.Forms.Button
    Friend WithEvents RadioButton_Netzwerk As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Seriell As System.Windows.Forms.RadioButton
    Friend WithEvents Label_Host As System.Windows.Forms.Label
    Friend WithEvents TextBox_Host As System.Windows.Forms.TextBox
    Friend WithEvents Label_Port As System.Windows.Forms.Label
    Friend WithEvents TextBox_Port As System.Windows.Forms.TextBox
    Friend WithEvents Label_SeriellerPort As System.Windows.Forms.Label
    Friend WithEvents ComboBox_SeriellerPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Baud As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Baud As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Vorschaubreite As System.Windows.Forms.Label
    Friend WithEvents TextBox_Vorschaubreite As System.Windows.Forms.TextBox
    Friend WithEvents Label_Zeichen As System.Windows.Forms.Label
    Friend WithEvents TextBox_Zeichen As System.Windows.Forms.TextBox
    Friend WithEvents Label_ZeichenKomprimiert As System.Windows.Forms.Label
    Friend WithEvents TextBox_ZeichenKomprimiert As System.Windows.Forms.TextBox
End Class
