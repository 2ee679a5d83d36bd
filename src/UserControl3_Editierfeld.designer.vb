<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UserControl3_Editierfeld
    Inherits System.Windows.Forms.UserControl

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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel_T = New System.Windows.Forms.TableLayoutPanel()
        Me.T_Neu = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel_N = New System.Windows.Forms.TableLayoutPanel()
        Me.N_Neu = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel_Behandler = New System.Windows.Forms.TableLayoutPanel()
        Me.Behandler_Neu = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel_Datum = New System.Windows.Forms.TableLayoutPanel()
        Me.Datum_Neu = New System.Windows.Forms.DateTimePicker()
        Me.TableLayoutPanel_TS = New System.Windows.Forms.TableLayoutPanel()
        Me.TS_Neu = New System.Windows.Forms.DateTimePicker()
        Me.TableLayoutPanel_TD = New System.Windows.Forms.TableLayoutPanel()
        Me.TD_Neu = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel_TE = New System.Windows.Forms.TableLayoutPanel()
        Me.TE_Neu = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ToolTip_N = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip_Default = New System.Windows.Forms.ToolTip(Me.components)
        Me.TerminVerschieben = New System.Windows.Forms.Button()
        Me.TerminNeuAnlegen = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel_T.SuspendLayout()
        Me.TableLayoutPanel_N.SuspendLayout()
        Me.TableLayoutPanel_Behandler.SuspendLayout()
        Me.TableLayoutPanel_Datum.SuspendLayout()
        Me.TableLayoutPanel_TS.SuspendLayout()
        Me.TableLayoutPanel_TD.SuspendLayout()
        Me.TableLayoutPanel_TE.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel_T, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel_N, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel_Behandler, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel_Datum, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel_TS, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel_TD, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel_TE, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.MaximumSize = New System.Drawing.Size(450, 160)
        Me.TableLayoutPanel1.MinimumSize = New System.Drawing.Size(300, 136)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(380, 136)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'TableLayoutPanel_T
        '
        Me.TableLayoutPanel_T.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel_T.ColumnCount = 1
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel_T, 2)
        Me.TableLayoutPanel_T.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_T.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_T.Controls.Add(Me.T_Neu, 0, 0)
        Me.TableLayoutPanel_T.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_T.Location = New System.Drawing.Point(127, 1)
        Me.TableLayoutPanel_T.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_T.Name = "TableLayoutPanel_T"
        Me.TableLayoutPanel_T.RowCount = 1
        Me.TableLayoutPanel_T.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_T.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_T.Size = New System.Drawing.Size(252, 32)
        Me.TableLayoutPanel_T.TabIndex = 149
        '
        'T_Neu
        '
        Me.T_Neu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_Neu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.T_Neu.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.T_Neu.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.T_Neu.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.T_Neu.Location = New System.Drawing.Point(4, 8)
        Me.T_Neu.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.T_Neu.MaxLength = 25
        Me.T_Neu.Name = "T_Neu"
        Me.T_Neu.Size = New System.Drawing.Size(244, 15)
        Me.T_Neu.TabIndex = 1
        Me.ToolTip_Default.SetToolTip(Me.T_Neu, "Name des Patienten, ggf. Geburtsdatum")
        Me.T_Neu.WordWrap = False
        '
        'TableLayoutPanel_N
        '
        Me.TableLayoutPanel_N.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel_N.ColumnCount = 1
        Me.TableLayoutPanel_N.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_N.Controls.Add(Me.N_Neu, 0, 0)
        Me.TableLayoutPanel_N.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TableLayoutPanel_N.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_N.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.TableLayoutPanel_N.Location = New System.Drawing.Point(127, 34)
        Me.TableLayoutPanel_N.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_N.Name = "TableLayoutPanel_N"
        Me.TableLayoutPanel_N.RowCount = 1
        Me.TableLayoutPanel_N.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_N.Size = New System.Drawing.Size(125, 32)
        Me.TableLayoutPanel_N.TabIndex = 150
        '
        'N_Neu
        '
        Me.N_Neu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.N_Neu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.N_Neu.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.N_Neu.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.N_Neu.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.N_Neu.Location = New System.Drawing.Point(4, 8)
        Me.N_Neu.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.N_Neu.MaxLength = 13
        Me.N_Neu.Name = "N_Neu"
        Me.N_Neu.Size = New System.Drawing.Size(117, 15)
        Me.N_Neu.TabIndex = 2
        Me.N_Neu.WordWrap = False
        '
        'TableLayoutPanel_Behandler
        '
        Me.TableLayoutPanel_Behandler.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel_Behandler.ColumnCount = 1
        Me.TableLayoutPanel_Behandler.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Behandler.Controls.Add(Me.Behandler_Neu, 0, 0)
        Me.TableLayoutPanel_Behandler.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Behandler.Location = New System.Drawing.Point(253, 34)
        Me.TableLayoutPanel_Behandler.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_Behandler.Name = "TableLayoutPanel_Behandler"
        Me.TableLayoutPanel_Behandler.RowCount = 1
        Me.TableLayoutPanel_Behandler.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Behandler.Size = New System.Drawing.Size(126, 32)
        Me.TableLayoutPanel_Behandler.TabIndex = 11
        '
        'Behandler_Neu
        '
        Me.Behandler_Neu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Behandler_Neu.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Behandler_Neu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Behandler_Neu.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.Behandler_Neu.ItemHeight = 16
        Me.Behandler_Neu.Location = New System.Drawing.Point(5, 5)
        Me.Behandler_Neu.Name = "Behandler_Neu"
        Me.Behandler_Neu.Size = New System.Drawing.Size(116, 24)
        Me.Behandler_Neu.TabIndex = 6
        Me.ToolTip_Default.SetToolTip(Me.Behandler_Neu, "Behandler wählen")
        '
        'TableLayoutPanel_Datum
        '
        Me.TableLayoutPanel_Datum.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel_Datum.ColumnCount = 1
        Me.TableLayoutPanel_Datum.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Datum.Controls.Add(Me.Datum_Neu, 0, 0)
        Me.TableLayoutPanel_Datum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Datum.Location = New System.Drawing.Point(127, 67)
        Me.TableLayoutPanel_Datum.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_Datum.Name = "TableLayoutPanel_Datum"
        Me.TableLayoutPanel_Datum.RowCount = 1
        Me.TableLayoutPanel_Datum.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Datum.Size = New System.Drawing.Size(125, 32)
        Me.TableLayoutPanel_Datum.TabIndex = 11
        '
        'Datum_Neu
        '
        Me.Datum_Neu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Datum_Neu.CustomFormat = "yyyy-MM-dd"
        Me.Datum_Neu.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Datum_Neu.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.Datum_Neu.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Datum_Neu.Location = New System.Drawing.Point(5, 5)
        Me.Datum_Neu.Name = "Datum_Neu"
        Me.Datum_Neu.Size = New System.Drawing.Size(115, 22)
        Me.Datum_Neu.TabIndex = 3
        Me.ToolTip_Default.SetToolTip(Me.Datum_Neu, "Behandlungsdatum")
        Me.Datum_Neu.Value = New Date(2020, 7, 27, 0, 0, 0, 0)
        '
        'TableLayoutPanel_TS
        '
        Me.TableLayoutPanel_TS.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel_TS.ColumnCount = 1
        Me.TableLayoutPanel_TS.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_TS.Controls.Add(Me.TS_Neu, 0, 0)
        Me.TableLayoutPanel_TS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_TS.Location = New System.Drawing.Point(253, 67)
        Me.TableLayoutPanel_TS.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_TS.Name = "TableLayoutPanel_TS"
        Me.TableLayoutPanel_TS.RowCount = 1
        Me.TableLayoutPanel_TS.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_TS.Size = New System.Drawing.Size(126, 32)
        Me.TableLayoutPanel_TS.TabIndex = 11
        '
        'TS_Neu
        '
        Me.TS_Neu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TS_Neu.CustomFormat = "HH:mm"
        Me.TS_Neu.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TS_Neu.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.TS_Neu.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TS_Neu.Location = New System.Drawing.Point(5, 5)
        Me.TS_Neu.Name = "TS_Neu"
        Me.TS_Neu.ShowUpDown = True
        Me.TS_Neu.Size = New System.Drawing.Size(116, 22)
        Me.TS_Neu.TabIndex = 4
        Me.ToolTip_Default.SetToolTip(Me.TS_Neu, "Behandlungszeit")
        Me.TS_Neu.Value = New Date(2020, 7, 27, 0, 0, 0, 0)
        '
        'TableLayoutPanel_TD
        '
        Me.TableLayoutPanel_TD.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel_TD.ColumnCount = 1
        Me.TableLayoutPanel_TD.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_TD.Controls.Add(Me.TD_Neu, 0, 0)
        Me.TableLayoutPanel_TD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_TD.Location = New System.Drawing.Point(127, 100)
        Me.TableLayoutPanel_TD.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_TD.Name = "TableLayoutPanel_TD"
        Me.TableLayoutPanel_TD.RowCount = 1
        Me.TableLayoutPanel_TD.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_TD.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_TD.Size = New System.Drawing.Size(125, 35)
        Me.TableLayoutPanel_TD.TabIndex = 151
        Me.ToolTip_Default.SetToolTip(Me.TableLayoutPanel_TD, "Behandlungsdauer (Minuten)")
        '
        'TD_Neu
        '
        Me.TD_Neu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TD_Neu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TD_Neu.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TD_Neu.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TD_Neu.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.TD_Neu.Location = New System.Drawing.Point(4, 10)
        Me.TD_Neu.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TD_Neu.MaxLength = 3
        Me.TD_Neu.Name = "TD_Neu"
        Me.TD_Neu.Size = New System.Drawing.Size(117, 15)
        Me.TD_Neu.TabIndex = 148
        Me.TD_Neu.WordWrap = False
        '
        'TableLayoutPanel_TE
        '
        Me.TableLayoutPanel_TE.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel_TE.ColumnCount = 1
        Me.TableLayoutPanel_TE.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_TE.Controls.Add(Me.TE_Neu, 0, 0)
        Me.TableLayoutPanel_TE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_TE.Location = New System.Drawing.Point(253, 100)
        Me.TableLayoutPanel_TE.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_TE.Name = "TableLayoutPanel_TE"
        Me.TableLayoutPanel_TE.RowCount = 1
        Me.TableLayoutPanel_TE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_TE.Size = New System.Drawing.Size(126, 35)
        Me.TableLayoutPanel_TE.TabIndex = 11
        '
        'TE_Neu
        '
        Me.TE_Neu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TE_Neu.CustomFormat = "HH:mm"
        Me.TE_Neu.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TE_Neu.Enabled = False
        Me.TE_Neu.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.TE_Neu.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TE_Neu.Location = New System.Drawing.Point(5, 6)
        Me.TE_Neu.Name = "TE_Neu"
        Me.TE_Neu.ShowUpDown = True
        Me.TE_Neu.Size = New System.Drawing.Size(116, 22)
        Me.TE_Neu.TabIndex = 145
        Me.TE_Neu.TabStop = False
        Me.ToolTip_Default.SetToolTip(Me.TE_Neu, "Behandlungsende")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(4, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(119, 35)
        Me.Label4.TabIndex = 129
        Me.Label4.Text = "Dauer / Ende:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(4, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 32)
        Me.Label5.TabIndex = 128
        Me.Label5.Text = "Termin:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(4, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 32)
        Me.Label6.TabIndex = 127
        Me.Label6.Text = "Rezept / Behandler:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(4, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(119, 32)
        Me.Label7.TabIndex = 126
        Me.Label7.Text = "Name:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.UseMnemonic = False
        '
        'ToolTip_N
        '
        Me.ToolTip_N.AutoPopDelay = 50000
        Me.ToolTip_N.InitialDelay = 500
        Me.ToolTip_N.IsBalloon = True
        Me.ToolTip_N.ReshowDelay = 100
        Me.ToolTip_N.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip_N.ToolTipTitle = "Rezeptcode"
        '
        'ToolTip_Default
        '
        Me.ToolTip_Default.AutoPopDelay = 50000
        Me.ToolTip_Default.InitialDelay = 500
        Me.ToolTip_Default.IsBalloon = True
        Me.ToolTip_Default.ReshowDelay = 100
        Me.ToolTip_Default.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip_Default.ToolTipTitle = "Eingabe"
        '
        'TerminVerschieben
        '
        Me.TerminVerschieben.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TerminVerschieben.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TerminVerschieben.Enabled = False
        Me.TerminVerschieben.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.TerminVerschieben.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TerminVerschieben.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TerminVerschieben.Location = New System.Drawing.Point(94, 139)
        Me.TerminVerschieben.Margin = New System.Windows.Forms.Padding(0)
        Me.TerminVerschieben.MaximumSize = New System.Drawing.Size(80, 40)
        Me.TerminVerschieben.MinimumSize = New System.Drawing.Size(80, 40)
        Me.TerminVerschieben.Name = "TerminVerschieben"
        Me.TerminVerschieben.Size = New System.Drawing.Size(80, 40)
        Me.TerminVerschieben.TabIndex = 10
        Me.TerminVerschieben.Text = "ändern, schieben"
        Me.ToolTip_Default.SetToolTip(Me.TerminVerschieben, "Termin ändern / verschieben:" & vbCrLf & vbCrLf & "1. Zuerst wird der ürsprünglicher Termin entfernt (=verfügbar)," & vbCrLf & "2. dann wird der neue Termin gespeichert" & vbCrLf)
        Me.TerminVerschieben.UseVisualStyleBackColor = True
        '
        'TerminNeuAnlegen
        '
        Me.TerminNeuAnlegen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TerminNeuAnlegen.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TerminNeuAnlegen.Enabled = False
        Me.TerminNeuAnlegen.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.TerminNeuAnlegen.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TerminNeuAnlegen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TerminNeuAnlegen.Location = New System.Drawing.Point(7, 139)
        Me.TerminNeuAnlegen.MaximumSize = New System.Drawing.Size(80, 40)
        Me.TerminNeuAnlegen.MinimumSize = New System.Drawing.Size(80, 40)
        Me.TerminNeuAnlegen.Name = "TerminNeuAnlegen"
        Me.TerminNeuAnlegen.Size = New System.Drawing.Size(80, 40)
        Me.TerminNeuAnlegen.TabIndex = 9
        Me.TerminNeuAnlegen.Text = "neu anlegen"
        Me.ToolTip_Default.SetToolTip(Me.TerminNeuAnlegen, "Termin neu anlegen, ursprünglicher Termin bleibt erhalten")
        Me.TerminNeuAnlegen.UseVisualStyleBackColor = True
        '
        'UserControl3_Editierfeld
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(380, 180)
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TerminVerschieben)
        Me.Controls.Add(Me.TerminNeuAnlegen)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximumSize = New System.Drawing.Size(500, 200)
        Me.MinimumSize = New System.Drawing.Size(300, 180)
        Me.Name = "UserControl3_Editierfeld"
        Me.Size = New System.Drawing.Size(380, 180)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel_T.ResumeLayout(False)
        Me.TableLayoutPanel_T.PerformLayout()
        Me.TableLayoutPanel_N.ResumeLayout(False)
        Me.TableLayoutPanel_N.PerformLayout()
        Me.TableLayoutPanel_Behandler.ResumeLayout(False)
        Me.TableLayoutPanel_Datum.ResumeLayout(False)
        Me.TableLayoutPanel_TS.ResumeLayout(False)
        Me.TableLayoutPanel_TD.ResumeLayout(False)
        Me.TableLayoutPanel_TD.PerformLayout()
        Me.TableLayoutPanel_TE.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel_T As TableLayoutPanel
    Friend WithEvents TableLayoutPanel_N As TableLayoutPanel
    Friend WithEvents TableLayoutPanel_TD As TableLayoutPanel
    Friend WithEvents TableLayoutPanel_Behandler As TableLayoutPanel
    Friend WithEvents TableLayoutPanel_TE As TableLayoutPanel
    Friend WithEvents TableLayoutPanel_Datum As TableLayoutPanel
    Friend WithEvents TableLayoutPanel_TS As TableLayoutPanel
    '
    ' TERMIN Editieren
    '
    Public WithEvents TE_Neu As DateTimePicker
    Public WithEvents Datum_Neu As DateTimePicker
    Public WithEvents N_Neu As TextBox
    Public WithEvents TS_Neu As DateTimePicker
    Public WithEvents T_Neu As TextBox
    Public WithEvents Behandler_Neu As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Public WithEvents TerminNeuAnlegen As Button
    Public WithEvents TerminVerschieben As Button
    Public WithEvents TD_Neu As TextBox
    Public WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label7 As Label
    Friend WithEvents ToolTip_N As ToolTip
    Friend WithEvents ToolTip_Default As ToolTip
End Class
