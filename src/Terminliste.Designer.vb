<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Terminliste
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label_Vorlage = New System.Windows.Forms.Label()
        Me.ComboBox_Vorlage = New System.Windows.Forms.ComboBox()
        Me.Button2_Reload = New System.Windows.Forms.Button()
        Me.Button1_Drucken = New System.Windows.Forms.Button()
        Me.Button3_Oeffnen = New System.Windows.Forms.Button()
        Me.Button4_Speichern = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Panel_Vorschau = New System.Windows.Forms.Panel()
        Me.PictureBox_Vorschau = New System.Windows.Forms.PictureBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel_Vorschau.SuspendLayout()
        CType(Me.PictureBox_Vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label_Vorlage)
        Me.Panel1.Controls.Add(Me.ComboBox_Vorlage)
        Me.Panel1.Controls.Add(Me.Button2_Reload)
        Me.Panel1.Controls.Add(Me.Button1_Drucken)
        Me.Panel1.Controls.Add(Me.Button3_Oeffnen)
        Me.Panel1.Controls.Add(Me.Button4_Speichern)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(820, 132)
        Me.Panel1.TabIndex = 0
        '
        'Label_Vorlage
        '
        Me.Label_Vorlage.Location = New System.Drawing.Point(8, 13)
        Me.Label_Vorlage.Name = "Label_Vorlage"
        Me.Label_Vorlage.Size = New System.Drawing.Size(70, 20)
        Me.Label_Vorlage.TabIndex = 0
        Me.Label_Vorlage.Text = "Vorlage:"
        '
        'ComboBox_Vorlage
        '
        Me.ComboBox_Vorlage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Vorlage.Location = New System.Drawing.Point(80, 10)
        Me.ComboBox_Vorlage.Name = "ComboBox_Vorlage"
        Me.ComboBox_Vorlage.Size = New System.Drawing.Size(300, 24)
        Me.ComboBox_Vorlage.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ComboBox_Vorlage, "Druckvorlage (Drucker) oder Belegvorlage (ESC/POS-Belegdrucker)")
        '
        'Button2_Reload
        '
        Me.Button2_Reload.Location = New System.Drawing.Point(390, 8)
        Me.Button2_Reload.Name = "Button2_Reload"
        Me.Button2_Reload.Size = New System.Drawing.Size(110, 28)
        Me.Button2_Reload.TabIndex = 2
        Me.Button2_Reload.Text = "Aktualisieren"
        Me.ToolTip1.SetToolTip(Me.Button2_Reload, "Terminzettel mit der gewählten Vorlage neu erstellen")
        Me.Button2_Reload.UseVisualStyleBackColor = True
        '
        'Button1_Drucken
        '
        Me.Button1_Drucken.Location = New System.Drawing.Point(506, 8)
        Me.Button1_Drucken.Name = "Button1_Drucken"
        Me.Button1_Drucken.Size = New System.Drawing.Size(100, 28)
        Me.Button1_Drucken.TabIndex = 3
        Me.Button1_Drucken.Text = "Drucken"
        Me.Button1_Drucken.UseVisualStyleBackColor = True
        '
        'Button3_Oeffnen
        '
        Me.Button3_Oeffnen.Location = New System.Drawing.Point(80, 44)
        Me.Button3_Oeffnen.Name = "Button3_Oeffnen"
        Me.Button3_Oeffnen.Size = New System.Drawing.Size(190, 28)
        Me.Button3_Oeffnen.TabIndex = 4
        Me.Button3_Oeffnen.Text = "Terminliste öffnen (*.ics)"
        Me.Button3_Oeffnen.UseVisualStyleBackColor = True
        '
        'Button4_Speichern
        '
        Me.Button4_Speichern.Location = New System.Drawing.Point(276, 44)
        Me.Button4_Speichern.Name = "Button4_Speichern"
        Me.Button4_Speichern.Size = New System.Drawing.Size(224, 28)
        Me.Button4_Speichern.TabIndex = 5
        Me.Button4_Speichern.Text = "Terminliste speichern (*.ics)"
        Me.Button4_Speichern.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Text 1:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(62, 84)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(200, 22)
        Me.TextBox1.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TextBox1, "freier Text für <!--TEXT1--> der Vorlage")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(272, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Text 2:"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(326, 84)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(200, 22)
        Me.TextBox2.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.TextBox2, "freier Text für <!--TEXT2--> der Vorlage")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(536, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 20)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Text 3:"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(590, 84)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(200, 22)
        Me.TextBox3.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.TextBox3, "freier Text für <!--TEXT3--> der Vorlage")
        '
        'Panel_Vorschau
        '
        Me.Panel_Vorschau.AutoScroll = True
        Me.Panel_Vorschau.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel_Vorschau.Controls.Add(Me.PictureBox_Vorschau)
        Me.Panel_Vorschau.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Vorschau.Location = New System.Drawing.Point(0, 132)
        Me.Panel_Vorschau.Name = "Panel_Vorschau"
        Me.Panel_Vorschau.Size = New System.Drawing.Size(820, 628)
        Me.Panel_Vorschau.TabIndex = 1
        '
        'PictureBox_Vorschau
        '
        Me.PictureBox_Vorschau.BackColor = System.Drawing.Color.White
        Me.PictureBox_Vorschau.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox_Vorschau.Name = "PictureBox_Vorschau"
        Me.PictureBox_Vorschau.Size = New System.Drawing.Size(640, 400)
        Me.PictureBox_Vorschau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox_Vorschau.TabIndex = 0
        Me.PictureBox_Vorschau.TabStop = False
        '
        'PrintDocument1
        '
        Me.PrintDocument1.DocumentName = "Terminzettel"
        '
        'Terminliste
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(820, 760)
        Me.Controls.Add(Me.Panel_Vorschau)
        Me.Controls.Add(Me.Panel1)
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Name = "Terminliste"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Terminzettel"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel_Vorschau.ResumeLayout(False)
        Me.Panel_Vorschau.PerformLayout()
        CType(Me.PictureBox_Vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label_Vorlage As Label
    Friend WithEvents ComboBox_Vorlage As ComboBox
    Friend WithEvents Button2_Reload As Button
    Friend WithEvents Button1_Drucken As Button
    Friend WithEvents Button3_Oeffnen As Button
    Friend WithEvents Button4_Speichern As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Panel_Vorschau As Panel
    Friend WithEvents PictureBox_Vorschau As PictureBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolTip1 As ToolTip
End Class
