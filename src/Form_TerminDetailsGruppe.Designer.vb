<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_TerminDetailsGruppe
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TS = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TE = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Bezeichnung = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Rezeptcode = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Beschreibung = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.dgv_Teilnehmer = New System.Windows.Forms.DataGridView()
        Me.tn_Nr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tn_Patient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tn_Rezeptcode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label_Hinweis = New System.Windows.Forms.Label()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Nachbuchen = New System.Windows.Forms.Button()
        Me.Button_Abbrechen = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.dgv_Teilnehmer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TS)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(150, 62)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Beginn"
        '
        'TS
        '
        Me.TS.CustomFormat = "HH:mm"
        Me.TS.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TS.Location = New System.Drawing.Point(10, 26)
        Me.TS.Name = "TS"
        Me.TS.ShowUpDown = True
        Me.TS.Size = New System.Drawing.Size(128, 24)
        Me.TS.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TE)
        Me.GroupBox2.Location = New System.Drawing.Point(172, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(150, 62)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ende"
        '
        'TE
        '
        Me.TE.CustomFormat = "HH:mm"
        Me.TE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TE.Location = New System.Drawing.Point(10, 26)
        Me.TE.Name = "TE"
        Me.TE.ShowUpDown = True
        Me.TE.Size = New System.Drawing.Size(128, 24)
        Me.TE.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Bezeichnung)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 70)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(150, 62)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Bezeichnung"
        '
        'Bezeichnung
        '
        Me.Bezeichnung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Bezeichnung.Location = New System.Drawing.Point(10, 26)
        Me.Bezeichnung.MaxLength = 25
        Me.Bezeichnung.Name = "Bezeichnung"
        Me.Bezeichnung.Size = New System.Drawing.Size(128, 24)
        Me.Bezeichnung.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Rezeptcode)
        Me.GroupBox4.Location = New System.Drawing.Point(172, 70)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(150, 62)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Gruppen-Code"
        '
        'Rezeptcode
        '
        Me.Rezeptcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Rezeptcode.Location = New System.Drawing.Point(10, 26)
        Me.Rezeptcode.MaxLength = 13
        Me.Rezeptcode.Name = "Rezeptcode"
        Me.Rezeptcode.ReadOnly = True
        Me.Rezeptcode.Size = New System.Drawing.Size(128, 24)
        Me.Rezeptcode.TabIndex = 0
        Me.Rezeptcode.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBox_Beschreibung)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 136)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(310, 190)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Beschreibung"
        '
        'TextBox_Beschreibung
        '
        Me.TextBox_Beschreibung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_Beschreibung.Location = New System.Drawing.Point(3, 20)
        Me.TextBox_Beschreibung.Size = New System.Drawing.Size(304, 167)
        Me.TextBox_Beschreibung.MaxLength = 1024
        Me.TextBox_Beschreibung.Multiline = True
        Me.TextBox_Beschreibung.Name = "TextBox_Beschreibung"
        Me.TextBox_Beschreibung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Beschreibung.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox6.Location = New System.Drawing.Point(12, 330)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(310, 120)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Gruppe"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(190, 24)
        Me.Label1.Text = "Vorbereitung"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(210, 26)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(88, 24)
        Me.NumericUpDown1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(190, 24)
        Me.Label2.Text = "Nachbereitung"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(210, 56)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(88, 24)
        Me.NumericUpDown2.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(190, 24)
        Me.Label3.Text = "maximale Personenanzahl"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Location = New System.Drawing.Point(210, 86)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(88, 24)
        Me.NumericUpDown3.TabIndex = 2
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.dgv_Teilnehmer)
        Me.GroupBox7.Location = New System.Drawing.Point(332, 4)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(380, 446)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Teilnehmende Personen"
        '
        'dgv_Teilnehmer
        '
        Me.dgv_Teilnehmer.AllowUserToAddRows = False
        Me.dgv_Teilnehmer.AllowUserToDeleteRows = False
        Me.dgv_Teilnehmer.AllowUserToResizeRows = False
        Me.dgv_Teilnehmer.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgv_Teilnehmer.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Teilnehmer.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tn_Nr, Me.tn_Patient, Me.tn_Rezeptcode})
        Me.dgv_Teilnehmer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Teilnehmer.Location = New System.Drawing.Point(3, 20)
        Me.dgv_Teilnehmer.Size = New System.Drawing.Size(374, 423)
        Me.dgv_Teilnehmer.Name = "dgv_Teilnehmer"
        Me.dgv_Teilnehmer.RowHeadersVisible = False
        Me.dgv_Teilnehmer.TabIndex = 0
        '
        'tn_Nr
        '
        Me.tn_Nr.HeaderText = "Nr."
        Me.tn_Nr.Name = "tn_Nr"
        Me.tn_Nr.ReadOnly = True
        Me.tn_Nr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.tn_Nr.Width = 40
        '
        'tn_Patient
        '
        Me.tn_Patient.HeaderText = "Patient"
        Me.tn_Patient.MaxInputLength = 25
        Me.tn_Patient.Name = "tn_Patient"
        Me.tn_Patient.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.tn_Patient.Width = 180
        '
        'tn_Rezeptcode
        '
        Me.tn_Rezeptcode.HeaderText = "Rezeptcode"
        Me.tn_Rezeptcode.MaxInputLength = 13
        Me.tn_Rezeptcode.Name = "tn_Rezeptcode"
        Me.tn_Rezeptcode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.tn_Rezeptcode.Width = 120
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Label_Hinweis)
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Controls.Add(Me.Button_Nachbuchen)
        Me.Panel1.Controls.Add(Me.Button_Abbrechen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 456)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(724, 84)
        Me.Panel1.TabIndex = 7
        '
        'Label_Hinweis
        '
        Me.Label_Hinweis.ForeColor = System.Drawing.Color.DarkGray
        Me.Label_Hinweis.Location = New System.Drawing.Point(12, 4)
        Me.Label_Hinweis.Name = "Label_Hinweis"
        Me.Label_Hinweis.Size = New System.Drawing.Size(700, 30)
        Me.Label_Hinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button_OK
        '
        Me.Button_OK.Image = My.Resources.Resources.MaterialLight_CheckBold_gruen
        Me.Button_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_OK.Location = New System.Drawing.Point(12, 40)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(180, 32)
        Me.Button_OK.TabIndex = 0
        Me.Button_OK.Text = "Speichern"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Nachbuchen
        '
        Me.Button_Nachbuchen.Location = New System.Drawing.Point(272, 40)
        Me.Button_Nachbuchen.Name = "Button_Nachbuchen"
        Me.Button_Nachbuchen.Size = New System.Drawing.Size(180, 32)
        Me.Button_Nachbuchen.TabIndex = 1
        Me.Button_Nachbuchen.Text = "Gruppe nachbuchen"
        Me.Button_Nachbuchen.UseVisualStyleBackColor = True
        '
        'Button_Abbrechen
        '
        Me.Button_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Abbrechen.Location = New System.Drawing.Point(532, 40)
        Me.Button_Abbrechen.Name = "Button_Abbrechen"
        Me.Button_Abbrechen.Size = New System.Drawing.Size(180, 32)
        Me.Button_Abbrechen.TabIndex = 2
        Me.Button_Abbrechen.Text = "Abbrechen"
        Me.Button_Abbrechen.UseVisualStyleBackColor = True
        '
        'Form_TerminDetailsGruppe
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Abbrechen
        Me.ClientSize = New System.Drawing.Size(724, 540)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.Panel1)
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_TerminDetailsGruppe"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Details - Gruppentermin"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.dgv_Teilnehmer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TS As DateTimePicker
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TE As DateTimePicker
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Bezeichnung As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Rezeptcode As TextBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents TextBox_Beschreibung As TextBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents NumericUpDown3 As NumericUpDown
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents dgv_Teilnehmer As DataGridView
    Friend WithEvents tn_Nr As DataGridViewTextBoxColumn
    Friend WithEvents tn_Patient As DataGridViewTextBoxColumn
    Friend WithEvents tn_Rezeptcode As DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label_Hinweis As Label
    Friend WithEvents Button_OK As Button
    Friend WithEvents Button_Nachbuchen As Button
    Friend WithEvents Button_Abbrechen As Button
End Class
