Partial Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_BehandlerTag))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenu_TerminKopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu_TerminVerschieben = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenu_Zusammenfassen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu_verfuegbareTermineZusammenfassen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu_ZusammenfassenSpalte = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu_ZusammenfassenWoche = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenu_TerminDauertermin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenu_TerminAusschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu_TerminFreizeit = New System.Windows.Forms.ToolStripMenuItem()
        Me.GesamtenTagLöschenWirdFreizeitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.NachObenSchiebenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NachUntenSchiebentauschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_Fruehtermin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TerminBestätigenBehandlungDurchgeführtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_BehandeltDialog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_BehandlungDirekt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TerminlisteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PatientenIDAnTheraPiSendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TerminstammdatenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.columnKalender = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.T = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.N = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenu2_TerminEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu2_Abbrechen = New System.Windows.Forms.ToolStripMenuItem()
        Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu.SuspendLayout()
        Me.ContextMenu2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Column1
        '
        Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Column1.HeaderText = "Frühtermin über ContextMenü"
        Column1.Name = "Column1"
        Column1.ReadOnly = True
        Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.AppWorkspace
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeight = 4
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Column1})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.ShowEditingIcon = False
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(20, 400)
        Me.DataGridView1.TabIndex = 1
        Me.DataGridView1.TabStop = False
        '
        'ContextMenu
        '
        Me.ContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenu_TerminKopieren, Me.ContextMenu_TerminVerschieben, Me.ToolStripSeparator1, Me.ContextMenu_Zusammenfassen, Me.ContextMenu_verfuegbareTermineZusammenfassen, Me.ToolStripSeparator13, Me.ContextMenu_TerminDauertermin, Me.ToolStripSeparator3, Me.ContextMenu_TerminAusschneiden, Me.ContextMenu_TerminFreizeit, Me.GesamtenTagLöschenWirdFreizeitToolStripMenuItem, Me.ToolStripSeparator5, Me.NachObenSchiebenToolStripMenuItem, Me.NachUntenSchiebentauschenToolStripMenuItem, Me.ToolStripSeparator2, Me.ToolStripMenuItem_Fruehtermin, Me.ToolStripSeparator7, Me.TerminBestätigenBehandlungDurchgeführtToolStripMenuItem, Me.ToolStripSeparator4, Me.TerminlisteToolStripMenuItem, Me.PatientenIDAnTheraPiSendenToolStripMenuItem, Me.ToolStripSeparator6, Me.TerminstammdatenToolStripMenuItem})
        Me.ContextMenu.Name = "ContextMenu"
        Me.ContextMenu.Size = New System.Drawing.Size(424, 412)
        Me.ContextMenu.Text = "Termin"
        '
        'ContextMenu_TerminKopieren
        '
        Me.ContextMenu_TerminKopieren.Image = Global.Wochenplan.My.Resources.Resources.MaterialLight_PlusCircle_gruen
        Me.ContextMenu_TerminKopieren.Name = "ContextMenu_TerminKopieren"
        Me.ContextMenu_TerminKopieren.ShortcutKeyDisplayString = ""
        Me.ContextMenu_TerminKopieren.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ContextMenu_TerminKopieren.Size = New System.Drawing.Size(423, 24)
        Me.ContextMenu_TerminKopieren.Text = "Termin(e) Kopieren"
        Me.ContextMenu_TerminKopieren.ToolTipText = "Die Terminauswahl wird kopiert und kann anschließend an einem anderen Tag eingefü" &
    "gt werden."
        '
        'ContextMenu_TerminVerschieben
        '
        Me.ContextMenu_TerminVerschieben.Image = Global.Wochenplan.My.Resources.Resources.MaterialLight_ContentCut_16
        Me.ContextMenu_TerminVerschieben.Name = "ContextMenu_TerminVerschieben"
        Me.ContextMenu_TerminVerschieben.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ContextMenu_TerminVerschieben.Size = New System.Drawing.Size(423, 24)
        Me.ContextMenu_TerminVerschieben.Text = "Termin(e) verschieben (ausschneiden)"
        Me.ContextMenu_TerminVerschieben.ToolTipText = resources.GetString("ContextMenu_TerminVerschieben.ToolTipText")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(420, 6)
        '
        'ContextMenu_Zusammenfassen
        '
        Me.ContextMenu_Zusammenfassen.Image = Global.Wochenplan.My.Resources.Resources.RemixIcon_MergeCellsVertical
        Me.ContextMenu_Zusammenfassen.Name = "ContextMenu_Zusammenfassen"
        Me.ContextMenu_Zusammenfassen.Size = New System.Drawing.Size(423, 24)
        Me.ContextMenu_Zusammenfassen.Text = "Termine zusammenfassen"
        '
        'ContextMenu_verfuegbareTermineZusammenfassen
        '
        Me.ContextMenu_verfuegbareTermineZusammenfassen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenu_ZusammenfassenSpalte, Me.ContextMenu_ZusammenfassenWoche})
        Me.ContextMenu_verfuegbareTermineZusammenfassen.Name = "ContextMenu_verfuegbareTermineZusammenfassen"
        Me.ContextMenu_verfuegbareTermineZusammenfassen.Size = New System.Drawing.Size(423, 24)
        Me.ContextMenu_verfuegbareTermineZusammenfassen.Text = "verfügbare Termine Zusammenfassen"
        '
        'ContextMenu_ZusammenfassenSpalte
        '
        Me.ContextMenu_ZusammenfassenSpalte.Name = "ContextMenu_ZusammenfassenSpalte"
        Me.ContextMenu_ZusammenfassenSpalte.Size = New System.Drawing.Size(248, 24)
        Me.ContextMenu_ZusammenfassenSpalte.Text = "aktuelle Terminspalte"
        '
        'ContextMenu_ZusammenfassenWoche
        '
        Me.ContextMenu_ZusammenfassenWoche.Name = "ContextMenu_ZusammenfassenWoche"
        Me.ContextMenu_ZusammenfassenWoche.Size = New System.Drawing.Size(248, 24)
        Me.ContextMenu_ZusammenfassenWoche.Text = "gesamte sichtbare Woche"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(420, 6)
        Me.ToolStripSeparator13.Visible = False
        '
        'ContextMenu_TerminDauertermin
        '
        Me.ContextMenu_TerminDauertermin.Enabled = False
        Me.ContextMenu_TerminDauertermin.Name = "ContextMenu_TerminDauertermin"
        Me.ContextMenu_TerminDauertermin.Size = New System.Drawing.Size(423, 24)
        Me.ContextMenu_TerminDauertermin.Text = "Termin als Dauertermin festlegen"
        Me.ContextMenu_TerminDauertermin.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(420, 6)
        '
        'ContextMenu_TerminAusschneiden
        '
        Me.ContextMenu_TerminAusschneiden.Image = Global.Wochenplan.My.Resources.Resources.MaterialLight_Cancel_rot
        Me.ContextMenu_TerminAusschneiden.Name = "ContextMenu_TerminAusschneiden"
        Me.ContextMenu_TerminAusschneiden.ShortcutKeyDisplayString = "F8"
        Me.ContextMenu_TerminAusschneiden.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.ContextMenu_TerminAusschneiden.Size = New System.Drawing.Size(423, 24)
        Me.ContextMenu_TerminAusschneiden.Text = "Termin ausschneiden, wird verfügbar"
        Me.ContextMenu_TerminAusschneiden.ToolTipText = "Der Termin wird entfernt und als 'verfügbar' gekennzeichnet. Eine Kopie wird in d" &
    "er Merkliste gespeichert."
        '
        'ContextMenu_TerminFreizeit
        '
        Me.ContextMenu_TerminFreizeit.Image = Global.Wochenplan.My.Resources.Resources.MaterialLight_Delete
        Me.ContextMenu_TerminFreizeit.Name = "ContextMenu_TerminFreizeit"
        Me.ContextMenu_TerminFreizeit.ShortcutKeyDisplayString = "F9"
        Me.ContextMenu_TerminFreizeit.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.ContextMenu_TerminFreizeit.Size = New System.Drawing.Size(423, 24)
        Me.ContextMenu_TerminFreizeit.Text = "Termin löschen, wird Freizeit"
        Me.ContextMenu_TerminFreizeit.ToolTipText = "Der Termin wird gelöscht und als '@FREI' makiert (Freizeit)."
        '
        'GesamtenTagLöschenWirdFreizeitToolStripMenuItem
        '
        Me.GesamtenTagLöschenWirdFreizeitToolStripMenuItem.Image = Global.Wochenplan.My.Resources.Resources.MaterialLight_Delete
        Me.GesamtenTagLöschenWirdFreizeitToolStripMenuItem.Name = "GesamtenTagLöschenWirdFreizeitToolStripMenuItem"
        Me.GesamtenTagLöschenWirdFreizeitToolStripMenuItem.ShortcutKeyDisplayString = "Alt+Umsch.+F7"
        Me.GesamtenTagLöschenWirdFreizeitToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.GesamtenTagLöschenWirdFreizeitToolStripMenuItem.Size = New System.Drawing.Size(423, 24)
        Me.GesamtenTagLöschenWirdFreizeitToolStripMenuItem.Text = "Gesamten Tag löschen, wird Freizeit"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(420, 6)
        '
        'NachObenSchiebenToolStripMenuItem
        '
        Me.NachObenSchiebenToolStripMenuItem.Image = Global.Wochenplan.My.Resources.Resources.MaterialLight_ArrowUp
        Me.NachObenSchiebenToolStripMenuItem.Name = "NachObenSchiebenToolStripMenuItem"
        Me.NachObenSchiebenToolStripMenuItem.ShowShortcutKeys = False
        Me.NachObenSchiebenToolStripMenuItem.Size = New System.Drawing.Size(423, 24)
        Me.NachObenSchiebenToolStripMenuItem.Text = "nach Oben schieben / tauschen"
        Me.NachObenSchiebenToolStripMenuItem.ToolTipText = "Der Termin wird nach Oben verschoben bzw. mit diesem getauscht."
        '
        'NachUntenSchiebentauschenToolStripMenuItem
        '
        Me.NachUntenSchiebentauschenToolStripMenuItem.Image = Global.Wochenplan.My.Resources.Resources.MaterialLight_ArrowDown
        Me.NachUntenSchiebentauschenToolStripMenuItem.Name = "NachUntenSchiebentauschenToolStripMenuItem"
        Me.NachUntenSchiebentauschenToolStripMenuItem.ShowShortcutKeys = False
        Me.NachUntenSchiebentauschenToolStripMenuItem.Size = New System.Drawing.Size(423, 24)
        Me.NachUntenSchiebentauschenToolStripMenuItem.Text = "nach Unten schieben / tauschen"
        Me.NachUntenSchiebentauschenToolStripMenuItem.ToolTipText = "Der Termin wird nach Oben verschoben bzw. mit diesem getauscht."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(420, 6)
        '
        'ToolStripMenuItem_Fruehtermin
        '
        Me.ToolStripMenuItem_Fruehtermin.Enabled = False
        Me.ToolStripMenuItem_Fruehtermin.Name = "ToolStripMenuItem_Fruehtermin"
        Me.ToolStripMenuItem_Fruehtermin.Size = New System.Drawing.Size(423, 24)
        Me.ToolStripMenuItem_Fruehtermin.Text = "Frühtermin zulassen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(420, 6)
        '
        'TerminBestätigenBehandlungDurchgeführtToolStripMenuItem
        '
        Me.TerminBestätigenBehandlungDurchgeführtToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_BehandeltDialog, Me.ToolStripMenuItem_BehandlungDirekt})
        Me.TerminBestätigenBehandlungDurchgeführtToolStripMenuItem.Name = "TerminBestätigenBehandlungDurchgeführtToolStripMenuItem"
        Me.TerminBestätigenBehandlungDurchgeführtToolStripMenuItem.Size = New System.Drawing.Size(423, 24)
        Me.TerminBestätigenBehandlungDurchgeführtToolStripMenuItem.Text = "Termin bestätigen (Behandlung durchgeführt)"
        '
        'ToolStripMenuItem_BehandeltDialog
        '
        Me.ToolStripMenuItem_BehandeltDialog.Name = "ToolStripMenuItem_BehandeltDialog"
        Me.ToolStripMenuItem_BehandeltDialog.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_BehandeltDialog.Size = New System.Drawing.Size(467, 24)
        Me.ToolStripMenuItem_BehandeltDialog.Text = "mit Auswahl der Leistungen"
        Me.ToolStripMenuItem_BehandeltDialog.ToolTipText = "Behandlung bestätigen - vorher Dialog anzeigen"
        '
        'ToolStripMenuItem_BehandlungDirekt
        '
        Me.ToolStripMenuItem_BehandlungDirekt.Name = "ToolStripMenuItem_BehandlungDirekt"
        Me.ToolStripMenuItem_BehandlungDirekt.ShortcutKeyDisplayString = "Umsch.+F11"
        Me.ToolStripMenuItem_BehandlungDirekt.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_BehandlungDirekt.Size = New System.Drawing.Size(467, 24)
        Me.ToolStripMenuItem_BehandlungDirekt.Text = "ohne Auswahl der Leistungen (wenn möglich)"
        Me.ToolStripMenuItem_BehandlungDirekt.ToolTipText = "Behandlung bestätigen - Dialog nur wenn erforderlich"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(420, 6)
        '
        'TerminlisteToolStripMenuItem
        '
        Me.TerminlisteToolStripMenuItem.Image = Global.Wochenplan.My.Resources.Resources.FeatherIcons_Search
        Me.TerminlisteToolStripMenuItem.Name = "TerminlisteToolStripMenuItem"
        Me.TerminlisteToolStripMenuItem.Size = New System.Drawing.Size(423, 24)
        Me.TerminlisteToolStripMenuItem.Text = "Terminliste (Suche alle Termine dieser Spalte)"
        '
        'PatientenIDAnTheraPiSendenToolStripMenuItem
        '
        Me.PatientenIDAnTheraPiSendenToolStripMenuItem.AutoToolTip = True
        Me.PatientenIDAnTheraPiSendenToolStripMenuItem.Name = "PatientenIDAnTheraPiSendenToolStripMenuItem"
        Me.PatientenIDAnTheraPiSendenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PatientenIDAnTheraPiSendenToolStripMenuItem.Size = New System.Drawing.Size(423, 24)
        Me.PatientenIDAnTheraPiSendenToolStripMenuItem.Text = "Patienten-ID an Thera-Pi senden"
        Me.PatientenIDAnTheraPiSendenToolStripMenuItem.ToolTipText = "... damit wird in Thera-Pi der Patientendatensatz gesucht und gewählt"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(420, 6)
        '
        'TerminstammdatenToolStripMenuItem
        '
        Me.TerminstammdatenToolStripMenuItem.Image = Global.Wochenplan.My.Resources.Resources.Material_InformationVariant
        Me.TerminstammdatenToolStripMenuItem.Name = "TerminstammdatenToolStripMenuItem"
        Me.TerminstammdatenToolStripMenuItem.Size = New System.Drawing.Size(423, 24)
        Me.TerminstammdatenToolStripMenuItem.Text = "Terminstammdaten"
        '
        'columnKalender
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.columnKalender.DefaultCellStyle = DataGridViewCellStyle4
        Me.columnKalender.DividerWidth = 1
        Me.columnKalender.HeaderText = ""
        Me.columnKalender.MaxInputLength = 100
        Me.columnKalender.MinimumWidth = 20
        Me.columnKalender.Name = "columnKalender"
        Me.columnKalender.ReadOnly = True
        Me.columnKalender.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.columnKalender.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.columnKalender.Width = 20
        '
        'T
        '
        Me.T.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.T.Frozen = True
        Me.T.HeaderText = "T"
        Me.T.Name = "T"
        Me.T.ReadOnly = True
        Me.T.Visible = False
        '
        'N
        '
        Me.N.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.N.Frozen = True
        Me.N.HeaderText = "N"
        Me.N.Name = "N"
        Me.N.ReadOnly = True
        Me.N.Visible = False
        '
        'TS
        '
        Me.TS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TS.Frozen = True
        Me.TS.HeaderText = "TS"
        Me.TS.Name = "TS"
        Me.TS.ReadOnly = True
        Me.TS.Visible = False
        '
        'TD
        '
        Me.TD.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TD.Frozen = True
        Me.TD.HeaderText = "TD"
        Me.TD.Name = "TD"
        Me.TD.ReadOnly = True
        Me.TD.Visible = False
        '
        'ContextMenu2
        '
        Me.ContextMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenu2_TerminEinfuegen, Me.ContextMenu2_Abbrechen})
        Me.ContextMenu2.Name = "ContextMenu"
        Me.ContextMenu2.Size = New System.Drawing.Size(377, 74)
        Me.ContextMenu2.Text = "Termin"
        '
        'ContextMenu2_TerminEinfuegen
        '
        Me.ContextMenu2_TerminEinfuegen.Image = Global.Wochenplan.My.Resources.Resources.MaterialLight_CheckBold_gruen
        Me.ContextMenu2_TerminEinfuegen.Name = "ContextMenu2_TerminEinfuegen"
        Me.ContextMenu2_TerminEinfuegen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ContextMenu2_TerminEinfuegen.Size = New System.Drawing.Size(376, 24)
        Me.ContextMenu2_TerminEinfuegen.Text = "Termin(e) einfügen"
        '
        'ContextMenu2_Abbrechen
        '
        Me.ContextMenu2_Abbrechen.Image = Global.Wochenplan.My.Resources.Resources.MaterialLight_Cancel
        Me.ContextMenu2_Abbrechen.Name = "ContextMenu2_Abbrechen"
        Me.ContextMenu2_Abbrechen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.[End]), System.Windows.Forms.Keys)
        Me.ContextMenu2_Abbrechen.Size = New System.Drawing.Size(376, 24)
        Me.ContextMenu2_Abbrechen.Text = "Kopieren/Verschieben abbrechen"
        '
        'UC_BehandlerTag
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 400)
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.DataGridView1)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MaximumSize = New System.Drawing.Size(2000, 3000)
        Me.MinimumSize = New System.Drawing.Size(20, 400)
        Me.Name = "UC_BehandlerTag"
        Me.Size = New System.Drawing.Size(20, 400)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu.ResumeLayout(False)
        Me.ContextMenu2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents columnKalender As DataGridViewTextBoxColumn
    Friend WithEvents T As DataGridViewTextBoxColumn
    Friend WithEvents N As DataGridViewTextBoxColumn
    Friend WithEvents TS As DataGridViewTextBoxColumn
    Friend WithEvents TD As DataGridViewTextBoxColumn
    Public WithEvents DataGridView1 As DataGridView
End Class
