<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UC_Assistent
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Private components As ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.dgv1_Index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Datum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_TS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_TD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_TE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_T = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_N = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Behandler = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_BehandleIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Terminart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Rezeptdatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Dringend = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ContextMenuStrip_Terminliste = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3_Aktualisieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem5_Terminzettel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6_Anzeigen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1_Darstellungszeitraum = New System.Windows.Forms.ToolStripComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Terminliste.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.ColumnHeadersHeight = 28
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgv1_Index, Me.dgv1_Datum, Me.dgv1_TS, Me.dgv1_TD, Me.dgv1_TE, Me.dgv1_T, Me.dgv1_N, Me.dgv1_Behandler, Me.dgv1_BehandleIndex, Me.dgv1_Terminart, Me.dgv1_Rezeptdatum, Me.dgv1_Dringend})
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip_Terminliste
        Me.DataGridView1.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Font = My.MySettings.Default.Schriftart
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MaximumSize = New System.Drawing.Size(500, 400)
        Me.DataGridView1.MinimumSize = New System.Drawing.Size(171, 96)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(175, 152)
        Me.DataGridView1.TabIndex = 34
        Me.DataGridView1.TabStop = False
        '
        'dgv1_Index
        '
        Me.dgv1_Index.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Format = "N0"
        DataGridViewCellStyle1.NullValue = "0"
        Me.dgv1_Index.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgv1_Index.FillWeight = 50.0!
        Me.dgv1_Index.HeaderText = "Nr."
        Me.dgv1_Index.MaxInputLength = 5
        Me.dgv1_Index.MinimumWidth = 30
        Me.dgv1_Index.Name = "dgv1_Index"
        Me.dgv1_Index.ReadOnly = True
        Me.dgv1_Index.ToolTipText = "laufende Nummer"
        Me.dgv1_Index.Width = 30
        '
        'dgv1_Datum
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.dgv1_Datum.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgv1_Datum.FillWeight = 98.1552!
        Me.dgv1_Datum.HeaderText = "Tag, Datum"
        Me.dgv1_Datum.MaxInputLength = 10
        Me.dgv1_Datum.MinimumWidth = 40
        Me.dgv1_Datum.Name = "dgv1_Datum"
        Me.dgv1_Datum.ReadOnly = True
        Me.dgv1_Datum.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv1_Datum.ToolTipText = "Datum des Termins"
        '
        'dgv1_TS
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Format = "t"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.dgv1_TS.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgv1_TS.FillWeight = 80.83528!
        Me.dgv1_TS.HeaderText = "Zeit"
        Me.dgv1_TS.MaxInputLength = 5
        Me.dgv1_TS.MinimumWidth = 40
        Me.dgv1_TS.Name = "dgv1_TS"
        Me.dgv1_TS.ReadOnly = True
        Me.dgv1_TS.ToolTipText = "Uhrzeit des Termins"
        '
        'dgv1_TD
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.Format = "t"
        DataGridViewCellStyle16.NullValue = "00:00"
        Me.dgv1_TD.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgv1_TD.FillWeight = 80.32519!
        Me.dgv1_TD.HeaderText = "Dauer"
        Me.dgv1_TD.MaxInputLength = 5
        Me.dgv1_TD.MinimumWidth = 40
        Me.dgv1_TD.Name = "dgv1_TD"
        Me.dgv1_TD.ReadOnly = True
        Me.dgv1_TD.ToolTipText = "Dauer in Minuten"
        '
        'dgv1_TE
        '
        DataGridViewCellStyle11.Format = "t"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.dgv1_TE.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgv1_TE.FillWeight = 80.0!
        Me.dgv1_TE.HeaderText = "Ende"
        Me.dgv1_TE.MaxInputLength = 5
        Me.dgv1_TE.Name = "dgv1_TE"
        Me.dgv1_TE.ReadOnly = True
        Me.dgv1_TE.Visible = False
        '
        'dgv1_T
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv1_T.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgv1_T.FillWeight = 80.0!
        Me.dgv1_T.HeaderText = "Patient"
        Me.dgv1_T.MaxInputLength = 25
        Me.dgv1_T.MinimumWidth = 40
        Me.dgv1_T.Name = "dgv1_T"
        Me.dgv1_T.ReadOnly = True
        Me.dgv1_T.ToolTipText = "Name des Patienten"
        '
        'dgv1_N
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv1_N.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgv1_N.FillWeight = 80.0!
        Me.dgv1_N.HeaderText = "Rezept"
        Me.dgv1_N.MaxInputLength = 13
        Me.dgv1_N.MinimumWidth = 40
        Me.dgv1_N.Name = "dgv1_N"
        Me.dgv1_N.ReadOnly = True
        Me.dgv1_N.ToolTipText = "Rezeptcode"
        '
        'dgv1_Behandler
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv1_Behandler.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgv1_Behandler.FillWeight = 127.4817!
        Me.dgv1_Behandler.HeaderText = "Behandler"
        Me.dgv1_Behandler.MaxInputLength = 25
        Me.dgv1_Behandler.MinimumWidth = 60
        Me.dgv1_Behandler.Name = "dgv1_Behandler"
        Me.dgv1_Behandler.ReadOnly = True
        Me.dgv1_Behandler.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv1_Behandler.ToolTipText = "Name des Behandlers"
        '
        'dgv1_BehandleIndex
        '
        DataGridViewCellStyle15.Format = "N0"
        DataGridViewCellStyle15.NullValue = "0"
        Me.dgv1_BehandleIndex.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgv1_BehandleIndex.FillWeight = 5.0!
        Me.dgv1_BehandleIndex.HeaderText = "Behandlerindex"
        Me.dgv1_BehandleIndex.MaxInputLength = 2
        Me.dgv1_BehandleIndex.Name = "dgv1_BehandleIndex"
        Me.dgv1_BehandleIndex.ReadOnly = True
        Me.dgv1_BehandleIndex.Visible = False
        '
        'dgv1_Terminart
        '
        Me.dgv1_Terminart.HeaderText = "Art"
        Me.dgv1_Terminart.Name = "dgv1_Terminart"
        Me.dgv1_Terminart.ReadOnly = True
        Me.dgv1_Terminart.Visible = False
        '
        'dgv1_Rezeptdatum
        '
        Me.dgv1_Rezeptdatum.HeaderText = "Rezeptdatum"
        Me.dgv1_Rezeptdatum.MaxInputLength = 10
        Me.dgv1_Rezeptdatum.Name = "dgv1_Rezeptdatum"
        Me.dgv1_Rezeptdatum.ReadOnly = True
        Me.dgv1_Rezeptdatum.Visible = False
        '
        'dgv1_Dringend
        '
        Me.dgv1_Dringend.HeaderText = "Dringend"
        Me.dgv1_Dringend.Name = "dgv1_Dringend"
        Me.dgv1_Dringend.ReadOnly = True
        Me.dgv1_Dringend.Visible = False
        '
        'ContextMenuStrip_Terminliste
        '
        Me.ContextMenuStrip_Terminliste.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem3_Aktualisieren, Me.ToolStripSeparator1, Me.ToolStripMenuItem5_Terminzettel, Me.ToolStripMenuItem6_Anzeigen, Me.ToolStripSeparator2, Me.ToolStripMenuItem1})
        Me.ContextMenuStrip_Terminliste.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.ContextMenuStrip_Terminliste.Name = "ContextMenuStrip_VerfuegbareZeiten"
        Me.ContextMenuStrip_Terminliste.Size = New System.Drawing.Size(391, 136)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripMenuItem3.Enabled = False
        Me.ToolStripMenuItem3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(390, 24)
        Me.ToolStripMenuItem3.Text = "Terminliste"
        '
        'ToolStripMenuItem3_Aktualisieren
        '
        Me.ToolStripMenuItem3_Aktualisieren.Image = My.Resources.Resources.EvaIcons_Refresh
        Me.ToolStripMenuItem3_Aktualisieren.Name = "ToolStripMenuItem3_Aktualisieren"
        Me.ToolStripMenuItem3_Aktualisieren.Size = New System.Drawing.Size(390, 24)
        Me.ToolStripMenuItem3_Aktualisieren.Text = "Aktualsieren"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(387, 6)
        '
        'ToolStripMenuItem5_Terminzettel
        '
        Me.ToolStripMenuItem5_Terminzettel.Image = My.Resources.Resources.FeatherIcons_Printer_16
        Me.ToolStripMenuItem5_Terminzettel.Name = "ToolStripMenuItem5_Terminzettel"
        Me.ToolStripMenuItem5_Terminzettel.Size = New System.Drawing.Size(390, 24)
        Me.ToolStripMenuItem5_Terminzettel.Text = "Terminzettel erstellen (alle markierten Termine)"
        '
        'ToolStripMenuItem6_Anzeigen
        '
        Me.ToolStripMenuItem6_Anzeigen.Image = My.Resources.Resources.BootstrapIcons_CalendarDate
        Me.ToolStripMenuItem6_Anzeigen.Name = "ToolStripMenuItem6_Anzeigen"
        Me.ToolStripMenuItem6_Anzeigen.Size = New System.Drawing.Size(390, 24)
        Me.ToolStripMenuItem6_Anzeigen.Text = "Kalender anzeigen (erster markierter Termin)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(387, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1_Darstellungszeitraum})
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.FeatherIcons_Settings
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(390, 24)
        Me.ToolStripMenuItem1.Text = "Darstellungszeitraum (+-) in Wochen"
        '
        'ToolStripComboBox1_Darstellungszeitraum
        '
        Me.ToolStripComboBox1_Darstellungszeitraum.Items.AddRange(New Object() {"4", "12", "26", "52", "78", "104"})
        Me.ToolStripComboBox1_Darstellungszeitraum.Name = "ToolStripComboBox1_Darstellungszeitraum"
        Me.ToolStripComboBox1_Darstellungszeitraum.Size = New System.Drawing.Size(121, 28)
        Me.ToolStripComboBox1_Darstellungszeitraum.Text = My.MySettings.Default.Terminfolge_Darstellungszeitraum
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.MaximumSize = New System.Drawing.Size(600, 300)
        Me.Panel1.MinimumSize = New System.Drawing.Size(171, 96)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(175, 152)
        Me.Panel1.TabIndex = 35
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipTitle = "Assistent"
        '
        'UC_Assistent
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "UC_Assistent"
        Me.Size = New System.Drawing.Size(175, 152)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Terminliste.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ContextMenuStrip_Terminliste As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3_Aktualisieren As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5_Terminzettel As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6_Anzeigen As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1_Darstellungszeitraum As ToolStripComboBox
    Friend WithEvents dgv1_Index As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Datum As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_TS As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_TD As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_TE As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_T As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_N As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Behandler As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_BehandleIndex As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Terminart As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Rezeptdatum As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Dringend As DataGridViewCheckBoxColumn
End Class
