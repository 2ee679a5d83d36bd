<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form3_Terminsuche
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
        Me.Panel_Filter = New System.Windows.Forms.Panel()
        Me.GroupBox_Zeitraum = New System.Windows.Forms.GroupBox()
        Me.Label_Von = New System.Windows.Forms.Label()
        Me.DateTimePicker_Von = New System.Windows.Forms.DateTimePicker()
        Me.Label_Bis = New System.Windows.Forms.Label()
        Me.DateTimePicker_Bis = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox_Uhrzeit = New System.Windows.Forms.GroupBox()
        Me.ComboBox_UhrzeitOp = New System.Windows.Forms.ComboBox()
        Me.TextBox_Uhrzeit = New System.Windows.Forms.TextBox()
        Me.GroupBox_Dauer = New System.Windows.Forms.GroupBox()
        Me.ComboBox_DauerOp = New System.Windows.Forms.ComboBox()
        Me.NumericUpDown_Dauer = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox_Text = New System.Windows.Forms.GroupBox()
        Me.ComboBox_TextOp = New System.Windows.Forms.ComboBox()
        Me.TextBox_Text = New System.Windows.Forms.TextBox()
        Me.GroupBox_Behandler = New System.Windows.Forms.GroupBox()
        Me.ComboBox_Behandler = New System.Windows.Forms.ComboBox()
        Me.Button_Suchen = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Datum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Beginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ende = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dauer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BehandlerName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TerminText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rezept = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TagSchluessel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BehandlerNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Slot = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel_Unten = New System.Windows.Forms.Panel()
        Me.Button_Anzeigen = New System.Windows.Forms.Button()
        Me.Label_Anzahl = New System.Windows.Forms.Label()
        Me.Button_Schliessen = New System.Windows.Forms.Button()
        Me.Panel_Filter.SuspendLayout()
        Me.GroupBox_Zeitraum.SuspendLayout()
        Me.GroupBox_Uhrzeit.SuspendLayout()
        Me.GroupBox_Dauer.SuspendLayout()
        CType(Me.NumericUpDown_Dauer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Text.SuspendLayout()
        Me.GroupBox_Behandler.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Unten.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Filter
        '
        Me.Panel_Filter.Controls.Add(Me.GroupBox_Zeitraum)
        Me.Panel_Filter.Controls.Add(Me.GroupBox_Uhrzeit)
        Me.Panel_Filter.Controls.Add(Me.GroupBox_Dauer)
        Me.Panel_Filter.Controls.Add(Me.GroupBox_Text)
        Me.Panel_Filter.Controls.Add(Me.GroupBox_Behandler)
        Me.Panel_Filter.Controls.Add(Me.Button_Suchen)
        Me.Panel_Filter.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Filter.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Filter.Name = "Panel_Filter"
        Me.Panel_Filter.Size = New System.Drawing.Size(834, 124)
        Me.Panel_Filter.TabIndex = 0
        '
        'GroupBox_Zeitraum
        '
        Me.GroupBox_Zeitraum.Controls.Add(Me.Label_Von)
        Me.GroupBox_Zeitraum.Controls.Add(Me.DateTimePicker_Von)
        Me.GroupBox_Zeitraum.Controls.Add(Me.Label_Bis)
        Me.GroupBox_Zeitraum.Controls.Add(Me.DateTimePicker_Bis)
        Me.GroupBox_Zeitraum.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox_Zeitraum.Name = "GroupBox_Zeitraum"
        Me.GroupBox_Zeitraum.Size = New System.Drawing.Size(250, 112)
        Me.GroupBox_Zeitraum.TabIndex = 1
        Me.GroupBox_Zeitraum.TabStop = False
        Me.GroupBox_Zeitraum.Text = "Zeitraum"
        '
        'Label_Von
        '
        Me.Label_Von.Location = New System.Drawing.Point(8, 30)
        Me.Label_Von.Name = "Label_Von"
        Me.Label_Von.Size = New System.Drawing.Size(40, 24)
        Me.Label_Von.TabIndex = 0
        Me.Label_Von.Text = "von"
        '
        'DateTimePicker_Von
        '
        Me.DateTimePicker_Von.CustomFormat = "ddd dd.MM.yyyy"
        Me.DateTimePicker_Von.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker_Von.Location = New System.Drawing.Point(50, 26)
        Me.DateTimePicker_Von.Name = "DateTimePicker_Von"
        Me.DateTimePicker_Von.Size = New System.Drawing.Size(190, 24)
        Me.DateTimePicker_Von.TabIndex = 2
        '
        'Label_Bis
        '
        Me.Label_Bis.Location = New System.Drawing.Point(8, 70)
        Me.Label_Bis.Name = "Label_Bis"
        Me.Label_Bis.Size = New System.Drawing.Size(40, 24)
        Me.Label_Bis.TabIndex = 0
        Me.Label_Bis.Text = "bis"
        '
        'DateTimePicker_Bis
        '
        Me.DateTimePicker_Bis.CustomFormat = "ddd dd.MM.yyyy"
        Me.DateTimePicker_Bis.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker_Bis.Location = New System.Drawing.Point(50, 66)
        Me.DateTimePicker_Bis.Name = "DateTimePicker_Bis"
        Me.DateTimePicker_Bis.Size = New System.Drawing.Size(190, 24)
        Me.DateTimePicker_Bis.TabIndex = 3
        '
        'GroupBox_Uhrzeit
        '
        Me.GroupBox_Uhrzeit.Controls.Add(Me.ComboBox_UhrzeitOp)
        Me.GroupBox_Uhrzeit.Controls.Add(Me.TextBox_Uhrzeit)
        Me.GroupBox_Uhrzeit.Location = New System.Drawing.Point(266, 4)
        Me.GroupBox_Uhrzeit.Name = "GroupBox_Uhrzeit"
        Me.GroupBox_Uhrzeit.Size = New System.Drawing.Size(190, 54)
        Me.GroupBox_Uhrzeit.TabIndex = 4
        Me.GroupBox_Uhrzeit.TabStop = False
        Me.GroupBox_Uhrzeit.Text = "Uhrzeit"
        '
        'ComboBox_UhrzeitOp
        '
        Me.ComboBox_UhrzeitOp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_UhrzeitOp.FormattingEnabled = True
        Me.ComboBox_UhrzeitOp.Items.AddRange(New Object() {"egal", "ab", "bis"})
        Me.ComboBox_UhrzeitOp.Location = New System.Drawing.Point(8, 22)
        Me.ComboBox_UhrzeitOp.Name = "ComboBox_UhrzeitOp"
        Me.ComboBox_UhrzeitOp.Size = New System.Drawing.Size(96, 24)
        Me.ComboBox_UhrzeitOp.TabIndex = 5
        '
        'TextBox_Uhrzeit
        '
        Me.TextBox_Uhrzeit.Location = New System.Drawing.Point(112, 22)
        Me.TextBox_Uhrzeit.MaxLength = 5
        Me.TextBox_Uhrzeit.Name = "TextBox_Uhrzeit"
        Me.TextBox_Uhrzeit.Size = New System.Drawing.Size(68, 24)
        Me.TextBox_Uhrzeit.TabIndex = 6
        '
        'GroupBox_Dauer
        '
        Me.GroupBox_Dauer.Controls.Add(Me.ComboBox_DauerOp)
        Me.GroupBox_Dauer.Controls.Add(Me.NumericUpDown_Dauer)
        Me.GroupBox_Dauer.Location = New System.Drawing.Point(266, 62)
        Me.GroupBox_Dauer.Name = "GroupBox_Dauer"
        Me.GroupBox_Dauer.Size = New System.Drawing.Size(190, 54)
        Me.GroupBox_Dauer.TabIndex = 7
        Me.GroupBox_Dauer.TabStop = False
        Me.GroupBox_Dauer.Text = "Dauer (Minuten)"
        '
        'ComboBox_DauerOp
        '
        Me.ComboBox_DauerOp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_DauerOp.FormattingEnabled = True
        Me.ComboBox_DauerOp.Items.AddRange(New Object() {"egal", "mindestens", "höchstens", "genau"})
        Me.ComboBox_DauerOp.Location = New System.Drawing.Point(8, 22)
        Me.ComboBox_DauerOp.Name = "ComboBox_DauerOp"
        Me.ComboBox_DauerOp.Size = New System.Drawing.Size(106, 24)
        Me.ComboBox_DauerOp.TabIndex = 8
        '
        'NumericUpDown_Dauer
        '
        Me.NumericUpDown_Dauer.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDown_Dauer.Location = New System.Drawing.Point(120, 22)
        Me.NumericUpDown_Dauer.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.NumericUpDown_Dauer.Name = "NumericUpDown_Dauer"
        Me.NumericUpDown_Dauer.Size = New System.Drawing.Size(60, 24)
        Me.NumericUpDown_Dauer.TabIndex = 9
        Me.NumericUpDown_Dauer.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'GroupBox_Text
        '
        Me.GroupBox_Text.Controls.Add(Me.ComboBox_TextOp)
        Me.GroupBox_Text.Controls.Add(Me.TextBox_Text)
        Me.GroupBox_Text.Location = New System.Drawing.Point(464, 4)
        Me.GroupBox_Text.Name = "GroupBox_Text"
        Me.GroupBox_Text.Size = New System.Drawing.Size(362, 54)
        Me.GroupBox_Text.TabIndex = 10
        Me.GroupBox_Text.TabStop = False
        Me.GroupBox_Text.Text = "Text (Name / Rezept)"
        '
        'ComboBox_TextOp
        '
        Me.ComboBox_TextOp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_TextOp.FormattingEnabled = True
        Me.ComboBox_TextOp.Items.AddRange(New Object() {"egal", "enthält", "enthält nicht", "ist gleich", "ist leer"})
        Me.ComboBox_TextOp.Location = New System.Drawing.Point(8, 22)
        Me.ComboBox_TextOp.Name = "ComboBox_TextOp"
        Me.ComboBox_TextOp.Size = New System.Drawing.Size(130, 24)
        Me.ComboBox_TextOp.TabIndex = 11
        '
        'TextBox_Text
        '
        Me.TextBox_Text.Location = New System.Drawing.Point(146, 22)
        Me.TextBox_Text.MaxLength = 25
        Me.TextBox_Text.Name = "TextBox_Text"
        Me.TextBox_Text.Size = New System.Drawing.Size(206, 24)
        Me.TextBox_Text.TabIndex = 12
        '
        'GroupBox_Behandler
        '
        Me.GroupBox_Behandler.Controls.Add(Me.ComboBox_Behandler)
        Me.GroupBox_Behandler.Location = New System.Drawing.Point(464, 62)
        Me.GroupBox_Behandler.Name = "GroupBox_Behandler"
        Me.GroupBox_Behandler.Size = New System.Drawing.Size(220, 54)
        Me.GroupBox_Behandler.TabIndex = 13
        Me.GroupBox_Behandler.TabStop = False
        Me.GroupBox_Behandler.Text = "Behandler"
        '
        'ComboBox_Behandler
        '
        Me.ComboBox_Behandler.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Behandler.FormattingEnabled = True
        Me.ComboBox_Behandler.Location = New System.Drawing.Point(8, 22)
        Me.ComboBox_Behandler.Name = "ComboBox_Behandler"
        Me.ComboBox_Behandler.Size = New System.Drawing.Size(204, 24)
        Me.ComboBox_Behandler.TabIndex = 14
        '
        'Button_Suchen
        '
        Me.Button_Suchen.Image = My.Resources.Resources.FeatherIcons_Search
        Me.Button_Suchen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Suchen.Location = New System.Drawing.Point(692, 76)
        Me.Button_Suchen.Name = "Button_Suchen"
        Me.Button_Suchen.Size = New System.Drawing.Size(134, 36)
        Me.Button_Suchen.TabIndex = 15
        Me.Button_Suchen.Text = "Suchen"
        Me.Button_Suchen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Suchen.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Datum, Me.Beginn, Me.Ende, Me.Dauer, Me.BehandlerName, Me.TerminText, Me.Rezept, Me.TagSchluessel, Me.BehandlerNr, Me.Slot})
        Me.DataGridView1.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.DataGridView1.Location = New System.Drawing.Point(0, 124)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(834, 349)
        Me.DataGridView1.TabIndex = 16
        '
        'Datum
        '
        Me.Datum.HeaderText = "Datum"
        Me.Datum.Name = "Datum"
        Me.Datum.ReadOnly = True
        Me.Datum.Width = 120
        '
        'Beginn
        '
        Me.Beginn.HeaderText = "Beginn"
        Me.Beginn.Name = "Beginn"
        Me.Beginn.ReadOnly = True
        Me.Beginn.Width = 60
        '
        'Ende
        '
        Me.Ende.HeaderText = "Ende"
        Me.Ende.Name = "Ende"
        Me.Ende.ReadOnly = True
        Me.Ende.Width = 60
        '
        'Dauer
        '
        Me.Dauer.HeaderText = "Dauer"
        Me.Dauer.Name = "Dauer"
        Me.Dauer.ReadOnly = True
        Me.Dauer.Width = 55
        '
        'BehandlerName
        '
        Me.BehandlerName.HeaderText = "Behandler"
        Me.BehandlerName.Name = "BehandlerName"
        Me.BehandlerName.ReadOnly = True
        Me.BehandlerName.Width = 110
        '
        'TerminText
        '
        Me.TerminText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TerminText.HeaderText = "Name / Text"
        Me.TerminText.Name = "TerminText"
        Me.TerminText.ReadOnly = True
        '
        'Rezept
        '
        Me.Rezept.HeaderText = "Rezept / Status"
        Me.Rezept.Name = "Rezept"
        Me.Rezept.ReadOnly = True
        Me.Rezept.Width = 120
        '
        'TagSchluessel
        '
        Me.TagSchluessel.HeaderText = "TagSchluessel"
        Me.TagSchluessel.Name = "TagSchluessel"
        Me.TagSchluessel.ReadOnly = True
        Me.TagSchluessel.Visible = False
        '
        'BehandlerNr
        '
        Me.BehandlerNr.HeaderText = "BehandlerNr"
        Me.BehandlerNr.Name = "BehandlerNr"
        Me.BehandlerNr.ReadOnly = True
        Me.BehandlerNr.Visible = False
        '
        'Slot
        '
        Me.Slot.HeaderText = "Slot"
        Me.Slot.Name = "Slot"
        Me.Slot.ReadOnly = True
        Me.Slot.Visible = False
        '
        'Panel_Unten
        '
        Me.Panel_Unten.BackColor = System.Drawing.SystemColors.Control
        Me.Panel_Unten.Controls.Add(Me.Button_Anzeigen)
        Me.Panel_Unten.Controls.Add(Me.Label_Anzahl)
        Me.Panel_Unten.Controls.Add(Me.Button_Schliessen)
        Me.Panel_Unten.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Unten.Location = New System.Drawing.Point(0, 473)
        Me.Panel_Unten.Name = "Panel_Unten"
        Me.Panel_Unten.Size = New System.Drawing.Size(834, 48)
        Me.Panel_Unten.TabIndex = 17
        '
        'Button_Anzeigen
        '
        Me.Button_Anzeigen.Image = My.Resources.Resources.BootstrapIcons_CalendarDate
        Me.Button_Anzeigen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Anzeigen.Location = New System.Drawing.Point(8, 8)
        Me.Button_Anzeigen.Name = "Button_Anzeigen"
        Me.Button_Anzeigen.Size = New System.Drawing.Size(220, 32)
        Me.Button_Anzeigen.TabIndex = 18
        Me.Button_Anzeigen.Text = "Im Kalender anzeigen"
        Me.Button_Anzeigen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Anzeigen.UseVisualStyleBackColor = True
        '
        'Label_Anzahl
        '
        Me.Label_Anzahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Anzahl.ForeColor = System.Drawing.Color.DimGray
        Me.Label_Anzahl.Location = New System.Drawing.Point(240, 8)
        Me.Label_Anzahl.Name = "Label_Anzahl"
        Me.Label_Anzahl.Size = New System.Drawing.Size(460, 32)
        Me.Label_Anzahl.TabIndex = 19
        Me.Label_Anzahl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button_Schliessen
        '
        Me.Button_Schliessen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Schliessen.Location = New System.Drawing.Point(714, 8)
        Me.Button_Schliessen.Name = "Button_Schliessen"
        Me.Button_Schliessen.Size = New System.Drawing.Size(112, 32)
        Me.Button_Schliessen.TabIndex = 20
        Me.Button_Schliessen.Text = "Schließen"
        Me.Button_Schliessen.UseVisualStyleBackColor = True
        '
        'Form3_Terminsuche
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.ClientSize = New System.Drawing.Size(834, 521)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel_Filter)
        Me.Controls.Add(Me.Panel_Unten)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "ColorDialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.MinimumSize = New System.Drawing.Size(850, 360)
        Me.Name = "Form3_Terminsuche"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Terminsuche"
        Me.Panel_Filter.ResumeLayout(False)
        Me.GroupBox_Zeitraum.ResumeLayout(False)
        Me.GroupBox_Uhrzeit.ResumeLayout(False)
        Me.GroupBox_Uhrzeit.PerformLayout()
        Me.GroupBox_Dauer.ResumeLayout(False)
        CType(Me.NumericUpDown_Dauer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Text.ResumeLayout(False)
        Me.GroupBox_Text.PerformLayout()
        Me.GroupBox_Behandler.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Unten.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel_Filter As Panel
    Friend WithEvents GroupBox_Zeitraum As GroupBox
    Friend WithEvents Label_Von As Label
    Friend WithEvents DateTimePicker_Von As DateTimePicker
    Friend WithEvents Label_Bis As Label
    Friend WithEvents DateTimePicker_Bis As DateTimePicker
    Friend WithEvents GroupBox_Uhrzeit As GroupBox
    Friend WithEvents ComboBox_UhrzeitOp As ComboBox
    Friend WithEvents TextBox_Uhrzeit As TextBox
    Friend WithEvents GroupBox_Dauer As GroupBox
    Friend WithEvents ComboBox_DauerOp As ComboBox
    Friend WithEvents NumericUpDown_Dauer As NumericUpDown
    Friend WithEvents GroupBox_Text As GroupBox
    Friend WithEvents ComboBox_TextOp As ComboBox
    Friend WithEvents TextBox_Text As TextBox
    Friend WithEvents GroupBox_Behandler As GroupBox
    Friend WithEvents ComboBox_Behandler As ComboBox
    Friend WithEvents Button_Suchen As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Datum As DataGridViewTextBoxColumn
    Friend WithEvents Beginn As DataGridViewTextBoxColumn
    Friend WithEvents Ende As DataGridViewTextBoxColumn
    Friend WithEvents Dauer As DataGridViewTextBoxColumn
    Friend WithEvents BehandlerName As DataGridViewTextBoxColumn
    Friend WithEvents TerminText As DataGridViewTextBoxColumn
    Friend WithEvents Rezept As DataGridViewTextBoxColumn
    Friend WithEvents TagSchluessel As DataGridViewTextBoxColumn
    Friend WithEvents BehandlerNr As DataGridViewTextBoxColumn
    Friend WithEvents Slot As DataGridViewTextBoxColumn
    Friend WithEvents Panel_Unten As Panel
    Friend WithEvents Button_Anzeigen As Button
    Friend WithEvents Label_Anzahl As Label
    Friend WithEvents Button_Schliessen As Button
End Class
