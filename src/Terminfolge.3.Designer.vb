Partial Class Terminfolge
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox_Anfahrt As CheckBox
    Friend WithEvents CheckBox_Abfahrt As CheckBox

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.lv2_Datum = New System.Windows.Forms.ColumnHeader()
        Me.lv2_Behandler0 = New System.Windows.Forms.ColumnHeader()
        Me.lv2_Behandler1 = New System.Windows.Forms.ColumnHeader()
        Me.lv2_Behandler2 = New System.Windows.Forms.ColumnHeader()
        Me.lv2_Behandler3 = New System.Windows.Forms.ColumnHeader()
        Me.lv2_Behandler4 = New System.Windows.Forms.ColumnHeader()
        Me.lv2_Behandler5 = New System.Windows.Forms.ColumnHeader()
        Me.lv2_Behandler6 = New System.Windows.Forms.ColumnHeader()
        Me.ContextMenuStrip_VerfuegbareZeiten = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Aktualisieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        ' The combo box is filled before it is assigned to its WithEvents field: setting its text
        ' to the saved value would otherwise raise SelectedIndexChanged while the window is being
        ' built, which saves the setting and recalculates the availability list.
        Dim vBerechnungszeitraum As New System.Windows.Forms.ToolStripComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TextBox_Notizen = New System.Windows.Forms.TextBox()
        Me.TextBox_Fehldaten = New System.Windows.Forms.TextBox()
        Me.Button_PatInfoSpeichern = New System.Windows.Forms.Button()
        Me.Button_PatInfoAbbruch = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.UC_Assistent1 = New Wochenplan.UC_Assistent()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox_StammAnrede = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox_StammTitel = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox_StammVorname = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox_StammName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox_StammGeboren = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox_StammStrasse = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox_StammLand = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox_StammPLZ = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox_StammOrt = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox_StammTelP = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox_StammTelG = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox_StammTelM = New System.Windows.Forms.TextBox()
        Me.Button_StammSpeichern = New System.Windows.Forms.Button()
        Me.Button_StammAbbruch = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.CheckBox_AkutPat = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.DateTimePicker_AkutVon = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.DateTimePicker_AkutBis = New System.Windows.Forms.DateTimePicker()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox_AkutBehandler = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox_AkutTermin1 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox_AkutTermin2 = New System.Windows.Forms.TextBox()
        Me.Button_AkutSpeichern = New System.Windows.Forms.Button()
        Me.Button_AkutAbbruch = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TerminStart_Behandler = New System.Windows.Forms.TextBox()
        Me.TerminStart_BehandlerIndex = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Termin_Anfuegend = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vormerken_Anfuegend = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Termin_Auffuelend = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vormerken_Abschliessend = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Zeitfenster = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.chSortierung = New System.Windows.Forms.ColumnHeader()
        Me.chNr = New System.Windows.Forms.ColumnHeader()
        Me.chDatum = New System.Windows.Forms.ColumnHeader()
        Me.chZeit = New System.Windows.Forms.ColumnHeader()
        Me.chBehandler = New System.Windows.Forms.ColumnHeader()
        Me.chStatus = New System.Windows.Forms.ColumnHeader()
        Me.chBehandlerIndex = New System.Windows.Forms.ColumnHeader()
        Me.chAnDauer = New System.Windows.Forms.ColumnHeader()
        Me.chAbDauer = New System.Windows.Forms.ColumnHeader()
        Me.chTdauer = New System.Windows.Forms.ColumnHeader()
        Me.chXXBehandler = New System.Windows.Forms.ColumnHeader()
        Me.chName = New System.Windows.Forms.ColumnHeader()
        Me.chRezeptcode = New System.Windows.Forms.ColumnHeader()
        Me.chRezeptdatum = New System.Windows.Forms.ColumnHeader()
        Me.chRezeptDringend = New System.Windows.Forms.ColumnHeader()
        Me.Button_Loeschen = New System.Windows.Forms.Button()
        Me.ButtonListeLoeschen = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_Buchen = New System.Windows.Forms.Button()
        Me.Button_BestandZuweisen = New System.Windows.Forms.Button()
        Me.Button_Terminzettel = New System.Windows.Forms.Button()
        Me.Button_InfoEinAus = New System.Windows.Forms.Button()
        Me.Button5_Ende = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Editierpanel_T_Neu = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Editierpanel_N_Neu = New System.Windows.Forms.TextBox()
        Me.ButtonNamenSuchen = New System.Windows.Forms.Button()
        Me.Button_NameGruppe = New System.Windows.Forms.Button()
        Me.Button_NameAusKalenderblatt = New System.Windows.Forms.Button()
        Me.Button_Fristencheck = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.NumericUpDown_TD = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_Anfahrt = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown_AnfahrtDauer = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_Abfahrt = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown_AbfahrtDauer = New System.Windows.Forms.NumericUpDown()
        Me.lbl_Merk_Rezeptcode = New System.Windows.Forms.Label()
        Me.lbl_Merk_Dauer = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.ContextMenuStrip_VerfuegbareZeiten.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDown_TD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_AnfahrtDauer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_AbfahrtDauer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1 (Info: Verfügbarkeit / Patientendaten)
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2 (Terminfolge)
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox7)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1200, 760)
        Me.SplitContainer1.SplitterDistance = 500
        Me.SplitContainer1.SplitterWidth = 4
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.ListView2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox5)
        Me.SplitContainer2.Size = New System.Drawing.Size(500, 760)
        Me.SplitContainer2.SplitterDistance = 320
        Me.SplitContainer2.SplitterWidth = 4
        Me.SplitContainer2.TabIndex = 0
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lv2_Datum, Me.lv2_Behandler0, Me.lv2_Behandler1, Me.lv2_Behandler2, Me.lv2_Behandler3, Me.lv2_Behandler4, Me.lv2_Behandler5, Me.lv2_Behandler6})
        Me.ListView2.ContextMenuStrip = Me.ContextMenuStrip_VerfuegbareZeiten
        Me.ListView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        ' One group per week: VerfuegbarkeitslisteAktualisieren writes the headers of groups 0 to
        ' 20 (this week up to "in 20 Wochen").
        For vWoche As Integer = 0 To 20
            Me.ListView2.Groups.Add(New System.Windows.Forms.ListViewGroup("lv2_Woche" & vWoche.ToString, "Woche " & vWoche.ToString))
        Next
        Me.ListView2.HideSelection = False
        Me.ListView2.Location = New System.Drawing.Point(0, 0)
        Me.ListView2.MultiSelect = False
        Me.ListView2.Name = "ListView2"
        Me.ListView2.ShowGroups = True
        Me.ListView2.Size = New System.Drawing.Size(500, 320)
        Me.ListView2.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ListView2, "Verfügbare Zeiten je Tag und Behandler (Klick: Tag im Kalender anzeigen, rechte Maustaste: Aktualisieren / Berechnungszeitraum)")
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'lv2_Datum
        '
        Me.lv2_Datum.Text = "Datum"
        Me.lv2_Datum.Width = 100
        '
        'lv2_Behandler0 … lv2_Behandler6 (Überschrift = Matchcode, gesetzt beim Aktualisieren)
        '
        Me.lv2_Behandler0.Text = ""
        Me.lv2_Behandler0.Width = 55
        Me.lv2_Behandler1.Text = ""
        Me.lv2_Behandler1.Width = 55
        Me.lv2_Behandler2.Text = ""
        Me.lv2_Behandler2.Width = 55
        Me.lv2_Behandler3.Text = ""
        Me.lv2_Behandler3.Width = 55
        Me.lv2_Behandler4.Text = ""
        Me.lv2_Behandler4.Width = 55
        Me.lv2_Behandler5.Text = ""
        Me.lv2_Behandler5.Width = 55
        Me.lv2_Behandler6.Text = ""
        Me.lv2_Behandler6.Width = 55
        '
        'ContextMenuStrip_VerfuegbareZeiten
        '
        Me.ContextMenuStrip_VerfuegbareZeiten.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem_Aktualisieren, Me.ToolStripMenuItem1})
        Me.ContextMenuStrip_VerfuegbareZeiten.Name = "ContextMenuStrip_VerfuegbareZeiten"
        Me.ContextMenuStrip_VerfuegbareZeiten.Size = New System.Drawing.Size(300, 76)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripMenuItem2.Enabled = False
        Me.ToolStripMenuItem2.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(299, 24)
        Me.ToolStripMenuItem2.Text = "Verfügbare Zeiten"
        '
        'ToolStripMenuItem_Aktualisieren
        '
        Me.ToolStripMenuItem_Aktualisieren.Name = "ToolStripMenuItem_Aktualisieren"
        Me.ToolStripMenuItem_Aktualisieren.Size = New System.Drawing.Size(299, 24)
        Me.ToolStripMenuItem_Aktualisieren.Text = "Aktualisieren"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {vBerechnungszeitraum})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(299, 24)
        Me.ToolStripMenuItem1.Text = "Berechnungszeitraum in Wochen"
        '
        'Berechnungszeitraum
        '
        vBerechnungszeitraum.Items.AddRange(New Object() {"2", "3", "4", "6", "8", "12", "16", "20"})
        vBerechnungszeitraum.Name = "Berechnungszeitraum"
        vBerechnungszeitraum.Size = New System.Drawing.Size(121, 28)
        vBerechnungszeitraum.Text = My.MySettings.Default.Terminfolge_Berechnungszeitraum
        vBerechnungszeitraum.ToolTipText = "Anzahl Wochen ab dem angezeigten Montag, für die verfügbare Zeiten berechnet werden"
        Me.Berechnungszeitraum = vBerechnungszeitraum
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TabControl1)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(500, 436)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Patient"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 18)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(494, 415)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TextBox_Notizen)
        Me.TabPage1.Controls.Add(Me.TextBox_Fehldaten)
        Me.TabPage1.Controls.Add(Me.Button_PatInfoSpeichern)
        Me.TabPage1.Controls.Add(Me.Button_PatInfoAbbruch)
        Me.TabPage1.Enabled = False
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(486, 386)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Notizen"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TextBox_Notizen
        '
        Me.TextBox_Notizen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Notizen.Location = New System.Drawing.Point(6, 6)
        Me.TextBox_Notizen.Multiline = True
        Me.TextBox_Notizen.Name = "TextBox_Notizen"
        Me.TextBox_Notizen.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Notizen.Size = New System.Drawing.Size(474, 170)
        Me.TextBox_Notizen.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TextBox_Notizen, "Notizen zum Patienten")
        '
        'TextBox_Fehldaten
        '
        Me.TextBox_Fehldaten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Fehldaten.Location = New System.Drawing.Point(6, 182)
        Me.TextBox_Fehldaten.Multiline = True
        Me.TextBox_Fehldaten.Name = "TextBox_Fehldaten"
        Me.TextBox_Fehldaten.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Fehldaten.Size = New System.Drawing.Size(474, 160)
        Me.TextBox_Fehldaten.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TextBox_Fehldaten, "Fehldaten / Anamnese")
        '
        'Button_PatInfoSpeichern
        '
        Me.Button_PatInfoSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_PatInfoSpeichern.Enabled = False
        Me.Button_PatInfoSpeichern.Location = New System.Drawing.Point(6, 350)
        Me.Button_PatInfoSpeichern.Name = "Button_PatInfoSpeichern"
        Me.Button_PatInfoSpeichern.Size = New System.Drawing.Size(100, 28)
        Me.Button_PatInfoSpeichern.TabIndex = 2
        Me.Button_PatInfoSpeichern.Text = "Speichern"
        Me.Button_PatInfoSpeichern.UseVisualStyleBackColor = True
        '
        'Button_PatInfoAbbruch
        '
        Me.Button_PatInfoAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_PatInfoAbbruch.Enabled = False
        Me.Button_PatInfoAbbruch.Location = New System.Drawing.Point(112, 350)
        Me.Button_PatInfoAbbruch.Name = "Button_PatInfoAbbruch"
        Me.Button_PatInfoAbbruch.Size = New System.Drawing.Size(100, 28)
        Me.Button_PatInfoAbbruch.TabIndex = 3
        Me.Button_PatInfoAbbruch.Text = "Abbruch"
        Me.Button_PatInfoAbbruch.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.UC_Assistent1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(486, 386)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Terminliste"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'UC_Assistent1
        '
        Me.UC_Assistent1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_Assistent1.Location = New System.Drawing.Point(3, 3)
        Me.UC_Assistent1.Name = "UC_Assistent1"
        Me.UC_Assistent1.Size = New System.Drawing.Size(480, 380)
        Me.UC_Assistent1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.TextBox_StammAnrede)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.TextBox_StammTitel)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.TextBox_StammVorname)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.TextBox_StammName)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.TextBox_StammGeboren)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.TextBox_StammStrasse)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.TextBox_StammLand)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.TextBox_StammPLZ)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.TextBox_StammOrt)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.TextBox_StammTelP)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.TextBox_StammTelG)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.TextBox_StammTelM)
        Me.TabPage3.Controls.Add(Me.Button_StammSpeichern)
        Me.TabPage3.Controls.Add(Me.Button_StammAbbruch)
        Me.TabPage3.Enabled = False
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(486, 386)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Stammdaten"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Anrede:"
        '
        'TextBox_StammAnrede
        '
        Me.TextBox_StammAnrede.Location = New System.Drawing.Point(98, 9)
        Me.TextBox_StammAnrede.Name = "TextBox_StammAnrede"
        Me.TextBox_StammAnrede.ReadOnly = True
        Me.TextBox_StammAnrede.Size = New System.Drawing.Size(130, 22)
        Me.TextBox_StammAnrede.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(240, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Titel:"
        '
        'TextBox_StammTitel
        '
        Me.TextBox_StammTitel.Location = New System.Drawing.Point(338, 9)
        Me.TextBox_StammTitel.Name = "TextBox_StammTitel"
        Me.TextBox_StammTitel.ReadOnly = True
        Me.TextBox_StammTitel.Size = New System.Drawing.Size(140, 22)
        Me.TextBox_StammTitel.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 20)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Vorname:"
        '
        'TextBox_StammVorname
        '
        Me.TextBox_StammVorname.Location = New System.Drawing.Point(98, 37)
        Me.TextBox_StammVorname.Name = "TextBox_StammVorname"
        Me.TextBox_StammVorname.ReadOnly = True
        Me.TextBox_StammVorname.Size = New System.Drawing.Size(130, 22)
        Me.TextBox_StammVorname.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(240, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 20)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Name:"
        '
        'TextBox_StammName
        '
        Me.TextBox_StammName.Location = New System.Drawing.Point(338, 37)
        Me.TextBox_StammName.Name = "TextBox_StammName"
        Me.TextBox_StammName.ReadOnly = True
        Me.TextBox_StammName.Size = New System.Drawing.Size(140, 22)
        Me.TextBox_StammName.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 20)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Geboren:"
        '
        'TextBox_StammGeboren
        '
        Me.TextBox_StammGeboren.Location = New System.Drawing.Point(98, 65)
        Me.TextBox_StammGeboren.Name = "TextBox_StammGeboren"
        Me.TextBox_StammGeboren.ReadOnly = True
        Me.TextBox_StammGeboren.Size = New System.Drawing.Size(130, 22)
        Me.TextBox_StammGeboren.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(240, 68)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 20)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Straße:"
        '
        'TextBox_StammStrasse
        '
        Me.TextBox_StammStrasse.Location = New System.Drawing.Point(338, 65)
        Me.TextBox_StammStrasse.Name = "TextBox_StammStrasse"
        Me.TextBox_StammStrasse.ReadOnly = True
        Me.TextBox_StammStrasse.Size = New System.Drawing.Size(140, 22)
        Me.TextBox_StammStrasse.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 20)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Land:"
        '
        'TextBox_StammLand
        '
        Me.TextBox_StammLand.Location = New System.Drawing.Point(98, 93)
        Me.TextBox_StammLand.Name = "TextBox_StammLand"
        Me.TextBox_StammLand.ReadOnly = True
        Me.TextBox_StammLand.Size = New System.Drawing.Size(130, 22)
        Me.TextBox_StammLand.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(240, 96)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 20)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "PLZ:"
        '
        'TextBox_StammPLZ
        '
        Me.TextBox_StammPLZ.Location = New System.Drawing.Point(338, 93)
        Me.TextBox_StammPLZ.Name = "TextBox_StammPLZ"
        Me.TextBox_StammPLZ.ReadOnly = True
        Me.TextBox_StammPLZ.Size = New System.Drawing.Size(140, 22)
        Me.TextBox_StammPLZ.TabIndex = 15
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 124)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 20)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Ort:"
        '
        'TextBox_StammOrt
        '
        Me.TextBox_StammOrt.Location = New System.Drawing.Point(98, 121)
        Me.TextBox_StammOrt.Name = "TextBox_StammOrt"
        Me.TextBox_StammOrt.ReadOnly = True
        Me.TextBox_StammOrt.Size = New System.Drawing.Size(380, 22)
        Me.TextBox_StammOrt.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 164)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 20)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Tel. privat:"
        '
        'TextBox_StammTelP
        '
        Me.TextBox_StammTelP.Location = New System.Drawing.Point(98, 161)
        Me.TextBox_StammTelP.Name = "TextBox_StammTelP"
        Me.TextBox_StammTelP.Size = New System.Drawing.Size(130, 22)
        Me.TextBox_StammTelP.TabIndex = 19
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(240, 164)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 20)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Tel. geschäftl.:"
        '
        'TextBox_StammTelG
        '
        Me.TextBox_StammTelG.Location = New System.Drawing.Point(338, 161)
        Me.TextBox_StammTelG.Name = "TextBox_StammTelG"
        Me.TextBox_StammTelG.Size = New System.Drawing.Size(140, 22)
        Me.TextBox_StammTelG.TabIndex = 21
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(6, 192)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 20)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Tel. mobil:"
        '
        'TextBox_StammTelM
        '
        Me.TextBox_StammTelM.Location = New System.Drawing.Point(98, 189)
        Me.TextBox_StammTelM.Name = "TextBox_StammTelM"
        Me.TextBox_StammTelM.Size = New System.Drawing.Size(130, 22)
        Me.TextBox_StammTelM.TabIndex = 23
        '
        'Button_StammSpeichern
        '
        Me.Button_StammSpeichern.Enabled = False
        Me.Button_StammSpeichern.Location = New System.Drawing.Point(98, 226)
        Me.Button_StammSpeichern.Name = "Button_StammSpeichern"
        Me.Button_StammSpeichern.Size = New System.Drawing.Size(100, 28)
        Me.Button_StammSpeichern.TabIndex = 24
        Me.Button_StammSpeichern.Text = "Speichern"
        Me.Button_StammSpeichern.UseVisualStyleBackColor = True
        '
        'Button_StammAbbruch
        '
        Me.Button_StammAbbruch.Enabled = False
        Me.Button_StammAbbruch.Location = New System.Drawing.Point(204, 226)
        Me.Button_StammAbbruch.Name = "Button_StammAbbruch"
        Me.Button_StammAbbruch.Size = New System.Drawing.Size(100, 28)
        Me.Button_StammAbbruch.TabIndex = 25
        Me.Button_StammAbbruch.Text = "Abbruch"
        Me.Button_StammAbbruch.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.CheckBox_AkutPat)
        Me.TabPage4.Controls.Add(Me.Label20)
        Me.TabPage4.Controls.Add(Me.DateTimePicker_AkutVon)
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.DateTimePicker_AkutBis)
        Me.TabPage4.Controls.Add(Me.Label18)
        Me.TabPage4.Controls.Add(Me.TextBox_AkutBehandler)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Controls.Add(Me.TextBox_AkutTermin1)
        Me.TabPage4.Controls.Add(Me.Label16)
        Me.TabPage4.Controls.Add(Me.TextBox_AkutTermin2)
        Me.TabPage4.Controls.Add(Me.Button_AkutSpeichern)
        Me.TabPage4.Controls.Add(Me.Button_AkutAbbruch)
        Me.TabPage4.Enabled = False
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(486, 386)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Akut"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'CheckBox_AkutPat
        '
        Me.CheckBox_AkutPat.Location = New System.Drawing.Point(8, 10)
        Me.CheckBox_AkutPat.Name = "CheckBox_AkutPat"
        Me.CheckBox_AkutPat.Size = New System.Drawing.Size(200, 22)
        Me.CheckBox_AkutPat.TabIndex = 0
        Me.CheckBox_AkutPat.Text = "Akutpatient"
        Me.CheckBox_AkutPat.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(6, 43)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(90, 20)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "akut von:"
        '
        'DateTimePicker_AkutVon
        '
        Me.DateTimePicker_AkutVon.Enabled = False
        Me.DateTimePicker_AkutVon.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker_AkutVon.Location = New System.Drawing.Point(98, 40)
        Me.DateTimePicker_AkutVon.Name = "DateTimePicker_AkutVon"
        Me.DateTimePicker_AkutVon.ShowCheckBox = True
        Me.DateTimePicker_AkutVon.Size = New System.Drawing.Size(150, 22)
        Me.DateTimePicker_AkutVon.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(6, 71)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(90, 20)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "akut bis:"
        '
        'DateTimePicker_AkutBis
        '
        Me.DateTimePicker_AkutBis.Enabled = False
        Me.DateTimePicker_AkutBis.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker_AkutBis.Location = New System.Drawing.Point(98, 68)
        Me.DateTimePicker_AkutBis.Name = "DateTimePicker_AkutBis"
        Me.DateTimePicker_AkutBis.ShowCheckBox = True
        Me.DateTimePicker_AkutBis.Size = New System.Drawing.Size(150, 22)
        Me.DateTimePicker_AkutBis.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(6, 99)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 20)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Behandler:"
        '
        'TextBox_AkutBehandler
        '
        Me.TextBox_AkutBehandler.Enabled = False
        Me.TextBox_AkutBehandler.Location = New System.Drawing.Point(98, 96)
        Me.TextBox_AkutBehandler.Name = "TextBox_AkutBehandler"
        Me.TextBox_AkutBehandler.Size = New System.Drawing.Size(200, 22)
        Me.TextBox_AkutBehandler.TabIndex = 6
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(6, 127)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 20)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Termine (1):"
        '
        'TextBox_AkutTermin1
        '
        Me.TextBox_AkutTermin1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_AkutTermin1.Enabled = False
        Me.TextBox_AkutTermin1.Location = New System.Drawing.Point(98, 124)
        Me.TextBox_AkutTermin1.Name = "TextBox_AkutTermin1"
        Me.TextBox_AkutTermin1.Size = New System.Drawing.Size(380, 22)
        Me.TextBox_AkutTermin1.TabIndex = 8
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(6, 155)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 20)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "Termine (2):"
        '
        'TextBox_AkutTermin2
        '
        Me.TextBox_AkutTermin2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_AkutTermin2.Enabled = False
        Me.TextBox_AkutTermin2.Location = New System.Drawing.Point(98, 152)
        Me.TextBox_AkutTermin2.Name = "TextBox_AkutTermin2"
        Me.TextBox_AkutTermin2.Size = New System.Drawing.Size(380, 22)
        Me.TextBox_AkutTermin2.TabIndex = 10
        '
        'Button_AkutSpeichern
        '
        Me.Button_AkutSpeichern.Enabled = False
        Me.Button_AkutSpeichern.Location = New System.Drawing.Point(98, 190)
        Me.Button_AkutSpeichern.Name = "Button_AkutSpeichern"
        Me.Button_AkutSpeichern.Size = New System.Drawing.Size(100, 28)
        Me.Button_AkutSpeichern.TabIndex = 11
        Me.Button_AkutSpeichern.Text = "Speichern"
        Me.Button_AkutSpeichern.UseVisualStyleBackColor = True
        '
        'Button_AkutAbbruch
        '
        Me.Button_AkutAbbruch.Enabled = False
        Me.Button_AkutAbbruch.Location = New System.Drawing.Point(204, 190)
        Me.Button_AkutAbbruch.Name = "Button_AkutAbbruch"
        Me.Button_AkutAbbruch.Size = New System.Drawing.Size(100, 28)
        Me.Button_AkutAbbruch.TabIndex = 12
        Me.Button_AkutAbbruch.Text = "Abbruch"
        Me.Button_AkutAbbruch.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TerminStart_Behandler)
        Me.GroupBox2.Controls.Add(Me.TerminStart_BehandlerIndex)
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 150)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(696, 316)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Terminvorschläge (markierter Tag im Kalenderblatt)"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Behandler:"
        '
        'TerminStart_Behandler
        '
        Me.TerminStart_Behandler.Location = New System.Drawing.Point(90, 21)
        Me.TerminStart_Behandler.Name = "TerminStart_Behandler"
        Me.TerminStart_Behandler.ReadOnly = True
        Me.TerminStart_Behandler.Size = New System.Drawing.Size(160, 22)
        Me.TerminStart_Behandler.TabIndex = 1
        Me.TerminStart_Behandler.TabStop = False
        '
        'TerminStart_BehandlerIndex
        '
        Me.TerminStart_BehandlerIndex.Location = New System.Drawing.Point(256, 21)
        Me.TerminStart_BehandlerIndex.Name = "TerminStart_BehandlerIndex"
        Me.TerminStart_BehandlerIndex.ReadOnly = True
        Me.TerminStart_BehandlerIndex.Size = New System.Drawing.Size(40, 22)
        Me.TerminStart_BehandlerIndex.TabIndex = 2
        Me.TerminStart_BehandlerIndex.TabStop = False
        Me.TerminStart_BehandlerIndex.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.ColumnHeadersHeight = 44
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Termin_Anfuegend, Me.Vormerken_Anfuegend, Me.Termin_Auffuelend, Me.Vormerken_Abschliessend, Me.Zeitfenster})
        Me.DataGridView1.Location = New System.Drawing.Point(8, 50)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 130
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(680, 258)
        Me.DataGridView1.TabIndex = 3
        '
        'Termin_Anfuegend
        '
        Me.Termin_Anfuegend.HeaderText = "anfügend"
        Me.Termin_Anfuegend.Name = "Termin_Anfuegend"
        Me.Termin_Anfuegend.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Termin_Anfuegend.ToolTipText = "Beginn, vom Anfang des freien Zeitblocks gezählt (HH:mm, änderbar)"
        Me.Termin_Anfuegend.Width = 80
        '
        'Vormerken_Anfuegend
        '
        Me.Vormerken_Anfuegend.HeaderText = ""
        Me.Vormerken_Anfuegend.Name = "Vormerken_Anfuegend"
        Me.Vormerken_Anfuegend.ReadOnly = True
        Me.Vormerken_Anfuegend.ToolTipText = "Termin vormerken"
        Me.Vormerken_Anfuegend.Width = 32
        '
        'Termin_Auffuelend
        '
        Me.Termin_Auffuelend.HeaderText = "auffüllend"
        Me.Termin_Auffuelend.Name = "Termin_Auffuelend"
        Me.Termin_Auffuelend.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Termin_Auffuelend.ToolTipText = "Beginn, vom Ende des freien Zeitblocks zurück gezählt (HH:mm, änderbar)"
        Me.Termin_Auffuelend.Width = 80
        '
        'Vormerken_Abschliessend
        '
        Me.Vormerken_Abschliessend.HeaderText = ""
        Me.Vormerken_Abschliessend.Name = "Vormerken_Abschliessend"
        Me.Vormerken_Abschliessend.ReadOnly = True
        Me.Vormerken_Abschliessend.ToolTipText = "Termin vormerken"
        Me.Vormerken_Abschliessend.Width = 32
        '
        'Zeitfenster
        '
        Me.Zeitfenster.HeaderText = "Zeitfenster"
        Me.Zeitfenster.Name = "Zeitfenster"
        Me.Zeitfenster.ReadOnly = True
        Me.Zeitfenster.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zeitfenster.ToolTipText = "Mögliche Beginnzeiten im freien Zeitblock"
        Me.Zeitfenster.Width = 120
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.ListView1)
        Me.GroupBox7.Controls.Add(Me.Button_Loeschen)
        Me.GroupBox7.Controls.Add(Me.ButtonListeLoeschen)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox7.Location = New System.Drawing.Point(0, 466)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(696, 250)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Vormerkliste"
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chSortierung, Me.chNr, Me.chDatum, Me.chZeit, Me.chBehandler, Me.chStatus, Me.chBehandlerIndex, Me.chAnDauer, Me.chAbDauer, Me.chTdauer, Me.chXXBehandler, Me.chName, Me.chRezeptcode, Me.chRezeptdatum, Me.chRezeptDringend})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(8, 20)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(680, 188)
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'chSortierung (Sortierschlüssel "yyyy-MM-dd HH:mm", ausgeblendet)
        '
        Me.chSortierung.Text = "Sortierung"
        Me.chSortierung.Width = 0
        '
        'chNr
        '
        Me.chNr.Text = "Nr"
        Me.chNr.Width = 36
        '
        'chDatum
        '
        Me.chDatum.Text = "Datum"
        Me.chDatum.Width = 115
        '
        'chZeit
        '
        Me.chZeit.Text = "Zeit"
        Me.chZeit.Width = 50
        '
        'chBehandler
        '
        Me.chBehandler.Text = "Behandler"
        Me.chBehandler.Width = 90
        '
        'chStatus
        '
        Me.chStatus.Text = "Status"
        Me.chStatus.Width = 80
        '
        'chBehandlerIndex (ausgeblendet)
        '
        Me.chBehandlerIndex.Text = "Behandlerindex"
        Me.chBehandlerIndex.Width = 0
        '
        'chAnDauer
        '
        Me.chAnDauer.Text = "Anfahrt"
        Me.chAnDauer.Width = 55
        '
        'chAbDauer
        '
        Me.chAbDauer.Text = "Abfahrt"
        Me.chAbDauer.Width = 55
        '
        'chTdauer
        '
        Me.chTdauer.Text = "Dauer"
        Me.chTdauer.Width = 50
        '
        'chXXBehandler (Behandlernummer, ausgeblendet)
        '
        Me.chXXBehandler.Text = "Behandlernummer"
        Me.chXXBehandler.Width = 0
        '
        'chName
        '
        Me.chName.Text = "Name"
        Me.chName.Width = 160
        '
        'chRezeptcode
        '
        Me.chRezeptcode.Text = "Rezept"
        Me.chRezeptcode.Width = 120
        '
        'chRezeptdatum
        '
        Me.chRezeptdatum.Text = "Rezeptdatum"
        Me.chRezeptdatum.Width = 90
        '
        'chRezeptDringend
        '
        Me.chRezeptDringend.Text = "dringend"
        Me.chRezeptDringend.Width = 65
        '
        'Button_Loeschen
        '
        Me.Button_Loeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_Loeschen.Location = New System.Drawing.Point(8, 214)
        Me.Button_Loeschen.Name = "Button_Loeschen"
        Me.Button_Loeschen.Size = New System.Drawing.Size(170, 28)
        Me.Button_Loeschen.TabIndex = 1
        Me.Button_Loeschen.Text = "Markierte löschen"
        Me.Button_Loeschen.UseVisualStyleBackColor = True
        '
        'ButtonListeLoeschen
        '
        Me.ButtonListeLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonListeLoeschen.Location = New System.Drawing.Point(184, 214)
        Me.ButtonListeLoeschen.Name = "ButtonListeLoeschen"
        Me.ButtonListeLoeschen.Size = New System.Drawing.Size(140, 28)
        Me.ButtonListeLoeschen.TabIndex = 2
        Me.ButtonListeLoeschen.Text = "Liste leeren"
        Me.ButtonListeLoeschen.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button_Buchen)
        Me.Panel1.Controls.Add(Me.Button_BestandZuweisen)
        Me.Panel1.Controls.Add(Me.Button_Terminzettel)
        Me.Panel1.Controls.Add(Me.Button_InfoEinAus)
        Me.Panel1.Controls.Add(Me.Button5_Ende)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 716)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(696, 44)
        Me.Panel1.TabIndex = 3
        '
        'Button_Buchen
        '
        Me.Button_Buchen.Location = New System.Drawing.Point(8, 8)
        Me.Button_Buchen.Name = "Button_Buchen"
        Me.Button_Buchen.Size = New System.Drawing.Size(130, 28)
        Me.Button_Buchen.TabIndex = 0
        Me.Button_Buchen.Text = "Buchen"
        Me.ToolTip1.SetToolTip(Me.Button_Buchen, "Alle offenen Termine der Vormerkliste in den Kalender eintragen")
        Me.Button_Buchen.UseVisualStyleBackColor = True
        '
        'Button_BestandZuweisen
        '
        Me.Button_BestandZuweisen.Location = New System.Drawing.Point(144, 8)
        Me.Button_BestandZuweisen.Name = "Button_BestandZuweisen"
        Me.Button_BestandZuweisen.Size = New System.Drawing.Size(150, 28)
        Me.Button_BestandZuweisen.TabIndex = 1
        Me.Button_BestandZuweisen.Text = "Bestand zuweisen"
        Me.ToolTip1.SetToolTip(Me.Button_BestandZuweisen, "Die gelisteten Termine einem anderen Patienten / Rezept zuweisen")
        Me.Button_BestandZuweisen.UseVisualStyleBackColor = True
        Me.Button_BestandZuweisen.Visible = False
        '
        'Button_Terminzettel
        '
        Me.Button_Terminzettel.Location = New System.Drawing.Point(300, 8)
        Me.Button_Terminzettel.Name = "Button_Terminzettel"
        Me.Button_Terminzettel.Size = New System.Drawing.Size(120, 28)
        Me.Button_Terminzettel.TabIndex = 2
        Me.Button_Terminzettel.Text = "Terminzettel"
        Me.ToolTip1.SetToolTip(Me.Button_Terminzettel, "Terminzettel der Vormerkliste anzeigen / drucken")
        Me.Button_Terminzettel.UseVisualStyleBackColor = True
        '
        'Button_InfoEinAus
        '
        Me.Button_InfoEinAus.Location = New System.Drawing.Point(426, 8)
        Me.Button_InfoEinAus.Name = "Button_InfoEinAus"
        Me.Button_InfoEinAus.Size = New System.Drawing.Size(110, 28)
        Me.Button_InfoEinAus.TabIndex = 3
        Me.Button_InfoEinAus.Text = "Info ein/aus"
        Me.ToolTip1.SetToolTip(Me.Button_InfoEinAus, "Verfügbarkeit und Patientendaten ein- / ausblenden")
        Me.Button_InfoEinAus.UseVisualStyleBackColor = True
        '
        'Button5_Ende
        '
        Me.Button5_Ende.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5_Ende.Location = New System.Drawing.Point(566, 8)
        Me.Button5_Ende.Name = "Button5_Ende"
        Me.Button5_Ende.Size = New System.Drawing.Size(120, 28)
        Me.Button5_Ende.TabIndex = 4
        Me.Button5_Ende.Text = "Schließen"
        Me.Button5_Ende.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Editierpanel_T_Neu)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Editierpanel_N_Neu)
        Me.GroupBox1.Controls.Add(Me.ButtonNamenSuchen)
        Me.GroupBox1.Controls.Add(Me.Button_NameGruppe)
        Me.GroupBox1.Controls.Add(Me.Button_NameAusKalenderblatt)
        Me.GroupBox1.Controls.Add(Me.Button_Fristencheck)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown_TD)
        Me.GroupBox1.Controls.Add(Me.CheckBox_Anfahrt)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown_AnfahrtDauer)
        Me.GroupBox1.Controls.Add(Me.CheckBox_Abfahrt)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown_AbfahrtDauer)
        Me.GroupBox1.Controls.Add(Me.lbl_Merk_Rezeptcode)
        Me.GroupBox1.Controls.Add(Me.lbl_Merk_Dauer)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(696, 150)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Termindaten"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'Editierpanel_T_Neu
        '
        Me.Editierpanel_T_Neu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Editierpanel_T_Neu.Location = New System.Drawing.Point(100, 23)
        Me.Editierpanel_T_Neu.Name = "Editierpanel_T_Neu"
        Me.Editierpanel_T_Neu.Size = New System.Drawing.Size(330, 22)
        Me.Editierpanel_T_Neu.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Editierpanel_T_Neu, "Name\Patientennummer")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Rezept:"
        '
        'Editierpanel_N_Neu
        '
        Me.Editierpanel_N_Neu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Editierpanel_N_Neu.Location = New System.Drawing.Point(100, 53)
        Me.Editierpanel_N_Neu.Name = "Editierpanel_N_Neu"
        Me.Editierpanel_N_Neu.Size = New System.Drawing.Size(330, 22)
        Me.Editierpanel_N_Neu.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Editierpanel_N_Neu, "Rezeptnummer\Vorgangsstatus")
        '
        'ButtonNamenSuchen
        '
        Me.ButtonNamenSuchen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNamenSuchen.Location = New System.Drawing.Point(440, 21)
        Me.ButtonNamenSuchen.Name = "ButtonNamenSuchen"
        Me.ButtonNamenSuchen.Size = New System.Drawing.Size(120, 26)
        Me.ButtonNamenSuchen.TabIndex = 4
        Me.ButtonNamenSuchen.Text = "Namen suchen"
        Me.ButtonNamenSuchen.UseVisualStyleBackColor = True
        '
        'Button_NameGruppe
        '
        Me.Button_NameGruppe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_NameGruppe.Location = New System.Drawing.Point(566, 21)
        Me.Button_NameGruppe.Name = "Button_NameGruppe"
        Me.Button_NameGruppe.Size = New System.Drawing.Size(120, 26)
        Me.Button_NameGruppe.TabIndex = 5
        Me.Button_NameGruppe.Text = "Gruppe"
        Me.ToolTip1.SetToolTip(Me.Button_NameGruppe, "Vorschläge als Gruppentermin buchen")
        Me.Button_NameGruppe.UseVisualStyleBackColor = True
        '
        'Button_NameAusKalenderblatt
        '
        Me.Button_NameAusKalenderblatt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_NameAusKalenderblatt.Location = New System.Drawing.Point(440, 51)
        Me.Button_NameAusKalenderblatt.Name = "Button_NameAusKalenderblatt"
        Me.Button_NameAusKalenderblatt.Size = New System.Drawing.Size(120, 26)
        Me.Button_NameAusKalenderblatt.TabIndex = 6
        Me.Button_NameAusKalenderblatt.Text = "aus Kalenderblatt"
        Me.ToolTip1.SetToolTip(Me.Button_NameAusKalenderblatt, "Name, Rezept und Dauer aus dem Editierfeld des Kalenderblatts übernehmen")
        Me.Button_NameAusKalenderblatt.UseVisualStyleBackColor = True
        '
        'Button_Fristencheck
        '
        Me.Button_Fristencheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Fristencheck.Location = New System.Drawing.Point(566, 51)
        Me.Button_Fristencheck.Name = "Button_Fristencheck"
        Me.Button_Fristencheck.Size = New System.Drawing.Size(120, 26)
        Me.Button_Fristencheck.TabIndex = 7
        Me.Button_Fristencheck.Text = "Fristencheck"
        Me.ToolTip1.SetToolTip(Me.Button_Fristencheck, "Fristen der Vormerkliste gegen das Rezeptdatum prüfen")
        Me.Button_Fristencheck.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 88)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(90, 20)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "Dauer (Min.):"
        '
        'NumericUpDown_TD
        '
        Me.NumericUpDown_TD.Location = New System.Drawing.Point(100, 85)
        Me.NumericUpDown_TD.Maximum = New Decimal(New Integer() {960, 0, 0, 0})
        Me.NumericUpDown_TD.Name = "NumericUpDown_TD"
        Me.NumericUpDown_TD.Size = New System.Drawing.Size(60, 22)
        Me.NumericUpDown_TD.TabIndex = 9
        Me.NumericUpDown_TD.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'CheckBox_Anfahrt
        '
        Me.CheckBox_Anfahrt.Location = New System.Drawing.Point(180, 86)
        Me.CheckBox_Anfahrt.Name = "CheckBox_Anfahrt"
        Me.CheckBox_Anfahrt.Size = New System.Drawing.Size(118, 22)
        Me.CheckBox_Anfahrt.TabIndex = 10
        Me.CheckBox_Anfahrt.Text = "Anfahrt (Min.):"
        Me.CheckBox_Anfahrt.UseVisualStyleBackColor = True
        '
        'NumericUpDown_AnfahrtDauer
        '
        Me.NumericUpDown_AnfahrtDauer.Location = New System.Drawing.Point(300, 85)
        Me.NumericUpDown_AnfahrtDauer.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.NumericUpDown_AnfahrtDauer.Name = "NumericUpDown_AnfahrtDauer"
        Me.NumericUpDown_AnfahrtDauer.Size = New System.Drawing.Size(60, 22)
        Me.NumericUpDown_AnfahrtDauer.TabIndex = 11
        '
        'CheckBox_Abfahrt
        '
        Me.CheckBox_Abfahrt.Location = New System.Drawing.Point(380, 86)
        Me.CheckBox_Abfahrt.Name = "CheckBox_Abfahrt"
        Me.CheckBox_Abfahrt.Size = New System.Drawing.Size(118, 22)
        Me.CheckBox_Abfahrt.TabIndex = 12
        Me.CheckBox_Abfahrt.Text = "Abfahrt (Min.):"
        Me.CheckBox_Abfahrt.UseVisualStyleBackColor = True
        '
        'NumericUpDown_AbfahrtDauer
        '
        Me.NumericUpDown_AbfahrtDauer.Location = New System.Drawing.Point(500, 85)
        Me.NumericUpDown_AbfahrtDauer.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.NumericUpDown_AbfahrtDauer.Name = "NumericUpDown_AbfahrtDauer"
        Me.NumericUpDown_AbfahrtDauer.Size = New System.Drawing.Size(60, 22)
        Me.NumericUpDown_AbfahrtDauer.TabIndex = 13
        '
        'lbl_Merk_Rezeptcode
        '
        Me.lbl_Merk_Rezeptcode.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_Merk_Rezeptcode.Location = New System.Drawing.Point(8, 118)
        Me.lbl_Merk_Rezeptcode.Name = "lbl_Merk_Rezeptcode"
        Me.lbl_Merk_Rezeptcode.Size = New System.Drawing.Size(330, 20)
        Me.lbl_Merk_Rezeptcode.TabIndex = 14
        Me.lbl_Merk_Rezeptcode.Text = "Name\Patientennummer,  Rezeptnummer\Status"
        '
        'lbl_Merk_Dauer
        '
        Me.lbl_Merk_Dauer.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_Merk_Dauer.Location = New System.Drawing.Point(344, 118)
        Me.lbl_Merk_Dauer.Name = "lbl_Merk_Dauer"
        Me.lbl_Merk_Dauer.Size = New System.Drawing.Size(344, 20)
        Me.lbl_Merk_Dauer.TabIndex = 15
        Me.lbl_Merk_Dauer.Text = "Dauer: rot = kürzer, grün = länger als verordnet"
        '
        'Terminfolge
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1200, 760)
        Me.Controls.Add(Me.SplitContainer1)
        Me.MinimumSize = New System.Drawing.Size(660, 560)
        Me.Name = "Terminfolge"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Terminfolge"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ContextMenuStrip_VerfuegbareZeiten.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDown_TD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_AnfahrtDauer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_AbfahrtDauer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
