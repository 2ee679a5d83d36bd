<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Gruppenauswahl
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_Gruppenvorlagen = New System.Windows.Forms.Button()
        Me.Button_Abbruch = New System.Windows.Forms.Button()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Teilnehmer = New System.Windows.Forms.TextBox()
        Me.TextBox_Name = New System.Windows.Forms.TextBox()
        Me.TextBox_Rezeptcode = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgv_Gruppen1 = New System.Windows.Forms.DataGridView()
        Me.tp1_Index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tp1_Bezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tp1_Vorbereitung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tp1_Nachbereitung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tp1_maxAnzahl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tp1_Beschreibung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tp1_Liste = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Panel1.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.Panel2.SuspendLayout
        CType(Me.dgv_Gruppen1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_Gruppenvorlagen)
        Me.Panel1.Controls.Add(Me.Button_Abbruch)
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 487)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(684, 60)
        Me.Panel1.TabIndex = 13
        '
        'Button_Gruppenvorlagen
        '
        Me.Button_Gruppenvorlagen.Font = My.MySettings.Default.Schriftart_Dialog
        Me.Button_Gruppenvorlagen.Location = New System.Drawing.Point(249, 15)
        Me.Button_Gruppenvorlagen.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Gruppenvorlagen.Name = "Button_Gruppenvorlagen"
        Me.Button_Gruppenvorlagen.Size = New System.Drawing.Size(186, 31)
        Me.Button_Gruppenvorlagen.TabIndex = 6
        Me.Button_Gruppenvorlagen.Text = "Gruppen bearbeiten"
        Me.Button_Gruppenvorlagen.UseVisualStyleBackColor = true
        '
        'Button_Abbruch
        '
        Me.Button_Abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Abbruch.Font = My.MySettings.Default.Schriftart_Dialog
        Me.Button_Abbruch.Location = New System.Drawing.Point(489, 16)
        Me.Button_Abbruch.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Abbruch.Name = "Button_Abbruch"
        Me.Button_Abbruch.Size = New System.Drawing.Size(186, 31)
        Me.Button_Abbruch.TabIndex = 7
        Me.Button_Abbruch.Text = "Abbrechen"
        Me.Button_Abbruch.UseVisualStyleBackColor = true
        '
        'Button_OK
        '
        Me.Button_OK.Font = My.MySettings.Default.Schriftart_Dialog
        Me.Button_OK.Location = New System.Drawing.Point(13, 16)
        Me.Button_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(186, 31)
        Me.Button_OK.TabIndex = 5
        Me.Button_OK.Text = "Auswahl übernehmen"
        Me.Button_OK.UseVisualStyleBackColor = true
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = My.MySettings.Default.ColorDialog
        Me.GroupBox3.Controls.Add(Me.TextBox_Teilnehmer)
        Me.GroupBox3.Controls.Add(Me.TextBox_Name)
        Me.GroupBox3.Controls.Add(Me.TextBox_Rezeptcode)
        Me.GroupBox3.Font = My.MySettings.Default.Schriftart_Dialog
        Me.GroupBox3.Location = New System.Drawing.Point(4, 414)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(676, 63)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "Name / Rezeptcode / Teilnehmer"
        '
        'TextBox_Teilnehmer
        '
        Me.TextBox_Teilnehmer.Font = My.MySettings.Default.Schriftart_Dialog
        Me.TextBox_Teilnehmer.Location = New System.Drawing.Point(499, 25)
        Me.TextBox_Teilnehmer.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Teilnehmer.MaxLength = 13
        Me.TextBox_Teilnehmer.Name = "TextBox_Teilnehmer"
        Me.TextBox_Teilnehmer.ReadOnly = true
        Me.TextBox_Teilnehmer.Size = New System.Drawing.Size(173, 24)
        Me.TextBox_Teilnehmer.TabIndex = 4
        '
        'TextBox_Name
        '
        Me.TextBox_Name.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox_Name.Font = My.MySettings.Default.Schriftart_Dialog
        Me.TextBox_Name.Location = New System.Drawing.Point(10, 25)
        Me.TextBox_Name.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Name.MaxLength = 25
        Me.TextBox_Name.Name = "TextBox_Name"
        Me.TextBox_Name.ReadOnly = true
        Me.TextBox_Name.Size = New System.Drawing.Size(242, 24)
        Me.TextBox_Name.TabIndex = 2
        Me.TextBox_Name.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox_Rezeptcode
        '
        Me.TextBox_Rezeptcode.Font = My.MySettings.Default.Schriftart_Dialog
        Me.TextBox_Rezeptcode.Location = New System.Drawing.Point(272, 25)
        Me.TextBox_Rezeptcode.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Rezeptcode.MaxLength = 13
        Me.TextBox_Rezeptcode.Name = "TextBox_Rezeptcode"
        Me.TextBox_Rezeptcode.ReadOnly = true
        Me.TextBox_Rezeptcode.Size = New System.Drawing.Size(219, 24)
        Me.TextBox_Rezeptcode.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = My.MySettings.Default.ColorDialog
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Font = My.MySettings.Default.Schriftart_Dialog
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(676, 407)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Gruppe / Kurs"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.dgv_Gruppen1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(4, 21)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(668, 382)
        Me.Panel2.TabIndex = 2
        '
        'dgv_Gruppen1
        '
        Me.dgv_Gruppen1.AllowUserToAddRows = false
        Me.dgv_Gruppen1.AllowUserToDeleteRows = false
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Gruppen1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv_Gruppen1.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Gruppen1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.dgv_Gruppen1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Gruppen1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_Gruppen1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Gruppen1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tp1_Index, Me.tp1_Bezeichnung, Me.tp1_Vorbereitung, Me.tp1_Nachbereitung, Me.tp1_maxAnzahl, Me.tp1_Beschreibung, Me.tp1_Liste})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(2)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Gruppen1.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Gruppen1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Gruppen1.EnableHeadersVisualStyles = false
        Me.dgv_Gruppen1.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.dgv_Gruppen1.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Gruppen1.Margin = New System.Windows.Forms.Padding(2)
        Me.dgv_Gruppen1.MultiSelect = false
        Me.dgv_Gruppen1.Name = "dgv_Gruppen1"
        Me.dgv_Gruppen1.RowHeadersVisible = false
        Me.dgv_Gruppen1.RowTemplate.Height = 50
        Me.dgv_Gruppen1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv_Gruppen1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Gruppen1.Size = New System.Drawing.Size(666, 380)
        Me.dgv_Gruppen1.TabIndex = 1
        '
        'tp1_Index
        '
        Me.tp1_Index.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.tp1_Index.FillWeight = 51.10392!
        Me.tp1_Index.HeaderText = "Nr."
        Me.tp1_Index.MaxInputLength = 2
        Me.tp1_Index.Name = "tp1_Index"
        Me.tp1_Index.ReadOnly = true
        Me.tp1_Index.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.tp1_Index.Width = 40
        '
        'tp1_Bezeichnung
        '
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tp1_Bezeichnung.DefaultCellStyle = DataGridViewCellStyle5
        Me.tp1_Bezeichnung.FillWeight = 63.31727!
        Me.tp1_Bezeichnung.HeaderText = "Bezeichnung"
        Me.tp1_Bezeichnung.MaxInputLength = 25
        Me.tp1_Bezeichnung.Name = "tp1_Bezeichnung"
        Me.tp1_Bezeichnung.ReadOnly = true
        Me.tp1_Bezeichnung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tp1_Vorbereitung
        '
        Me.tp1_Vorbereitung.FillWeight = 31.65863!
        Me.tp1_Vorbereitung.HeaderText = "Zeit vorher"
        Me.tp1_Vorbereitung.MaxInputLength = 2
        Me.tp1_Vorbereitung.Name = "tp1_Vorbereitung"
        Me.tp1_Vorbereitung.ReadOnly = true
        Me.tp1_Vorbereitung.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tp1_Vorbereitung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.tp1_Vorbereitung.Width = 65
        '
        'tp1_Nachbereitung
        '
        Me.tp1_Nachbereitung.FillWeight = 31.65863!
        Me.tp1_Nachbereitung.HeaderText = "Zeit nachher"
        Me.tp1_Nachbereitung.MaxInputLength = 2
        Me.tp1_Nachbereitung.Name = "tp1_Nachbereitung"
        Me.tp1_Nachbereitung.ReadOnly = true
        Me.tp1_Nachbereitung.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tp1_Nachbereitung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.tp1_Nachbereitung.Width = 65
        '
        'tp1_maxAnzahl
        '
        Me.tp1_maxAnzahl.FillWeight = 31.20942!
        Me.tp1_maxAnzahl.HeaderText = "max. Teiln."
        Me.tp1_maxAnzahl.MaxInputLength = 2
        Me.tp1_maxAnzahl.Name = "tp1_maxAnzahl"
        Me.tp1_maxAnzahl.ReadOnly = true
        Me.tp1_maxAnzahl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.tp1_maxAnzahl.Width = 65
        '
        'tp1_Beschreibung
        '
        Me.tp1_Beschreibung.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tp1_Beschreibung.DefaultCellStyle = DataGridViewCellStyle2
        Me.tp1_Beschreibung.FillWeight = 63.31727!
        Me.tp1_Beschreibung.HeaderText = "Beschreibung"
        Me.tp1_Beschreibung.MaxInputLength = 1000
        Me.tp1_Beschreibung.Name = "tp1_Beschreibung"
        Me.tp1_Beschreibung.ReadOnly = true
        Me.tp1_Beschreibung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tp1_Liste
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tp1_Liste.DefaultCellStyle = DataGridViewCellStyle6
        Me.tp1_Liste.HeaderText = "Teilnehmende übernehmen"
        Me.tp1_Liste.Name = "tp1_Liste"
        Me.tp1_Liste.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tp1_Liste.Text = "ja / nein"
        '
        'Form_Gruppenauswahl
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Abbruch
        Me.ClientSize = New System.Drawing.Size(684, 547)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel1)
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "Form_Gruppenauswahl"
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gruppenauswahl"
        Me.Panel1.ResumeLayout(false)
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox3.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.Panel2.ResumeLayout(false)
        CType(Me.dgv_Gruppen1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button_Abbruch As Button
    Friend WithEvents Button_OK As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents TextBox_Name As TextBox
    Friend WithEvents TextBox_Rezeptcode As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgv_Gruppen1 As DataGridView
    Friend WithEvents Panel2 As Panel
    Friend WithEvents TextBox_Teilnehmer As TextBox
    Friend WithEvents tp1_Index As DataGridViewTextBoxColumn
    Friend WithEvents tp1_Bezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents tp1_Vorbereitung As DataGridViewTextBoxColumn
    Friend WithEvents tp1_Nachbereitung As DataGridViewTextBoxColumn
    Friend WithEvents tp1_maxAnzahl As DataGridViewTextBoxColumn
    Friend WithEvents tp1_Beschreibung As DataGridViewTextBoxColumn
    Friend WithEvents tp1_Liste As DataGridViewButtonColumn
    Friend WithEvents Button_Gruppenvorlagen As Button
End Class
