<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_WAZuebertragen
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
        Me.CheckBox_Feiertage = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Spalte_Montag = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Spalte_Dienstag = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Spalte_Mittwoch = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Spalte_Donnerstag = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Spalte_Freitag = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Spalte_Samstag = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Spalte_Sonntag = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DatumStart = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.DatumZiel = New System.Windows.Forms.DateTimePicker()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Controls.Add(Me.Button_Abbrechen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 425)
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
        Me.Button_OK.TabIndex = 5
        Me.Button_OK.Text = "WAZ übertragen"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Abbrechen
        '
        Me.Button_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Abbrechen.Location = New System.Drawing.Point(486, 9)
        Me.Button_Abbrechen.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Abbrechen.Name = "Button_Abbrechen"
        Me.Button_Abbrechen.Size = New System.Drawing.Size(152, 46)
        Me.Button_Abbrechen.TabIndex = 6
        Me.Button_Abbrechen.Text = "Abbrechen"
        Me.Button_Abbrechen.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox_Feiertage)
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(626, 406)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Welche WAZ / Dauertermine sollen in den Terminkalender übertragen werden?"
        '
        'CheckBox_Feiertage
        '
        Me.CheckBox_Feiertage.AutoSize = True
        Me.CheckBox_Feiertage.Checked = True
        Me.CheckBox_Feiertage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Feiertage.Location = New System.Drawing.Point(21, 372)
        Me.CheckBox_Feiertage.Name = "CheckBox_Feiertage"
        Me.CheckBox_Feiertage.Size = New System.Drawing.Size(300, 22)
        Me.CheckBox_Feiertage.TabIndex = 4
        Me.CheckBox_Feiertage.Text = "Feiertage auslassen (nicht überschreiben)"
        Me.CheckBox_Feiertage.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 109)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(598, 257)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Behandler / Wochentage"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Spalte_Montag, Me.Spalte_Dienstag, Me.Spalte_Mittwoch, Me.Spalte_Donnerstag, Me.Spalte_Freitag, Me.Spalte_Samstag, Me.Spalte_Sonntag})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 180
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.Size = New System.Drawing.Size(592, 234)
        Me.DataGridView1.TabIndex = 3
        '
        'Spalte_Montag
        '
        Me.Spalte_Montag.HeaderText = "Mo"
        Me.Spalte_Montag.Name = "Spalte_Montag"
        Me.Spalte_Montag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Montag.Width = 55
        '
        'Spalte_Dienstag
        '
        Me.Spalte_Dienstag.HeaderText = "Di"
        Me.Spalte_Dienstag.Name = "Spalte_Dienstag"
        Me.Spalte_Dienstag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Dienstag.Width = 55
        '
        'Spalte_Mittwoch
        '
        Me.Spalte_Mittwoch.HeaderText = "Mi"
        Me.Spalte_Mittwoch.Name = "Spalte_Mittwoch"
        Me.Spalte_Mittwoch.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Mittwoch.Width = 55
        '
        'Spalte_Donnerstag
        '
        Me.Spalte_Donnerstag.HeaderText = "Do"
        Me.Spalte_Donnerstag.Name = "Spalte_Donnerstag"
        Me.Spalte_Donnerstag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Donnerstag.Width = 55
        '
        'Spalte_Freitag
        '
        Me.Spalte_Freitag.HeaderText = "Fr"
        Me.Spalte_Freitag.Name = "Spalte_Freitag"
        Me.Spalte_Freitag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Freitag.Width = 55
        '
        'Spalte_Samstag
        '
        Me.Spalte_Samstag.HeaderText = "Sa"
        Me.Spalte_Samstag.Name = "Spalte_Samstag"
        Me.Spalte_Samstag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Samstag.Width = 55
        '
        'Spalte_Sonntag
        '
        Me.Spalte_Sonntag.HeaderText = "So"
        Me.Spalte_Sonntag.Name = "Spalte_Sonntag"
        Me.Spalte_Sonntag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Sonntag.Width = 55
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DatumStart)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 35)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(290, 68)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Startdatum"
        '
        'DatumStart
        '
        Me.DatumStart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DatumStart.Location = New System.Drawing.Point(6, 28)
        Me.DatumStart.Name = "DatumStart"
        Me.DatumStart.Size = New System.Drawing.Size(277, 24)
        Me.DatumStart.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.DatumZiel)
        Me.GroupBox4.Location = New System.Drawing.Point(323, 35)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(290, 68)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Enddatum"
        '
        'DatumZiel
        '
        Me.DatumZiel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DatumZiel.Location = New System.Drawing.Point(6, 28)
        Me.DatumZiel.Name = "DatumZiel"
        Me.DatumZiel.Size = New System.Drawing.Size(277, 24)
        Me.DatumZiel.TabIndex = 2
        '
        'Form_WAZuebertragen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Abbrechen
        Me.ClientSize = New System.Drawing.Size(647, 489)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "ColorDialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Dialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_WAZuebertragen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "WAZ / Dauertermine übertragen"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button_OK As Button
    Friend WithEvents Button_Abbrechen As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents CheckBox_Feiertage As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Spalte_Montag As DataGridViewCheckBoxColumn
    Friend WithEvents Spalte_Dienstag As DataGridViewCheckBoxColumn
    Friend WithEvents Spalte_Mittwoch As DataGridViewCheckBoxColumn
    Friend WithEvents Spalte_Donnerstag As DataGridViewCheckBoxColumn
    Friend WithEvents Spalte_Freitag As DataGridViewCheckBoxColumn
    Friend WithEvents Spalte_Samstag As DataGridViewCheckBoxColumn
    Friend WithEvents Spalte_Sonntag As DataGridViewCheckBoxColumn
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents DatumStart As DateTimePicker
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents DatumZiel As DateTimePicker
End Class
