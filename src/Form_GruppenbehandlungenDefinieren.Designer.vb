<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_GruppenbehandlungenDefinieren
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_Neu = New System.Windows.Forms.Button()
        Me.Button_Speichern = New System.Windows.Forms.Button()
        Me.Button_Loeschen = New System.Windows.Forms.Button()
        Me.Button_Schliessen = New System.Windows.Forms.Button()
        Me.GroupBox_Vorlagen = New System.Windows.Forms.GroupBox()
        Me.dgv_Gruppen = New System.Windows.Forms.DataGridView()
        Me.gr_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gr_Bezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Bezeichnung = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Beschreibung = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumericUpDown_Vorbereitung = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown_Nachbereitung = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown_Personenanzahl = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.dgv_Teilnehmer = New System.Windows.Forms.DataGridView()
        Me.tn_Nr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tn_Patient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tn_Rezeptcode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.GroupBox_Vorlagen.SuspendLayout()
        CType(Me.dgv_Gruppen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumericUpDown_Vorbereitung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Nachbereitung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Personenanzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgv_Teilnehmer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_Neu)
        Me.Panel1.Controls.Add(Me.Button_Speichern)
        Me.Panel1.Controls.Add(Me.Button_Loeschen)
        Me.Panel1.Controls.Add(Me.Button_Schliessen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 500)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 60)
        Me.Panel1.TabIndex = 2
        '
        'Button_Neu
        '
        Me.Button_Neu.Location = New System.Drawing.Point(12, 14)
        Me.Button_Neu.Name = "Button_Neu"
        Me.Button_Neu.Size = New System.Drawing.Size(170, 32)
        Me.Button_Neu.TabIndex = 0
        Me.Button_Neu.Text = "Neue Gruppe"
        Me.Button_Neu.UseVisualStyleBackColor = True
        '
        'Button_Speichern
        '
        Me.Button_Speichern.Image = My.Resources.Resources.MaterialLight_CheckBold_gruen
        Me.Button_Speichern.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Speichern.Location = New System.Drawing.Point(202, 14)
        Me.Button_Speichern.Name = "Button_Speichern"
        Me.Button_Speichern.Size = New System.Drawing.Size(170, 32)
        Me.Button_Speichern.TabIndex = 1
        Me.Button_Speichern.Text = "Speichern"
        Me.Button_Speichern.UseVisualStyleBackColor = True
        '
        'Button_Loeschen
        '
        Me.Button_Loeschen.Location = New System.Drawing.Point(392, 14)
        Me.Button_Loeschen.Name = "Button_Loeschen"
        Me.Button_Loeschen.Size = New System.Drawing.Size(170, 32)
        Me.Button_Loeschen.TabIndex = 2
        Me.Button_Loeschen.Text = "Gruppe löschen"
        Me.Button_Loeschen.UseVisualStyleBackColor = True
        '
        'Button_Schliessen
        '
        Me.Button_Schliessen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Schliessen.Location = New System.Drawing.Point(602, 14)
        Me.Button_Schliessen.Name = "Button_Schliessen"
        Me.Button_Schliessen.Size = New System.Drawing.Size(170, 32)
        Me.Button_Schliessen.TabIndex = 3
        Me.Button_Schliessen.Text = "Schließen"
        Me.Button_Schliessen.UseVisualStyleBackColor = True
        '
        'GroupBox_Vorlagen
        '
        Me.GroupBox_Vorlagen.Controls.Add(Me.dgv_Gruppen)
        Me.GroupBox_Vorlagen.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox_Vorlagen.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox_Vorlagen.Name = "GroupBox_Vorlagen"
        Me.GroupBox_Vorlagen.Padding = New System.Windows.Forms.Padding(6)
        Me.GroupBox_Vorlagen.Size = New System.Drawing.Size(260, 500)
        Me.GroupBox_Vorlagen.TabIndex = 0
        Me.GroupBox_Vorlagen.TabStop = False
        Me.GroupBox_Vorlagen.Text = "Gruppenvorlagen"
        '
        'dgv_Gruppen
        '
        Me.dgv_Gruppen.AllowUserToAddRows = False
        Me.dgv_Gruppen.AllowUserToDeleteRows = False
        Me.dgv_Gruppen.AllowUserToResizeRows = False
        Me.dgv_Gruppen.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgv_Gruppen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Gruppen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gr_ID, Me.gr_Bezeichnung})
        Me.dgv_Gruppen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Gruppen.Location = New System.Drawing.Point(6, 22)
        Me.dgv_Gruppen.Size = New System.Drawing.Size(248, 472)
        Me.dgv_Gruppen.MultiSelect = False
        Me.dgv_Gruppen.Name = "dgv_Gruppen"
        Me.dgv_Gruppen.ReadOnly = True
        Me.dgv_Gruppen.RowHeadersVisible = False
        Me.dgv_Gruppen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Gruppen.TabIndex = 0
        '
        'gr_ID
        '
        Me.gr_ID.HeaderText = "Nr."
        Me.gr_ID.Name = "gr_ID"
        Me.gr_ID.ReadOnly = True
        Me.gr_ID.Width = 50
        '
        'gr_Bezeichnung
        '
        Me.gr_Bezeichnung.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.gr_Bezeichnung.HeaderText = "Bezeichnung"
        Me.gr_Bezeichnung.Name = "gr_Bezeichnung"
        Me.gr_Bezeichnung.ReadOnly = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.GroupBox4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(260, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(524, 500)
        Me.Panel2.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox_Bezeichnung)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(250, 60)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bezeichnung"
        '
        'TextBox_Bezeichnung
        '
        Me.TextBox_Bezeichnung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox_Bezeichnung.Location = New System.Drawing.Point(10, 24)
        Me.TextBox_Bezeichnung.MaxLength = 40
        Me.TextBox_Bezeichnung.Name = "TextBox_Bezeichnung"
        Me.TextBox_Bezeichnung.Size = New System.Drawing.Size(228, 24)
        Me.TextBox_Bezeichnung.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox_Beschreibung)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 68)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(6)
        Me.GroupBox2.Size = New System.Drawing.Size(250, 290)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Beschreibung"
        '
        'TextBox_Beschreibung
        '
        Me.TextBox_Beschreibung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_Beschreibung.Location = New System.Drawing.Point(6, 22)
        Me.TextBox_Beschreibung.Size = New System.Drawing.Size(238, 262)
        Me.TextBox_Beschreibung.MaxLength = 1024
        Me.TextBox_Beschreibung.Multiline = True
        Me.TextBox_Beschreibung.Name = "TextBox_Beschreibung"
        Me.TextBox_Beschreibung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Beschreibung.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown_Vorbereitung)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown_Nachbereitung)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown_Personenanzahl)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 362)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(250, 130)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Gruppe"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 24)
        Me.Label1.Text = "Vorbereitung"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown_Vorbereitung
        '
        Me.NumericUpDown_Vorbereitung.Location = New System.Drawing.Point(156, 26)
        Me.NumericUpDown_Vorbereitung.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown_Vorbereitung.Name = "NumericUpDown_Vorbereitung"
        Me.NumericUpDown_Vorbereitung.Size = New System.Drawing.Size(82, 24)
        Me.NumericUpDown_Vorbereitung.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 24)
        Me.Label2.Text = "Nachbereitung"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown_Nachbereitung
        '
        Me.NumericUpDown_Nachbereitung.Location = New System.Drawing.Point(156, 60)
        Me.NumericUpDown_Nachbereitung.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown_Nachbereitung.Name = "NumericUpDown_Nachbereitung"
        Me.NumericUpDown_Nachbereitung.Size = New System.Drawing.Size(82, 24)
        Me.NumericUpDown_Nachbereitung.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 24)
        Me.Label3.Text = "max. Personen"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown_Personenanzahl
        '
        Me.NumericUpDown_Personenanzahl.Location = New System.Drawing.Point(156, 94)
        Me.NumericUpDown_Personenanzahl.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NumericUpDown_Personenanzahl.Name = "NumericUpDown_Personenanzahl"
        Me.NumericUpDown_Personenanzahl.Size = New System.Drawing.Size(82, 24)
        Me.NumericUpDown_Personenanzahl.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.dgv_Teilnehmer)
        Me.GroupBox4.Location = New System.Drawing.Point(266, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(6)
        Me.GroupBox4.Size = New System.Drawing.Size(250, 488)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Teilnehmende Personen"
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
        Me.dgv_Teilnehmer.Location = New System.Drawing.Point(6, 22)
        Me.dgv_Teilnehmer.Size = New System.Drawing.Size(238, 460)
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
        Me.tn_Nr.Width = 36
        '
        'tn_Patient
        '
        Me.tn_Patient.HeaderText = "Patient"
        Me.tn_Patient.MaxInputLength = 25
        Me.tn_Patient.Name = "tn_Patient"
        Me.tn_Patient.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.tn_Patient.Width = 110
        '
        'tn_Rezeptcode
        '
        Me.tn_Rezeptcode.HeaderText = "Rezeptcode"
        Me.tn_Rezeptcode.MaxInputLength = 13
        Me.tn_Rezeptcode.Name = "tn_Rezeptcode"
        Me.tn_Rezeptcode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.tn_Rezeptcode.Width = 80
        '
        'Form_GruppenbehandlungenDefinieren
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Schliessen
        Me.ClientSize = New System.Drawing.Size(784, 560)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox_Vorlagen)
        Me.Controls.Add(Me.Panel1)
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_GruppenbehandlungenDefinieren"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gruppenbehandlungen definieren"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox_Vorlagen.ResumeLayout(False)
        CType(Me.dgv_Gruppen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.NumericUpDown_Vorbereitung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Nachbereitung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Personenanzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.dgv_Teilnehmer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button_Neu As Button
    Friend WithEvents Button_Speichern As Button
    Friend WithEvents Button_Loeschen As Button
    Friend WithEvents Button_Schliessen As Button
    Friend WithEvents GroupBox_Vorlagen As GroupBox
    Friend WithEvents dgv_Gruppen As DataGridView
    Friend WithEvents gr_ID As DataGridViewTextBoxColumn
    Friend WithEvents gr_Bezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents Panel2 As Panel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TextBox_Bezeichnung As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TextBox_Beschreibung As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents NumericUpDown_Vorbereitung As NumericUpDown
    Friend WithEvents NumericUpDown_Nachbereitung As NumericUpDown
    Friend WithEvents NumericUpDown_Personenanzahl As NumericUpDown
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents dgv_Teilnehmer As DataGridView
    Friend WithEvents tn_Nr As DataGridViewTextBoxColumn
    Friend WithEvents tn_Patient As DataGridViewTextBoxColumn
    Friend WithEvents tn_Rezeptcode As DataGridViewTextBoxColumn
End Class
