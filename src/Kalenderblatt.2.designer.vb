Partial Class Kalenderblatt
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Kalenderblatt))
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.UC_KalenderHeader1 = New Wochenplan.UC_KalenderHeader()
        Me.UC_KalenderHeader2 = New Wochenplan.UC_KalenderHeader()
        Me.UC_KalenderHeader3 = New Wochenplan.UC_KalenderHeader()
        Me.UC_KalenderHeader4 = New Wochenplan.UC_KalenderHeader()
        Me.UC_KalenderHeader5 = New Wochenplan.UC_KalenderHeader()
        Me.UC_KalenderHeader6 = New Wochenplan.UC_KalenderHeader()
        Me.UC_KalenderHeader7 = New Wochenplan.UC_KalenderHeader()
        Me.Button_Woche_left = New System.Windows.Forms.Button()
        Me.Button_Tag_left = New System.Windows.Forms.Button()
        Me.Button_Woche_right = New System.Windows.Forms.Button()
        Me.Button_Tag_rechts = New System.Windows.Forms.Button()
        Me.UC_KalenderTag7 = New Wochenplan.UC_KalenderTag()
        Me.UC_KalenderTag6 = New Wochenplan.UC_KalenderTag()
        Me.UC_KalenderTag5 = New Wochenplan.UC_KalenderTag()
        Me.UC_KalenderTag4 = New Wochenplan.UC_KalenderTag()
        Me.UC_KalenderTag3 = New Wochenplan.UC_KalenderTag()
        Me.UC_KalenderTag2 = New Wochenplan.UC_KalenderTag()
        Me.UC_KalenderTag1 = New Wochenplan.UC_KalenderTag()
        Me.UserControl5_Zeitachse2 = New Wochenplan.UserControl5_Zeitachse()
        Me.UserControl5_Zeitachse1 = New Wochenplan.UserControl5_Zeitachse()
        Me.bitte_warten = New System.Windows.Forms.Label()
        Me.Panel_Kalender = New System.Windows.Forms.Panel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MobileAnsichtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.TerminkalenderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GruppentermineDefinierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WochenarbeitszeitDauertermineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.WAZuebertragen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.TerminkalenderLeeren = New System.Windows.Forms.ToolStripMenuItem()
        Me.WAZLeeren = New System.Windows.Forms.ToolStripMenuItem()
        Me.SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_Buchungsliste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrafikdateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KalenderdateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.NeuesLeeresKalenderjahrAnlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TheraPiAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProgrammBeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AktualisierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeliebigesDatumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminsucheMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Terminsuche1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Terminsuche2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Terminsuche3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Terminsuche4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Terminsuche5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.Terminsuche6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.Terminsuche7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.Terminsuche8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.Terminsuche9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminfolgeAnlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminzettelAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FenstergrößeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FensterbreiteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SichtbareSpalten = New System.Windows.Forms.ToolStripComboBox()
        Me.ZeilenhöheMitZeitachse = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox()
        Me.ZeilenhöheOhneZeitachse = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.TagesstartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UhrToolStripMenuItem_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UhrToolStripMenuItem_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UhrToolStripMenuItem_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.DialogeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HintergrundfarbeToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchriftartTermineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchriftartListenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchriftartDialogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DarstellungVerfügbareZeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DarstellungTabellenansichtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.BehandlerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.TerminlisteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_TerminVorlageDrucker = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminVorlageESCPOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PraxisbezeichnungHTMLCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PraxisbezeichnugESCPOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.QRCodenurFürExpertenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QRAdressfeldFürPatientennameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QRAdressfeldFürRezeptcodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QRAdressfeldFürBehandlerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DESCRIPTION_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LOCATION_hausbesuch_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LOCATION_praxis_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.BelegdruckerEinrichtenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.RehaordnerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TheraPiMenüeintragUsertaskiniAnfügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenbankToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox3 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem_Rezeptcodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.LogdatenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox_LogLevel = New System.Windows.Forms.ToolStripComboBox()
        Me.VerborgeneKurzbefehleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminAusschneidenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminVerschiebenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminKopierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminEinfügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbbrechenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminSuchenHotkeyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BehandlertagLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminOKdialogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminOKdirektToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenüEinAusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_UpdatecheckSofort = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Updatezyklus = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox_Updatezyklus = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.EinrichtungsassistentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnmeldenAbmeldenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus_Datenbank = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblStatus_Stopuhr = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar2 = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblStatus_bgwStopuhr = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus_Termin = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bgw_WocheLesen = New System.ComponentModel.BackgroundWorker()
        Me.Timer_Aktualisieren = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.UserControl3_Editierfeld1 = New Wochenplan.UserControl3_Editierfeld()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel_Kalender.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer2
        '
        Me.SplitContainer2.AllowDrop = True
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.AllowDrop = True
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.SplitContainer2.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.SplitContainer2.Panel2.Controls.Add(Me.UC_KalenderTag7)
        Me.SplitContainer2.Panel2.Controls.Add(Me.UC_KalenderTag6)
        Me.SplitContainer2.Panel2.Controls.Add(Me.UC_KalenderTag5)
        Me.SplitContainer2.Panel2.Controls.Add(Me.UC_KalenderTag4)
        Me.SplitContainer2.Panel2.Controls.Add(Me.UC_KalenderTag3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.UC_KalenderTag2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.UC_KalenderTag1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.UserControl5_Zeitachse2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.UserControl5_Zeitachse1)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AllowDrop = True
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel1.Controls.Add(Me.UC_KalenderHeader1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UC_KalenderHeader2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UC_KalenderHeader3, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UC_KalenderHeader4, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UC_KalenderHeader5, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UC_KalenderHeader6, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UC_KalenderHeader7, 7, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Button_Woche_left, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Button_Tag_left, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Button_Woche_right, 8, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Button_Tag_rechts, 8, 0)
        Me.TableLayoutPanel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TableLayoutPanel1.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'UC_KalenderHeader1
        '
        Me.UC_KalenderHeader1.AllowDrop = True
        resources.ApplyResources(Me.UC_KalenderHeader1, "UC_KalenderHeader1")
        Me.UC_KalenderHeader1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.UC_KalenderHeader1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UC_KalenderHeader1.Name = "UC_KalenderHeader1"
        Me.TableLayoutPanel1.SetRowSpan(Me.UC_KalenderHeader1, 2)
        '
        'UC_KalenderHeader2
        '
        Me.UC_KalenderHeader2.AllowDrop = True
        resources.ApplyResources(Me.UC_KalenderHeader2, "UC_KalenderHeader2")
        Me.UC_KalenderHeader2.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.UC_KalenderHeader2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UC_KalenderHeader2.Name = "UC_KalenderHeader2"
        Me.TableLayoutPanel1.SetRowSpan(Me.UC_KalenderHeader2, 2)
        '
        'UC_KalenderHeader3
        '
        Me.UC_KalenderHeader3.AllowDrop = True
        resources.ApplyResources(Me.UC_KalenderHeader3, "UC_KalenderHeader3")
        Me.UC_KalenderHeader3.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.UC_KalenderHeader3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UC_KalenderHeader3.Name = "UC_KalenderHeader3"
        Me.TableLayoutPanel1.SetRowSpan(Me.UC_KalenderHeader3, 2)
        '
        'UC_KalenderHeader4
        '
        Me.UC_KalenderHeader4.AllowDrop = True
        resources.ApplyResources(Me.UC_KalenderHeader4, "UC_KalenderHeader4")
        Me.UC_KalenderHeader4.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.UC_KalenderHeader4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UC_KalenderHeader4.Name = "UC_KalenderHeader4"
        Me.TableLayoutPanel1.SetRowSpan(Me.UC_KalenderHeader4, 2)
        '
        'UC_KalenderHeader5
        '
        Me.UC_KalenderHeader5.AllowDrop = True
        resources.ApplyResources(Me.UC_KalenderHeader5, "UC_KalenderHeader5")
        Me.UC_KalenderHeader5.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.UC_KalenderHeader5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UC_KalenderHeader5.Name = "UC_KalenderHeader5"
        Me.TableLayoutPanel1.SetRowSpan(Me.UC_KalenderHeader5, 2)
        '
        'UC_KalenderHeader6
        '
        Me.UC_KalenderHeader6.AllowDrop = True
        resources.ApplyResources(Me.UC_KalenderHeader6, "UC_KalenderHeader6")
        Me.UC_KalenderHeader6.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.UC_KalenderHeader6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UC_KalenderHeader6.Name = "UC_KalenderHeader6"
        Me.TableLayoutPanel1.SetRowSpan(Me.UC_KalenderHeader6, 2)
        '
        'UC_KalenderHeader7
        '
        Me.UC_KalenderHeader7.AllowDrop = True
        resources.ApplyResources(Me.UC_KalenderHeader7, "UC_KalenderHeader7")
        Me.UC_KalenderHeader7.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.UC_KalenderHeader7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UC_KalenderHeader7.Name = "UC_KalenderHeader7"
        Me.TableLayoutPanel1.SetRowSpan(Me.UC_KalenderHeader7, 2)
        '
        'Button_Woche_left
        '
        Me.Button_Woche_left.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Button_Woche_left, "Button_Woche_left")
        Me.Button_Woche_left.Image = My.Resources.Resources.MaterialLight_ArrowDown
        Me.Button_Woche_left.Name = "Button_Woche_left"
        Me.Button_Woche_left.TabStop = False
        Me.Button_Woche_left.UseVisualStyleBackColor = False
        '
        'Button_Tag_left
        '
        Me.Button_Tag_left.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Button_Tag_left, "Button_Tag_left")
        Me.Button_Tag_left.Image = My.Resources.Resources.MaterialLight_ArrowLeft
        Me.Button_Tag_left.Name = "Button_Tag_left"
        Me.Button_Tag_left.TabStop = False
        Me.Button_Tag_left.UseVisualStyleBackColor = False
        '
        'Button_Woche_right
        '
        resources.ApplyResources(Me.Button_Woche_right, "Button_Woche_right")
        Me.Button_Woche_right.BackColor = System.Drawing.Color.White
        Me.Button_Woche_right.Image = My.Resources.Resources.MaterialLight_ArrowUp
        Me.Button_Woche_right.Name = "Button_Woche_right"
        Me.Button_Woche_right.TabStop = False
        Me.Button_Woche_right.UseVisualStyleBackColor = False
        '
        'Button_Tag_rechts
        '
        resources.ApplyResources(Me.Button_Tag_rechts, "Button_Tag_rechts")
        Me.Button_Tag_rechts.BackColor = System.Drawing.Color.White
        Me.Button_Tag_rechts.Image = My.Resources.Resources.MaterialLight_ArrowRight
        Me.Button_Tag_rechts.Name = "Button_Tag_rechts"
        Me.Button_Tag_rechts.TabStop = False
        Me.Button_Tag_rechts.UseVisualStyleBackColor = False
        '
        'UC_KalenderTag7
        '
        Me.UC_KalenderTag7.AllowDrop = True
        Me.UC_KalenderTag7.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.UC_KalenderTag7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.UC_KalenderTag7, "UC_KalenderTag7")
        Me.UC_KalenderTag7.Name = "UC_KalenderTag7"
        '
        'UC_KalenderTag6
        '
        Me.UC_KalenderTag6.AllowDrop = True
        Me.UC_KalenderTag6.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.UC_KalenderTag6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.UC_KalenderTag6, "UC_KalenderTag6")
        Me.UC_KalenderTag6.Name = "UC_KalenderTag6"
        '
        'UC_KalenderTag5
        '
        Me.UC_KalenderTag5.AllowDrop = True
        Me.UC_KalenderTag5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.UC_KalenderTag5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.UC_KalenderTag5, "UC_KalenderTag5")
        Me.UC_KalenderTag5.Name = "UC_KalenderTag5"
        '
        'UC_KalenderTag4
        '
        Me.UC_KalenderTag4.AllowDrop = True
        Me.UC_KalenderTag4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.UC_KalenderTag4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.UC_KalenderTag4, "UC_KalenderTag4")
        Me.UC_KalenderTag4.Name = "UC_KalenderTag4"
        '
        'UC_KalenderTag3
        '
        Me.UC_KalenderTag3.AllowDrop = True
        Me.UC_KalenderTag3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.UC_KalenderTag3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.UC_KalenderTag3, "UC_KalenderTag3")
        Me.UC_KalenderTag3.Name = "UC_KalenderTag3"
        '
        'UC_KalenderTag2
        '
        Me.UC_KalenderTag2.AllowDrop = True
        Me.UC_KalenderTag2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.UC_KalenderTag2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.UC_KalenderTag2, "UC_KalenderTag2")
        Me.UC_KalenderTag2.Name = "UC_KalenderTag2"
        '
        'UC_KalenderTag1
        '
        Me.UC_KalenderTag1.AllowDrop = True
        Me.UC_KalenderTag1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.UC_KalenderTag1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.UC_KalenderTag1, "UC_KalenderTag1")
        Me.UC_KalenderTag1.Name = "UC_KalenderTag1"
        '
        'UserControl5_Zeitachse2
        '
        Me.UserControl5_Zeitachse2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.UserControl5_Zeitachse2, "UserControl5_Zeitachse2")
        Me.UserControl5_Zeitachse2.Name = "UserControl5_Zeitachse2"
        '
        'UserControl5_Zeitachse1
        '
        Me.UserControl5_Zeitachse1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.UserControl5_Zeitachse1, "UserControl5_Zeitachse1")
        Me.UserControl5_Zeitachse1.Name = "UserControl5_Zeitachse1"
        '
        'bitte_warten
        '
        Me.bitte_warten.Cursor = System.Windows.Forms.Cursors.WaitCursor
        resources.ApplyResources(Me.bitte_warten, "bitte_warten")
        Me.bitte_warten.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.bitte_warten.Name = "bitte_warten"
        '
        'Panel_Kalender
        '
        Me.Panel_Kalender.AllowDrop = True
        Me.Panel_Kalender.Controls.Add(Me.bitte_warten)
        Me.Panel_Kalender.Controls.Add(Me.SplitContainer2)
        resources.ApplyResources(Me.Panel_Kalender, "Panel_Kalender")
        Me.Panel_Kalender.Name = "Panel_Kalender"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.AktualisierenToolStripMenuItem, Me.BeliebigesDatumToolStripMenuItem, Me.TerminsucheMenuItem, Me.TerminfolgeAnlegenToolStripMenuItem, Me.TerminzettelAnzeigenToolStripMenuItem, Me.InfoToolStripMenuItem, Me.HilfeToolStripMenuItem, Me.ToolStripMenuItem1, Me.AnmeldenAbmeldenToolStripMenuItem})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Stretch = False
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MobileAnsichtToolStripMenuItem, Me.ToolStripSeparator16, Me.TerminkalenderToolStripMenuItem, Me.GruppentermineDefinierenToolStripMenuItem, Me.WochenarbeitszeitDauertermineToolStripMenuItem, Me.ToolStripSeparator9, Me.WAZuebertragen, Me.ToolStripSeparator10, Me.TerminkalenderLeeren, Me.WAZLeeren, Me.SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem, Me.ToolStripSeparator12, Me.ToolStripMenuItem_Buchungsliste, Me.ToolStripSeparator17, Me.ExportToolStripMenuItem, Me.ToolStripSeparator15, Me.NeuesLeeresKalenderjahrAnlegenToolStripMenuItem, Me.ToolStripSeparator2, Me.TheraPiAnzeigenToolStripMenuItem, Me.ToolStripSeparator18, Me.ProgrammBeendenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Image = My.Resources.Resources.MaterialLight_ViewModule
        Me.DateiToolStripMenuItem.Margin = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Padding = New System.Windows.Forms.Padding(2)
        resources.ApplyResources(Me.DateiToolStripMenuItem, "DateiToolStripMenuItem")
        '
        'MobileAnsichtToolStripMenuItem
        '
        Me.MobileAnsichtToolStripMenuItem.Name = "MobileAnsichtToolStripMenuItem"
        resources.ApplyResources(Me.MobileAnsichtToolStripMenuItem, "MobileAnsichtToolStripMenuItem")
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'TerminkalenderToolStripMenuItem
        '
        resources.ApplyResources(Me.TerminkalenderToolStripMenuItem, "TerminkalenderToolStripMenuItem")
        Me.TerminkalenderToolStripMenuItem.Name = "TerminkalenderToolStripMenuItem"
        '
        'GruppentermineDefinierenToolStripMenuItem
        '
        resources.ApplyResources(Me.GruppentermineDefinierenToolStripMenuItem, "GruppentermineDefinierenToolStripMenuItem")
        Me.GruppentermineDefinierenToolStripMenuItem.Name = "GruppentermineDefinierenToolStripMenuItem"
        '
        'WochenarbeitszeitDauertermineToolStripMenuItem
        '
        resources.ApplyResources(Me.WochenarbeitszeitDauertermineToolStripMenuItem, "WochenarbeitszeitDauertermineToolStripMenuItem")
        Me.WochenarbeitszeitDauertermineToolStripMenuItem.Name = "WochenarbeitszeitDauertermineToolStripMenuItem"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'WAZuebertragen
        '
        resources.ApplyResources(Me.WAZuebertragen, "WAZuebertragen")
        Me.WAZuebertragen.Name = "WAZuebertragen"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'TerminkalenderLeeren
        '
        resources.ApplyResources(Me.TerminkalenderLeeren, "TerminkalenderLeeren")
        Me.TerminkalenderLeeren.Name = "TerminkalenderLeeren"
        '
        'WAZLeeren
        '
        resources.ApplyResources(Me.WAZLeeren, "WAZLeeren")
        Me.WAZLeeren.Name = "WAZLeeren"
        '
        'SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem
        '
        resources.ApplyResources(Me.SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem, "SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem")
        Me.SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem.Name = "SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'ToolStripMenuItem_Buchungsliste
        '
        Me.ToolStripMenuItem_Buchungsliste.Name = "ToolStripMenuItem_Buchungsliste"
        resources.ApplyResources(Me.ToolStripMenuItem_Buchungsliste, "ToolStripMenuItem_Buchungsliste")
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GrafikdateiToolStripMenuItem, Me.KalenderdateiToolStripMenuItem})
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        resources.ApplyResources(Me.ExportToolStripMenuItem, "ExportToolStripMenuItem")
        '
        'GrafikdateiToolStripMenuItem
        '
        Me.GrafikdateiToolStripMenuItem.Name = "GrafikdateiToolStripMenuItem"
        resources.ApplyResources(Me.GrafikdateiToolStripMenuItem, "GrafikdateiToolStripMenuItem")
        '
        'KalenderdateiToolStripMenuItem
        '
        Me.KalenderdateiToolStripMenuItem.Name = "KalenderdateiToolStripMenuItem"
        resources.ApplyResources(Me.KalenderdateiToolStripMenuItem, "KalenderdateiToolStripMenuItem")
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'NeuesLeeresKalenderjahrAnlegenToolStripMenuItem
        '
        Me.NeuesLeeresKalenderjahrAnlegenToolStripMenuItem.Name = "NeuesLeeresKalenderjahrAnlegenToolStripMenuItem"
        resources.ApplyResources(Me.NeuesLeeresKalenderjahrAnlegenToolStripMenuItem, "NeuesLeeresKalenderjahrAnlegenToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TheraPiAnzeigenToolStripMenuItem
        '
        Me.TheraPiAnzeigenToolStripMenuItem.Image = My.Resources.Resources.Pi_1_0
        Me.TheraPiAnzeigenToolStripMenuItem.Name = "TheraPiAnzeigenToolStripMenuItem"
        resources.ApplyResources(Me.TheraPiAnzeigenToolStripMenuItem, "TheraPiAnzeigenToolStripMenuItem")
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'ProgrammBeendenToolStripMenuItem
        '
        resources.ApplyResources(Me.ProgrammBeendenToolStripMenuItem, "ProgrammBeendenToolStripMenuItem")
        Me.ProgrammBeendenToolStripMenuItem.Image = My.Resources.Resources.EvaIcons_Power
        Me.ProgrammBeendenToolStripMenuItem.Name = "ProgrammBeendenToolStripMenuItem"
        '
        'AktualisierenToolStripMenuItem
        '
        Me.AktualisierenToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.AktualisierenToolStripMenuItem.Image = My.Resources.Resources.EvaIcons_Refresh
        Me.AktualisierenToolStripMenuItem.Margin = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.AktualisierenToolStripMenuItem.Name = "AktualisierenToolStripMenuItem"
        Me.AktualisierenToolStripMenuItem.Padding = New System.Windows.Forms.Padding(2)
        resources.ApplyResources(Me.AktualisierenToolStripMenuItem, "AktualisierenToolStripMenuItem")
        '
        'BeliebigesDatumToolStripMenuItem
        '
        Me.BeliebigesDatumToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BeliebigesDatumToolStripMenuItem.Image = My.Resources.Resources.BootstrapIcons_CalendarDate
        Me.BeliebigesDatumToolStripMenuItem.Margin = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.BeliebigesDatumToolStripMenuItem.Name = "BeliebigesDatumToolStripMenuItem"
        Me.BeliebigesDatumToolStripMenuItem.Padding = New System.Windows.Forms.Padding(2)
        resources.ApplyResources(Me.BeliebigesDatumToolStripMenuItem, "BeliebigesDatumToolStripMenuItem")
        '
        'TerminsucheMenuItem
        '
        Me.TerminsucheMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TerminsucheMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Terminsuche1, Me.Separator1, Me.Terminsuche2, Me.Separator2, Me.Terminsuche3, Me.Separator3, Me.Terminsuche4, Me.Separator4, Me.Terminsuche5, Me.Separator5, Me.Terminsuche6, Me.Separator6, Me.Terminsuche7, Me.Separator7, Me.Terminsuche8, Me.Separator8, Me.Terminsuche9})
        Me.TerminsucheMenuItem.Image = My.Resources.Resources.FeatherIcons_Search
        Me.TerminsucheMenuItem.Margin = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.TerminsucheMenuItem.Name = "TerminsucheMenuItem"
        Me.TerminsucheMenuItem.Padding = New System.Windows.Forms.Padding(2)
        resources.ApplyResources(Me.TerminsucheMenuItem, "TerminsucheMenuItem")
        '
        'Terminsuche1
        '
        resources.ApplyResources(Me.Terminsuche1, "Terminsuche1")
        Me.Terminsuche1.Name = "Terminsuche1"
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        resources.ApplyResources(Me.Separator1, "Separator1")
        '
        'Terminsuche2
        '
        resources.ApplyResources(Me.Terminsuche2, "Terminsuche2")
        Me.Terminsuche2.Name = "Terminsuche2"
        '
        'Separator2
        '
        Me.Separator2.Name = "Separator2"
        resources.ApplyResources(Me.Separator2, "Separator2")
        '
        'Terminsuche3
        '
        resources.ApplyResources(Me.Terminsuche3, "Terminsuche3")
        Me.Terminsuche3.Name = "Terminsuche3"
        '
        'Separator3
        '
        Me.Separator3.Name = "Separator3"
        resources.ApplyResources(Me.Separator3, "Separator3")
        '
        'Terminsuche4
        '
        resources.ApplyResources(Me.Terminsuche4, "Terminsuche4")
        Me.Terminsuche4.Name = "Terminsuche4"
        '
        'Separator4
        '
        Me.Separator4.Name = "Separator4"
        resources.ApplyResources(Me.Separator4, "Separator4")
        '
        'Terminsuche5
        '
        resources.ApplyResources(Me.Terminsuche5, "Terminsuche5")
        Me.Terminsuche5.Name = "Terminsuche5"
        '
        'Separator5
        '
        Me.Separator5.Name = "Separator5"
        resources.ApplyResources(Me.Separator5, "Separator5")
        '
        'Terminsuche6
        '
        resources.ApplyResources(Me.Terminsuche6, "Terminsuche6")
        Me.Terminsuche6.Name = "Terminsuche6"
        '
        'Separator6
        '
        Me.Separator6.Name = "Separator6"
        resources.ApplyResources(Me.Separator6, "Separator6")
        '
        'Terminsuche7
        '
        resources.ApplyResources(Me.Terminsuche7, "Terminsuche7")
        Me.Terminsuche7.Name = "Terminsuche7"
        '
        'Separator7
        '
        Me.Separator7.Name = "Separator7"
        resources.ApplyResources(Me.Separator7, "Separator7")
        '
        'Terminsuche8
        '
        resources.ApplyResources(Me.Terminsuche8, "Terminsuche8")
        Me.Terminsuche8.Name = "Terminsuche8"
        '
        'Separator8
        '
        Me.Separator8.Name = "Separator8"
        resources.ApplyResources(Me.Separator8, "Separator8")
        '
        'Terminsuche9
        '
        resources.ApplyResources(Me.Terminsuche9, "Terminsuche9")
        Me.Terminsuche9.Name = "Terminsuche9"
        '
        'TerminfolgeAnlegenToolStripMenuItem
        '
        Me.TerminfolgeAnlegenToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TerminfolgeAnlegenToolStripMenuItem.Image = My.Resources.Resources.FeatherIcons_Smile
        Me.TerminfolgeAnlegenToolStripMenuItem.Margin = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.TerminfolgeAnlegenToolStripMenuItem.Name = "TerminfolgeAnlegenToolStripMenuItem"
        Me.TerminfolgeAnlegenToolStripMenuItem.Padding = New System.Windows.Forms.Padding(2)
        resources.ApplyResources(Me.TerminfolgeAnlegenToolStripMenuItem, "TerminfolgeAnlegenToolStripMenuItem")
        '
        'TerminzettelAnzeigenToolStripMenuItem
        '
        Me.TerminzettelAnzeigenToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TerminzettelAnzeigenToolStripMenuItem.Image = My.Resources.Resources.FeatherIcons_Printer
        Me.TerminzettelAnzeigenToolStripMenuItem.Margin = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.TerminzettelAnzeigenToolStripMenuItem.Name = "TerminzettelAnzeigenToolStripMenuItem"
        Me.TerminzettelAnzeigenToolStripMenuItem.Padding = New System.Windows.Forms.Padding(2)
        resources.ApplyResources(Me.TerminzettelAnzeigenToolStripMenuItem, "TerminzettelAnzeigenToolStripMenuItem")
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.InfoToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.InfoToolStripMenuItem.Image = My.Resources.Resources.Material_InformationVariant
        Me.InfoToolStripMenuItem.Margin = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Padding = New System.Windows.Forms.Padding(2)
        resources.ApplyResources(Me.InfoToolStripMenuItem, "InfoToolStripMenuItem")
        '
        'HilfeToolStripMenuItem
        '
        Me.HilfeToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.HilfeToolStripMenuItem.Image = My.Resources.Resources.Material_Help
        Me.HilfeToolStripMenuItem.Margin = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        resources.ApplyResources(Me.HilfeToolStripMenuItem, "HilfeToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FenstergrößeToolStripMenuItem, Me.ToolStripSeparator6, Me.DarstellungVerfügbareZeitenToolStripMenuItem, Me.DarstellungTabellenansichtToolStripMenuItem, Me.ToolStripSeparator5, Me.BehandlerToolStripMenuItem, Me.ToolStripSeparator13, Me.TerminlisteToolStripMenuItem, Me.ToolStripSeparator8, Me.RehaordnerToolStripMenuItem, Me.TheraPiMenüeintragUsertaskiniAnfügenToolStripMenuItem, Me.DatenbankToolStripMenuItem, Me.ToolStripMenuItem_Rezeptcodes, Me.ToolStripSeparator7, Me.LogdatenToolStripMenuItem, Me.VerborgeneKurzbefehleToolStripMenuItem, Me.UpdateToolStripMenuItem, Me.ToolStripSeparator19, Me.EinrichtungsassistentToolStripMenuItem})
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.FeatherIcons_Settings
        Me.ToolStripMenuItem1.Margin = New System.Windows.Forms.Padding(8, 5, 28, 5)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Padding = New System.Windows.Forms.Padding(2)
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'FenstergrößeToolStripMenuItem
        '
        Me.FenstergrößeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FensterbreiteToolStripMenuItem1, Me.ZeilenhöheMitZeitachse, Me.ZeilenhöheOhneZeitachse, Me.ToolStripSeparator11, Me.TagesstartToolStripMenuItem, Me.ToolStripSeparator14, Me.DialogeToolStripMenuItem})
        resources.ApplyResources(Me.FenstergrößeToolStripMenuItem, "FenstergrößeToolStripMenuItem")
        Me.FenstergrößeToolStripMenuItem.Name = "FenstergrößeToolStripMenuItem"
        '
        'FensterbreiteToolStripMenuItem1
        '
        Me.FensterbreiteToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SichtbareSpalten})
        Me.FensterbreiteToolStripMenuItem1.Name = "FensterbreiteToolStripMenuItem1"
        resources.ApplyResources(Me.FensterbreiteToolStripMenuItem1, "FensterbreiteToolStripMenuItem1")
        '
        'SichtbareSpalten
        '
        Me.SichtbareSpalten.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SichtbareSpalten.Items.AddRange(New Object() {resources.GetString("SichtbareSpalten.Items"), resources.GetString("SichtbareSpalten.Items1"), resources.GetString("SichtbareSpalten.Items2"), resources.GetString("SichtbareSpalten.Items3"), resources.GetString("SichtbareSpalten.Items4"), resources.GetString("SichtbareSpalten.Items5"), resources.GetString("SichtbareSpalten.Items6")})
        Me.SichtbareSpalten.Name = "SichtbareSpalten"
        resources.ApplyResources(Me.SichtbareSpalten, "SichtbareSpalten")
        Me.SichtbareSpalten.Tag = ""
        '
        'ZeilenhöheMitZeitachse
        '
        Me.ZeilenhöheMitZeitachse.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox2})
        Me.ZeilenhöheMitZeitachse.Name = "ZeilenhöheMitZeitachse"
        resources.ApplyResources(Me.ZeilenhöheMitZeitachse, "ZeilenhöheMitZeitachse")
        '
        'ToolStripComboBox2
        '
        Me.ToolStripComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox2.Items.AddRange(New Object() {resources.GetString("ToolStripComboBox2.Items"), resources.GetString("ToolStripComboBox2.Items1"), resources.GetString("ToolStripComboBox2.Items2"), resources.GetString("ToolStripComboBox2.Items3"), resources.GetString("ToolStripComboBox2.Items4"), resources.GetString("ToolStripComboBox2.Items5"), resources.GetString("ToolStripComboBox2.Items6"), resources.GetString("ToolStripComboBox2.Items7"), resources.GetString("ToolStripComboBox2.Items8"), resources.GetString("ToolStripComboBox2.Items9"), resources.GetString("ToolStripComboBox2.Items10"), resources.GetString("ToolStripComboBox2.Items11"), resources.GetString("ToolStripComboBox2.Items12"), resources.GetString("ToolStripComboBox2.Items13"), resources.GetString("ToolStripComboBox2.Items14"), resources.GetString("ToolStripComboBox2.Items15"), resources.GetString("ToolStripComboBox2.Items16"), resources.GetString("ToolStripComboBox2.Items17"), resources.GetString("ToolStripComboBox2.Items18"), resources.GetString("ToolStripComboBox2.Items19"), resources.GetString("ToolStripComboBox2.Items20"), resources.GetString("ToolStripComboBox2.Items21"), resources.GetString("ToolStripComboBox2.Items22")})
        Me.ToolStripComboBox2.Name = "ToolStripComboBox2"
        resources.ApplyResources(Me.ToolStripComboBox2, "ToolStripComboBox2")
        Me.ToolStripComboBox2.Text = My.MySettings.Default.Pixel_je_Stunde
        '
        'ZeilenhöheOhneZeitachse
        '
        Me.ZeilenhöheOhneZeitachse.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1})
        Me.ZeilenhöheOhneZeitachse.Name = "ZeilenhöheOhneZeitachse"
        resources.ApplyResources(Me.ZeilenhöheOhneZeitachse, "ZeilenhöheOhneZeitachse")
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Items.AddRange(New Object() {resources.GetString("ToolStripComboBox1.Items"), resources.GetString("ToolStripComboBox1.Items1"), resources.GetString("ToolStripComboBox1.Items2"), resources.GetString("ToolStripComboBox1.Items3"), resources.GetString("ToolStripComboBox1.Items4"), resources.GetString("ToolStripComboBox1.Items5"), resources.GetString("ToolStripComboBox1.Items6"), resources.GetString("ToolStripComboBox1.Items7"), resources.GetString("ToolStripComboBox1.Items8"), resources.GetString("ToolStripComboBox1.Items9"), resources.GetString("ToolStripComboBox1.Items10"), resources.GetString("ToolStripComboBox1.Items11"), resources.GetString("ToolStripComboBox1.Items12"), resources.GetString("ToolStripComboBox1.Items13"), resources.GetString("ToolStripComboBox1.Items14"), resources.GetString("ToolStripComboBox1.Items15"), resources.GetString("ToolStripComboBox1.Items16"), resources.GetString("ToolStripComboBox1.Items17"), resources.GetString("ToolStripComboBox1.Items18"), resources.GetString("ToolStripComboBox1.Items19"), resources.GetString("ToolStripComboBox1.Items20"), resources.GetString("ToolStripComboBox1.Items21"), resources.GetString("ToolStripComboBox1.Items22"), resources.GetString("ToolStripComboBox1.Items23"), resources.GetString("ToolStripComboBox1.Items24"), resources.GetString("ToolStripComboBox1.Items25"), resources.GetString("ToolStripComboBox1.Items26"), resources.GetString("ToolStripComboBox1.Items27"), resources.GetString("ToolStripComboBox1.Items28"), resources.GetString("ToolStripComboBox1.Items29"), resources.GetString("ToolStripComboBox1.Items30"), resources.GetString("ToolStripComboBox1.Items31"), resources.GetString("ToolStripComboBox1.Items32"), resources.GetString("ToolStripComboBox1.Items33"), resources.GetString("ToolStripComboBox1.Items34"), resources.GetString("ToolStripComboBox1.Items35"), resources.GetString("ToolStripComboBox1.Items36"), resources.GetString("ToolStripComboBox1.Items37"), resources.GetString("ToolStripComboBox1.Items38"), resources.GetString("ToolStripComboBox1.Items39"), resources.GetString("ToolStripComboBox1.Items40"), resources.GetString("ToolStripComboBox1.Items41"), resources.GetString("ToolStripComboBox1.Items42"), resources.GetString("ToolStripComboBox1.Items43"), resources.GetString("ToolStripComboBox1.Items44"), resources.GetString("ToolStripComboBox1.Items45"), resources.GetString("ToolStripComboBox1.Items46"), resources.GetString("ToolStripComboBox1.Items47"), resources.GetString("ToolStripComboBox1.Items48"), resources.GetString("ToolStripComboBox1.Items49"), resources.GetString("ToolStripComboBox1.Items50"), resources.GetString("ToolStripComboBox1.Items51"), resources.GetString("ToolStripComboBox1.Items52"), resources.GetString("ToolStripComboBox1.Items53"), resources.GetString("ToolStripComboBox1.Items54")})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        resources.ApplyResources(Me.ToolStripComboBox1, "ToolStripComboBox1")
        Me.ToolStripComboBox1.Text = My.MySettings.Default.Tabellenansicht_ZeilenHeight
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'TagesstartToolStripMenuItem
        '
        Me.TagesstartToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UhrToolStripMenuItem_5, Me.UhrToolStripMenuItem_6, Me.UhrToolStripMenuItem_7})
        Me.TagesstartToolStripMenuItem.Name = "TagesstartToolStripMenuItem"
        resources.ApplyResources(Me.TagesstartToolStripMenuItem, "TagesstartToolStripMenuItem")
        '
        'UhrToolStripMenuItem_5
        '
        Me.UhrToolStripMenuItem_5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.UhrToolStripMenuItem_5, "UhrToolStripMenuItem_5")
        Me.UhrToolStripMenuItem_5.Name = "UhrToolStripMenuItem_5"
        '
        'UhrToolStripMenuItem_6
        '
        Me.UhrToolStripMenuItem_6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.UhrToolStripMenuItem_6, "UhrToolStripMenuItem_6")
        Me.UhrToolStripMenuItem_6.Name = "UhrToolStripMenuItem_6"
        '
        'UhrToolStripMenuItem_7
        '
        Me.UhrToolStripMenuItem_7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.UhrToolStripMenuItem_7, "UhrToolStripMenuItem_7")
        Me.UhrToolStripMenuItem_7.Name = "UhrToolStripMenuItem_7"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'DialogeToolStripMenuItem
        '
        Me.DialogeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HintergrundfarbeToolStripMenuItem3, Me.SchriftartTermineToolStripMenuItem, Me.SchriftartListenToolStripMenuItem, Me.SchriftartDialogToolStripMenuItem})
        Me.DialogeToolStripMenuItem.Name = "DialogeToolStripMenuItem"
        resources.ApplyResources(Me.DialogeToolStripMenuItem, "DialogeToolStripMenuItem")
        '
        'HintergrundfarbeToolStripMenuItem3
        '
        Me.HintergrundfarbeToolStripMenuItem3.BackColor = System.Drawing.SystemColors.Control
        Me.HintergrundfarbeToolStripMenuItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.HintergrundfarbeToolStripMenuItem3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.HintergrundfarbeToolStripMenuItem3, "HintergrundfarbeToolStripMenuItem3")
        Me.HintergrundfarbeToolStripMenuItem3.Name = "HintergrundfarbeToolStripMenuItem3"
        '
        'SchriftartTermineToolStripMenuItem
        '
        Me.SchriftartTermineToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SchriftartTermineToolStripMenuItem.Font = My.MySettings.Default.Schriftart
        resources.ApplyResources(Me.SchriftartTermineToolStripMenuItem, "SchriftartTermineToolStripMenuItem")
        Me.SchriftartTermineToolStripMenuItem.Name = "SchriftartTermineToolStripMenuItem"
        '
        'SchriftartListenToolStripMenuItem
        '
        Me.SchriftartListenToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SchriftartListenToolStripMenuItem.Font = My.MySettings.Default.Schriftart_Merkliste
        resources.ApplyResources(Me.SchriftartListenToolStripMenuItem, "SchriftartListenToolStripMenuItem")
        Me.SchriftartListenToolStripMenuItem.Name = "SchriftartListenToolStripMenuItem"
        '
        'SchriftartDialogToolStripMenuItem
        '
        Me.SchriftartDialogToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SchriftartDialogToolStripMenuItem.Font = My.MySettings.Default.Schriftart_Dialog
        resources.ApplyResources(Me.SchriftartDialogToolStripMenuItem, "SchriftartDialogToolStripMenuItem")
        Me.SchriftartDialogToolStripMenuItem.Name = "SchriftartDialogToolStripMenuItem"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'DarstellungVerfügbareZeitenToolStripMenuItem
        '
        Me.DarstellungVerfügbareZeitenToolStripMenuItem.Checked = My.MySettings.Default.Kalender_AutoansichtAnfuegend
        Me.DarstellungVerfügbareZeitenToolStripMenuItem.CheckOnClick = True
        resources.ApplyResources(Me.DarstellungVerfügbareZeitenToolStripMenuItem, "DarstellungVerfügbareZeitenToolStripMenuItem")
        Me.DarstellungVerfügbareZeitenToolStripMenuItem.Name = "DarstellungVerfügbareZeitenToolStripMenuItem"
        '
        'DarstellungTabellenansichtToolStripMenuItem
        '
        resources.ApplyResources(Me.DarstellungTabellenansichtToolStripMenuItem, "DarstellungTabellenansichtToolStripMenuItem")
        Me.DarstellungTabellenansichtToolStripMenuItem.Name = "DarstellungTabellenansichtToolStripMenuItem"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'BehandlerToolStripMenuItem
        '
        resources.ApplyResources(Me.BehandlerToolStripMenuItem, "BehandlerToolStripMenuItem")
        Me.BehandlerToolStripMenuItem.Name = "BehandlerToolStripMenuItem"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'TerminlisteToolStripMenuItem
        '
        Me.TerminlisteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_TerminVorlageDrucker, Me.TerminVorlageESCPOS, Me.ToolStripSeparator1, Me.PraxisbezeichnungHTMLCodeToolStripMenuItem, Me.PraxisbezeichnugESCPOS, Me.ToolStripSeparator3, Me.QRCodenurFürExpertenToolStripMenuItem, Me.ToolStripSeparator4, Me.BelegdruckerEinrichtenToolStripMenuItem})
        resources.ApplyResources(Me.TerminlisteToolStripMenuItem, "TerminlisteToolStripMenuItem")
        Me.TerminlisteToolStripMenuItem.Name = "TerminlisteToolStripMenuItem"
        '
        'ToolStripMenuItem_TerminVorlageDrucker
        '
        Me.ToolStripMenuItem_TerminVorlageDrucker.Name = "ToolStripMenuItem_TerminVorlageDrucker"
        resources.ApplyResources(Me.ToolStripMenuItem_TerminVorlageDrucker, "ToolStripMenuItem_TerminVorlageDrucker")
        '
        'TerminVorlageESCPOS
        '
        Me.TerminVorlageESCPOS.Name = "TerminVorlageESCPOS"
        resources.ApplyResources(Me.TerminVorlageESCPOS, "TerminVorlageESCPOS")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'PraxisbezeichnungHTMLCodeToolStripMenuItem
        '
        Me.PraxisbezeichnungHTMLCodeToolStripMenuItem.Name = "PraxisbezeichnungHTMLCodeToolStripMenuItem"
        resources.ApplyResources(Me.PraxisbezeichnungHTMLCodeToolStripMenuItem, "PraxisbezeichnungHTMLCodeToolStripMenuItem")
        '
        'PraxisbezeichnugESCPOS
        '
        Me.PraxisbezeichnugESCPOS.Name = "PraxisbezeichnugESCPOS"
        resources.ApplyResources(Me.PraxisbezeichnugESCPOS, "PraxisbezeichnugESCPOS")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'QRCodenurFürExpertenToolStripMenuItem
        '
        Me.QRCodenurFürExpertenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QRAdressfeldFürPatientennameToolStripMenuItem, Me.QRAdressfeldFürRezeptcodeToolStripMenuItem, Me.QRAdressfeldFürBehandlerToolStripMenuItem, Me.DESCRIPTION_ToolStripMenuItem, Me.LOCATION_hausbesuch_ToolStripMenuItem, Me.LOCATION_praxis_ToolStripMenuItem})
        Me.QRCodenurFürExpertenToolStripMenuItem.Name = "QRCodenurFürExpertenToolStripMenuItem"
        resources.ApplyResources(Me.QRCodenurFürExpertenToolStripMenuItem, "QRCodenurFürExpertenToolStripMenuItem")
        '
        'QRAdressfeldFürPatientennameToolStripMenuItem
        '
        Me.QRAdressfeldFürPatientennameToolStripMenuItem.Name = "QRAdressfeldFürPatientennameToolStripMenuItem"
        resources.ApplyResources(Me.QRAdressfeldFürPatientennameToolStripMenuItem, "QRAdressfeldFürPatientennameToolStripMenuItem")
        '
        'QRAdressfeldFürRezeptcodeToolStripMenuItem
        '
        Me.QRAdressfeldFürRezeptcodeToolStripMenuItem.Name = "QRAdressfeldFürRezeptcodeToolStripMenuItem"
        resources.ApplyResources(Me.QRAdressfeldFürRezeptcodeToolStripMenuItem, "QRAdressfeldFürRezeptcodeToolStripMenuItem")
        '
        'QRAdressfeldFürBehandlerToolStripMenuItem
        '
        Me.QRAdressfeldFürBehandlerToolStripMenuItem.Name = "QRAdressfeldFürBehandlerToolStripMenuItem"
        resources.ApplyResources(Me.QRAdressfeldFürBehandlerToolStripMenuItem, "QRAdressfeldFürBehandlerToolStripMenuItem")
        '
        'DESCRIPTION_ToolStripMenuItem
        '
        Me.DESCRIPTION_ToolStripMenuItem.Name = "DESCRIPTION_ToolStripMenuItem"
        resources.ApplyResources(Me.DESCRIPTION_ToolStripMenuItem, "DESCRIPTION_ToolStripMenuItem")
        '
        'LOCATION_hausbesuch_ToolStripMenuItem
        '
        Me.LOCATION_hausbesuch_ToolStripMenuItem.Name = "LOCATION_hausbesuch_ToolStripMenuItem"
        resources.ApplyResources(Me.LOCATION_hausbesuch_ToolStripMenuItem, "LOCATION_hausbesuch_ToolStripMenuItem")
        '
        'LOCATION_praxis_ToolStripMenuItem
        '
        Me.LOCATION_praxis_ToolStripMenuItem.Name = "LOCATION_praxis_ToolStripMenuItem"
        resources.ApplyResources(Me.LOCATION_praxis_ToolStripMenuItem, "LOCATION_praxis_ToolStripMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'BelegdruckerEinrichtenToolStripMenuItem
        '
        Me.BelegdruckerEinrichtenToolStripMenuItem.Name = "BelegdruckerEinrichtenToolStripMenuItem"
        resources.ApplyResources(Me.BelegdruckerEinrichtenToolStripMenuItem, "BelegdruckerEinrichtenToolStripMenuItem")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'RehaordnerToolStripMenuItem
        '
        resources.ApplyResources(Me.RehaordnerToolStripMenuItem, "RehaordnerToolStripMenuItem")
        Me.RehaordnerToolStripMenuItem.Name = "RehaordnerToolStripMenuItem"
        '
        'TheraPiMenüeintragUsertaskiniAnfügenToolStripMenuItem
        '
        Me.TheraPiMenüeintragUsertaskiniAnfügenToolStripMenuItem.Name = "TheraPiMenüeintragUsertaskiniAnfügenToolStripMenuItem"
        resources.ApplyResources(Me.TheraPiMenüeintragUsertaskiniAnfügenToolStripMenuItem, "TheraPiMenüeintragUsertaskiniAnfügenToolStripMenuItem")
        '
        'DatenbankToolStripMenuItem
        '
        Me.DatenbankToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox3})
        resources.ApplyResources(Me.DatenbankToolStripMenuItem, "DatenbankToolStripMenuItem")
        Me.DatenbankToolStripMenuItem.Name = "DatenbankToolStripMenuItem"
        '
        'ToolStripComboBox3
        '
        Me.ToolStripComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox3.Items.AddRange(New Object() {resources.GetString("ToolStripComboBox3.Items"), resources.GetString("ToolStripComboBox3.Items1"), resources.GetString("ToolStripComboBox3.Items2"), resources.GetString("ToolStripComboBox3.Items3"), resources.GetString("ToolStripComboBox3.Items4"), resources.GetString("ToolStripComboBox3.Items5"), resources.GetString("ToolStripComboBox3.Items6"), resources.GetString("ToolStripComboBox3.Items7"), resources.GetString("ToolStripComboBox3.Items8"), resources.GetString("ToolStripComboBox3.Items9")})
        Me.ToolStripComboBox3.Name = "ToolStripComboBox3"
        resources.ApplyResources(Me.ToolStripComboBox3, "ToolStripComboBox3")
        Me.ToolStripComboBox3.Text = My.MySettings.Default.ConnectionWait
        '
        'ToolStripMenuItem_Rezeptcodes
        '
        resources.ApplyResources(Me.ToolStripMenuItem_Rezeptcodes, "ToolStripMenuItem_Rezeptcodes")
        Me.ToolStripMenuItem_Rezeptcodes.Name = "ToolStripMenuItem_Rezeptcodes"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'LogdatenToolStripMenuItem
        '
        Me.LogdatenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox_LogLevel})
        resources.ApplyResources(Me.LogdatenToolStripMenuItem, "LogdatenToolStripMenuItem")
        Me.LogdatenToolStripMenuItem.Name = "LogdatenToolStripMenuItem"
        '
        'ToolStripComboBox_LogLevel
        '
        Me.ToolStripComboBox_LogLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox_LogLevel.DropDownWidth = 200
        Me.ToolStripComboBox_LogLevel.Items.AddRange(New Object() {resources.GetString("ToolStripComboBox_LogLevel.Items"), resources.GetString("ToolStripComboBox_LogLevel.Items1"), resources.GetString("ToolStripComboBox_LogLevel.Items2"), resources.GetString("ToolStripComboBox_LogLevel.Items3"), resources.GetString("ToolStripComboBox_LogLevel.Items4"), resources.GetString("ToolStripComboBox_LogLevel.Items5")})
        Me.ToolStripComboBox_LogLevel.Name = "ToolStripComboBox_LogLevel"
        resources.ApplyResources(Me.ToolStripComboBox_LogLevel, "ToolStripComboBox_LogLevel")
        '
        'VerborgeneKurzbefehleToolStripMenuItem
        '
        Me.VerborgeneKurzbefehleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TerminAusschneidenToolStripMenuItem, Me.TerminVerschiebenToolStripMenuItem, Me.TerminKopierenToolStripMenuItem, Me.TerminLöschenToolStripMenuItem, Me.TerminEinfügenToolStripMenuItem, Me.AbbrechenToolStripMenuItem, Me.TerminSuchenHotkeyToolStripMenuItem, Me.BehandlertagLöschenToolStripMenuItem, Me.TerminOKdialogToolStripMenuItem, Me.TerminOKdirektToolStripMenuItem, Me.MenüEinAusToolStripMenuItem})
        Me.VerborgeneKurzbefehleToolStripMenuItem.Name = "VerborgeneKurzbefehleToolStripMenuItem"
        resources.ApplyResources(Me.VerborgeneKurzbefehleToolStripMenuItem, "VerborgeneKurzbefehleToolStripMenuItem")
        '
        'TerminAusschneidenToolStripMenuItem
        '
        Me.TerminAusschneidenToolStripMenuItem.Name = "TerminAusschneidenToolStripMenuItem"
        resources.ApplyResources(Me.TerminAusschneidenToolStripMenuItem, "TerminAusschneidenToolStripMenuItem")
        '
        'TerminVerschiebenToolStripMenuItem
        '
        Me.TerminVerschiebenToolStripMenuItem.Name = "TerminVerschiebenToolStripMenuItem"
        resources.ApplyResources(Me.TerminVerschiebenToolStripMenuItem, "TerminVerschiebenToolStripMenuItem")
        '
        'TerminKopierenToolStripMenuItem
        '
        Me.TerminKopierenToolStripMenuItem.Name = "TerminKopierenToolStripMenuItem"
        resources.ApplyResources(Me.TerminKopierenToolStripMenuItem, "TerminKopierenToolStripMenuItem")
        '
        'TerminLöschenToolStripMenuItem
        '
        Me.TerminLöschenToolStripMenuItem.Name = "TerminLöschenToolStripMenuItem"
        resources.ApplyResources(Me.TerminLöschenToolStripMenuItem, "TerminLöschenToolStripMenuItem")
        '
        'TerminEinfügenToolStripMenuItem
        '
        Me.TerminEinfügenToolStripMenuItem.Name = "TerminEinfügenToolStripMenuItem"
        resources.ApplyResources(Me.TerminEinfügenToolStripMenuItem, "TerminEinfügenToolStripMenuItem")
        '
        'AbbrechenToolStripMenuItem
        '
        Me.AbbrechenToolStripMenuItem.Name = "AbbrechenToolStripMenuItem"
        resources.ApplyResources(Me.AbbrechenToolStripMenuItem, "AbbrechenToolStripMenuItem")
        '
        'TerminSuchenHotkeyToolStripMenuItem
        '
        Me.TerminSuchenHotkeyToolStripMenuItem.Name = "TerminSuchenHotkeyToolStripMenuItem"
        resources.ApplyResources(Me.TerminSuchenHotkeyToolStripMenuItem, "TerminSuchenHotkeyToolStripMenuItem")
        '
        'BehandlertagLöschenToolStripMenuItem
        '
        Me.BehandlertagLöschenToolStripMenuItem.Name = "BehandlertagLöschenToolStripMenuItem"
        resources.ApplyResources(Me.BehandlertagLöschenToolStripMenuItem, "BehandlertagLöschenToolStripMenuItem")
        '
        'TerminOKdialogToolStripMenuItem
        '
        Me.TerminOKdialogToolStripMenuItem.Name = "TerminOKdialogToolStripMenuItem"
        resources.ApplyResources(Me.TerminOKdialogToolStripMenuItem, "TerminOKdialogToolStripMenuItem")
        '
        'TerminOKdirektToolStripMenuItem
        '
        Me.TerminOKdirektToolStripMenuItem.Name = "TerminOKdirektToolStripMenuItem"
        resources.ApplyResources(Me.TerminOKdirektToolStripMenuItem, "TerminOKdirektToolStripMenuItem")
        '
        'MenüEinAusToolStripMenuItem
        '
        Me.MenüEinAusToolStripMenuItem.Name = "MenüEinAusToolStripMenuItem"
        resources.ApplyResources(Me.MenüEinAusToolStripMenuItem, "MenüEinAusToolStripMenuItem")
        '
        'UpdateToolStripMenuItem
        '
        Me.UpdateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_UpdatecheckSofort, Me.ToolStripMenuItem_Updatezyklus})
        Me.UpdateToolStripMenuItem.Name = "UpdateToolStripMenuItem"
        resources.ApplyResources(Me.UpdateToolStripMenuItem, "UpdateToolStripMenuItem")
        '
        'ToolStripMenuItem_UpdatecheckSofort
        '
        Me.ToolStripMenuItem_UpdatecheckSofort.Name = "ToolStripMenuItem_UpdatecheckSofort"
        resources.ApplyResources(Me.ToolStripMenuItem_UpdatecheckSofort, "ToolStripMenuItem_UpdatecheckSofort")
        '
        'ToolStripMenuItem_Updatezyklus
        '
        Me.ToolStripMenuItem_Updatezyklus.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox_Updatezyklus})
        Me.ToolStripMenuItem_Updatezyklus.Name = "ToolStripMenuItem_Updatezyklus"
        resources.ApplyResources(Me.ToolStripMenuItem_Updatezyklus, "ToolStripMenuItem_Updatezyklus")
        '
        'ToolStripComboBox_Updatezyklus
        '
        Me.ToolStripComboBox_Updatezyklus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox_Updatezyklus.Items.AddRange(New Object() {resources.GetString("ToolStripComboBox_Updatezyklus.Items"), resources.GetString("ToolStripComboBox_Updatezyklus.Items1"), resources.GetString("ToolStripComboBox_Updatezyklus.Items2"), resources.GetString("ToolStripComboBox_Updatezyklus.Items3")})
        resources.ApplyResources(Me.ToolStripComboBox_Updatezyklus, "ToolStripComboBox_Updatezyklus")
        Me.ToolStripComboBox_Updatezyklus.Name = "ToolStripComboBox_Updatezyklus"
        Me.ToolStripComboBox_Updatezyklus.Text = My.MySettings.Default.checkUpdate
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        resources.ApplyResources(Me.ToolStripSeparator19, "ToolStripSeparator19")
        '
        'EinrichtungsassistentToolStripMenuItem
        '
        Me.EinrichtungsassistentToolStripMenuItem.Name = "EinrichtungsassistentToolStripMenuItem"
        resources.ApplyResources(Me.EinrichtungsassistentToolStripMenuItem, "EinrichtungsassistentToolStripMenuItem")
        '
        'AnmeldenAbmeldenToolStripMenuItem
        '
        Me.AnmeldenAbmeldenToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AnmeldenAbmeldenToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.AnmeldenAbmeldenToolStripMenuItem.Image = My.Resources.Resources.FeatherIcons_User
        Me.AnmeldenAbmeldenToolStripMenuItem.Margin = New System.Windows.Forms.Padding(8, 5, 28, 5)
        Me.AnmeldenAbmeldenToolStripMenuItem.Name = "AnmeldenAbmeldenToolStripMenuItem"
        Me.AnmeldenAbmeldenToolStripMenuItem.Padding = New System.Windows.Forms.Padding(2)
        resources.ApplyResources(Me.AnmeldenAbmeldenToolStripMenuItem, "AnmeldenAbmeldenToolStripMenuItem")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 500
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Wochentag/Datum"
        '
        'ToolTip2
        '
        Me.ToolTip2.AutoPopDelay = 30000
        Me.ToolTip2.InitialDelay = 100
        Me.ToolTip2.IsBalloon = True
        Me.ToolTip2.ReshowDelay = 500
        Me.ToolTip2.ShowAlways = True
        Me.ToolTip2.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip2.ToolTipTitle = "Rezeptcode"
        '
        'ToolTip3
        '
        Me.ToolTip3.AutoPopDelay = 30000
        Me.ToolTip3.InitialDelay = 100
        Me.ToolTip3.IsBalloon = True
        Me.ToolTip3.ReshowDelay = 500
        Me.ToolTip3.ShowAlways = True
        Me.ToolTip3.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip3.ToolTipTitle = "Eingabefeld"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AllowDrop = True
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus_Datenbank, Me.ToolStripProgressBar1, Me.lblStatus_Stopuhr, Me.ToolStripProgressBar2, Me.lblStatus_bgwStopuhr, Me.lblStatus1, Me.lblStatus2, Me.lblStatus_Termin})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.ShowItemToolTips = True
        '
        'lblStatus_Datenbank
        '
        Me.lblStatus_Datenbank.AutoToolTip = True
        Me.lblStatus_Datenbank.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblStatus_Datenbank.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.lblStatus_Datenbank.Image = My.Resources.Resources.Material_DatabaseSettingsOutline
        Me.lblStatus_Datenbank.Margin = New System.Windows.Forms.Padding(10, 3, 10, 2)
        Me.lblStatus_Datenbank.Name = "lblStatus_Datenbank"
        resources.ApplyResources(Me.lblStatus_Datenbank, "lblStatus_Datenbank")
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.AutoToolTip = True
        Me.ToolStripProgressBar1.Margin = New System.Windows.Forms.Padding(30, 3, 1, 3)
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        resources.ApplyResources(Me.ToolStripProgressBar1, "ToolStripProgressBar1")
        '
        'lblStatus_Stopuhr
        '
        Me.lblStatus_Stopuhr.AutoToolTip = True
        Me.lblStatus_Stopuhr.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblStatus_Stopuhr.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.lblStatus_Stopuhr.Image = My.Resources.Resources.Material_DatabaseClockOutline
        Me.lblStatus_Stopuhr.Name = "lblStatus_Stopuhr"
        resources.ApplyResources(Me.lblStatus_Stopuhr, "lblStatus_Stopuhr")
        '
        'ToolStripProgressBar2
        '
        Me.ToolStripProgressBar2.AutoToolTip = True
        Me.ToolStripProgressBar2.Margin = New System.Windows.Forms.Padding(30, 3, 1, 3)
        Me.ToolStripProgressBar2.Name = "ToolStripProgressBar2"
        resources.ApplyResources(Me.ToolStripProgressBar2, "ToolStripProgressBar2")
        '
        'lblStatus_bgwStopuhr
        '
        Me.lblStatus_bgwStopuhr.AutoToolTip = True
        Me.lblStatus_bgwStopuhr.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblStatus_bgwStopuhr.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.lblStatus_bgwStopuhr.Image = My.Resources.Resources.EvaIcons_Refresh
        Me.lblStatus_bgwStopuhr.Name = "lblStatus_bgwStopuhr"
        resources.ApplyResources(Me.lblStatus_bgwStopuhr, "lblStatus_bgwStopuhr")
        '
        'lblStatus1
        '
        Me.lblStatus1.Name = "lblStatus1"
        resources.ApplyResources(Me.lblStatus1, "lblStatus1")
        '
        'lblStatus2
        '
        Me.lblStatus2.Margin = New System.Windows.Forms.Padding(30, 3, 0, 2)
        Me.lblStatus2.Name = "lblStatus2"
        resources.ApplyResources(Me.lblStatus2, "lblStatus2")
        '
        'lblStatus_Termin
        '
        Me.lblStatus_Termin.AutoToolTip = True
        Me.lblStatus_Termin.BackColor = System.Drawing.Color.White
        Me.lblStatus_Termin.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblStatus_Termin.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.lblStatus_Termin.Image = My.Resources.Resources.Material_InformationVariant
        Me.lblStatus_Termin.Name = "lblStatus_Termin"
        resources.ApplyResources(Me.lblStatus_Termin, "lblStatus_Termin")
        '
        'bgw_WocheLesen
        '
        Me.bgw_WocheLesen.WorkerReportsProgress = True
        Me.bgw_WocheLesen.WorkerSupportsCancellation = True
        '
        'Timer_Aktualisieren
        '
        Me.Timer_Aktualisieren.Interval = 60000
        '
        'FolderBrowserDialog1
        '
        resources.ApplyResources(Me.FolderBrowserDialog1, "FolderBrowserDialog1")
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.FolderBrowserDialog1.SelectedPath = My.MySettings.Default.TP_Pfad
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'UserControl3_Editierfeld1
        '
        resources.ApplyResources(Me.UserControl3_Editierfeld1, "UserControl3_Editierfeld1")
        Me.UserControl3_Editierfeld1.BackColor = System.Drawing.Color.White
        Me.UserControl3_Editierfeld1.Name = "UserControl3_Editierfeld1"
        Me.UserControl3_Editierfeld1.TabStop = False
        '
        'Kalenderblatt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Panel_Kalender)
        Me.Controls.Add(Me.UserControl3_Editierfeld1)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Kalenderblatt"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel_Kalender.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
