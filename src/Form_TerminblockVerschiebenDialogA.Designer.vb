<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_TerminblockVerschiebenDialogA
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
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Abbrechen = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbl_normal = New System.Windows.Forms.Label()
        Me.lbl_besonders = New System.Windows.Forms.Label()
        Me.GroupBox_Quelle = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Ziel = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dgv1 = New System.Windows.Forms.DataGridView()
        Me.dgv1_Datum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Beginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Dauer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Rezeptcode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Tag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Behandler = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_Zeile = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv2 = New System.Windows.Forms.DataGridView()
        Me.dgv2_Eintrag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv2_Beginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv2_Dauer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv3 = New System.Windows.Forms.DataGridView()
        Me.dgv3_Eintrag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv3_Beginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv3_Dauer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv4 = New System.Windows.Forms.DataGridView()
        Me.dgv4_Eintrag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv4_Beginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv4_Dauer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox_Quelle.SuspendLayout()
        Me.GroupBox_Ziel.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgv1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Controls.Add(Me.Button_Abbrechen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 496)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(884, 64)
        Me.Panel1.TabIndex = 3
        '
        'Button_OK
        '
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Image = My.Resources.Resources.MaterialLight_CheckBold_gruen
        Me.Button_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_OK.Location = New System.Drawing.Point(18, 9)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(180, 46)
        Me.Button_OK.TabIndex = 0
        Me.Button_OK.Text = "OK" & vbNewLine & "verschieben"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Abbrechen
        '
        Me.Button_Abbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Abbrechen.Location = New System.Drawing.Point(686, 9)
        Me.Button_Abbrechen.Name = "Button_Abbrechen"
        Me.Button_Abbrechen.Size = New System.Drawing.Size(180, 46)
        Me.Button_Abbrechen.TabIndex = 1
        Me.Button_Abbrechen.Text = "Abbrechen"
        Me.Button_Abbrechen.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lbl_besonders)
        Me.Panel2.Controls.Add(Me.lbl_normal)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 346)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(8, 4, 8, 4)
        Me.Panel2.Size = New System.Drawing.Size(884, 150)
        Me.Panel2.TabIndex = 2
        '
        'lbl_normal
        '
        Me.lbl_normal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_normal.Location = New System.Drawing.Point(8, 4)
        Me.lbl_normal.Size = New System.Drawing.Size(868, 142)
        Me.lbl_normal.Name = "lbl_normal"
        Me.lbl_normal.TabIndex = 0
        Me.lbl_normal.Text = "- Termin(e) verschieben -" & vbNewLine & vbNewLine &
                                    "Die in der linken Tabelle aufgelisteten Termine werden beim Verschieben zunächst entfernt (als Block verfügbar markiert) und anschließend gemäß der Einstellungen der rechten Tabelle eingefügt." & vbNewLine & vbNewLine &
                                    "Im oberen Dialogbereich sind optional Voreingestellte Zeitfenster auswählbar (vor/nach Termin bündig / nicht bündig)." & vbNewLine & vbNewLine &
                                    "Mit 'OK' werden Die Termine jetzt verschoben. Mit 'Abbrechen' wird die Aktion verworfen."
        '
        'lbl_besonders
        '
        Me.lbl_besonders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_besonders.Location = New System.Drawing.Point(8, 4)
        Me.lbl_besonders.Size = New System.Drawing.Size(868, 142)
        Me.lbl_besonders.ForeColor = System.Drawing.Color.Red
        Me.lbl_besonders.Name = "lbl_besonders"
        Me.lbl_besonders.TabIndex = 1
        Me.lbl_besonders.Text = "- Termin(e) verschieben - ACHTUNG: Die bestehenden Fahrten mussten gekürzt weden (bitte kontrollieren)!" & vbNewLine & vbNewLine &
                                    "Die in der linken Tabelle aufgelisteten Termine werden beim Verschieben zunächst entfernt (als Block verfügbar markiert) und anschließend gemäß der Einstellungen der rechten Tabelle eingefügt." & vbNewLine & vbNewLine &
                                    "Im oberen Dialogbereich sind optional Voreingestellte Zeitfenster auswählbar (vor/nach Termin bündig / nicht bündig)." & vbNewLine & vbNewLine &
                                    "Mit 'OK' werden Die Termine jetzt verschoben. Mit 'Abbrechen' wird die Aktion verworfen."
        Me.lbl_besonders.Visible = False
        '
        'GroupBox_Quelle
        '
        Me.GroupBox_Quelle.Controls.Add(Me.dgv1)
        Me.GroupBox_Quelle.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox_Quelle.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox_Quelle.Name = "GroupBox_Quelle"
        Me.GroupBox_Quelle.Padding = New System.Windows.Forms.Padding(6)
        Me.GroupBox_Quelle.Size = New System.Drawing.Size(470, 346)
        Me.GroupBox_Quelle.TabIndex = 0
        Me.GroupBox_Quelle.TabStop = False
        Me.GroupBox_Quelle.Text = "Quelle"
        '
        'GroupBox_Ziel
        '
        Me.GroupBox_Ziel.Controls.Add(Me.TabControl1)
        Me.GroupBox_Ziel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_Ziel.Location = New System.Drawing.Point(470, 0)
        Me.GroupBox_Ziel.Name = "GroupBox_Ziel"
        Me.GroupBox_Ziel.Padding = New System.Windows.Forms.Padding(6)
        Me.GroupBox_Ziel.Size = New System.Drawing.Size(414, 346)
        Me.GroupBox_Ziel.TabIndex = 1
        Me.GroupBox_Ziel.TabStop = False
        Me.GroupBox_Ziel.Text = "Ziel"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(6, 22)
        Me.TabControl1.Size = New System.Drawing.Size(402, 318)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dgv2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(394, 288)
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "vor Termin bündig"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgv3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(394, 288)
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "nach Termin bündig"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.dgv4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 26)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(394, 288)
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "nicht bündig"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'dgv1
        '
        Me.dgv1.AllowUserToAddRows = False
        Me.dgv1.AllowUserToDeleteRows = False
        Me.dgv1.AllowUserToResizeRows = False
        Me.dgv1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgv1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgv1_Datum, Me.dgv1_Beginn, Me.dgv1_Dauer, Me.dgv1_Name, Me.dgv1_Rezeptcode, Me.dgv1_Tag, Me.dgv1_Behandler, Me.dgv1_Zeile})
        Me.dgv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv1.Location = New System.Drawing.Point(6, 22)
        Me.dgv1.Size = New System.Drawing.Size(458, 318)
        Me.dgv1.MultiSelect = False
        Me.dgv1.Name = "dgv1"
        Me.dgv1.ReadOnly = True
        Me.dgv1.RowHeadersVisible = False
        Me.dgv1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv1.TabIndex = 0
        '
        'dgv1_Datum
        '
        Me.dgv1_Datum.HeaderText = "Datum"
        Me.dgv1_Datum.Name = "dgv1_Datum"
        Me.dgv1_Datum.ReadOnly = True
        Me.dgv1_Datum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv1_Datum.Width = 90
        '
        'dgv1_Beginn
        '
        Me.dgv1_Beginn.HeaderText = "Beginn"
        Me.dgv1_Beginn.Name = "dgv1_Beginn"
        Me.dgv1_Beginn.ReadOnly = True
        Me.dgv1_Beginn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv1_Beginn.Width = 60
        '
        'dgv1_Dauer
        '
        Me.dgv1_Dauer.HeaderText = "Dauer"
        Me.dgv1_Dauer.Name = "dgv1_Dauer"
        Me.dgv1_Dauer.ReadOnly = True
        Me.dgv1_Dauer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv1_Dauer.Width = 50
        '
        'dgv1_Name
        '
        Me.dgv1_Name.HeaderText = "Name / Text"
        Me.dgv1_Name.Name = "dgv1_Name"
        Me.dgv1_Name.ReadOnly = True
        Me.dgv1_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv1_Name.Width = 120
        '
        'dgv1_Rezeptcode
        '
        Me.dgv1_Rezeptcode.HeaderText = "Rezeptcode"
        Me.dgv1_Rezeptcode.Name = "dgv1_Rezeptcode"
        Me.dgv1_Rezeptcode.ReadOnly = True
        Me.dgv1_Rezeptcode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv1_Rezeptcode.Width = 100
        '
        'dgv1_Tag
        '
        Me.dgv1_Tag.HeaderText = "Tag"
        Me.dgv1_Tag.Name = "dgv1_Tag"
        Me.dgv1_Tag.ReadOnly = True
        Me.dgv1_Tag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv1_Tag.Visible = False
        '
        'dgv1_Behandler
        '
        Me.dgv1_Behandler.HeaderText = "Behandler"
        Me.dgv1_Behandler.Name = "dgv1_Behandler"
        Me.dgv1_Behandler.ReadOnly = True
        Me.dgv1_Behandler.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv1_Behandler.Visible = False
        '
        'dgv1_Zeile
        '
        Me.dgv1_Zeile.HeaderText = "Zeile"
        Me.dgv1_Zeile.Name = "dgv1_Zeile"
        Me.dgv1_Zeile.ReadOnly = True
        Me.dgv1_Zeile.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv1_Zeile.Visible = False
        '
        'dgv2
        '
        Me.dgv2.AllowUserToAddRows = False
        Me.dgv2.AllowUserToDeleteRows = False
        Me.dgv2.AllowUserToResizeRows = False
        Me.dgv2.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgv2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgv2_Eintrag, Me.dgv2_Beginn, Me.dgv2_Dauer})
        Me.dgv2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv2.Location = New System.Drawing.Point(3, 3)
        Me.dgv2.Size = New System.Drawing.Size(388, 282)
        Me.dgv2.MultiSelect = False
        Me.dgv2.Name = "dgv2"
        Me.dgv2.ReadOnly = True
        Me.dgv2.RowHeadersVisible = False
        Me.dgv2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv2.TabIndex = 0
        '
        'dgv2_Eintrag
        '
        Me.dgv2_Eintrag.HeaderText = "Eintrag"
        Me.dgv2_Eintrag.Name = "dgv2_Eintrag"
        Me.dgv2_Eintrag.ReadOnly = True
        Me.dgv2_Eintrag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv2_Eintrag.Width = 160
        '
        'dgv2_Beginn
        '
        Me.dgv2_Beginn.HeaderText = "Beginn"
        Me.dgv2_Beginn.Name = "dgv2_Beginn"
        Me.dgv2_Beginn.ReadOnly = True
        Me.dgv2_Beginn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv2_Beginn.Width = 70
        '
        'dgv2_Dauer
        '
        Me.dgv2_Dauer.HeaderText = "Dauer (Min.)"
        Me.dgv2_Dauer.Name = "dgv2_Dauer"
        Me.dgv2_Dauer.ReadOnly = True
        Me.dgv2_Dauer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv2_Dauer.Width = 90
        '
        'dgv3
        '
        Me.dgv3.AllowUserToAddRows = False
        Me.dgv3.AllowUserToDeleteRows = False
        Me.dgv3.AllowUserToResizeRows = False
        Me.dgv3.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgv3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgv3_Eintrag, Me.dgv3_Beginn, Me.dgv3_Dauer})
        Me.dgv3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv3.Location = New System.Drawing.Point(3, 3)
        Me.dgv3.Size = New System.Drawing.Size(388, 282)
        Me.dgv3.MultiSelect = False
        Me.dgv3.Name = "dgv3"
        Me.dgv3.ReadOnly = True
        Me.dgv3.RowHeadersVisible = False
        Me.dgv3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv3.TabIndex = 0
        '
        'dgv3_Eintrag
        '
        Me.dgv3_Eintrag.HeaderText = "Eintrag"
        Me.dgv3_Eintrag.Name = "dgv3_Eintrag"
        Me.dgv3_Eintrag.ReadOnly = True
        Me.dgv3_Eintrag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv3_Eintrag.Width = 160
        '
        'dgv3_Beginn
        '
        Me.dgv3_Beginn.HeaderText = "Beginn"
        Me.dgv3_Beginn.Name = "dgv3_Beginn"
        Me.dgv3_Beginn.ReadOnly = True
        Me.dgv3_Beginn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv3_Beginn.Width = 70
        '
        'dgv3_Dauer
        '
        Me.dgv3_Dauer.HeaderText = "Dauer (Min.)"
        Me.dgv3_Dauer.Name = "dgv3_Dauer"
        Me.dgv3_Dauer.ReadOnly = True
        Me.dgv3_Dauer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv3_Dauer.Width = 90
        '
        'dgv4
        '
        Me.dgv4.AllowUserToAddRows = False
        Me.dgv4.AllowUserToDeleteRows = False
        Me.dgv4.AllowUserToResizeRows = False
        Me.dgv4.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgv4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgv4_Eintrag, Me.dgv4_Beginn, Me.dgv4_Dauer})
        Me.dgv4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv4.Location = New System.Drawing.Point(3, 3)
        Me.dgv4.Size = New System.Drawing.Size(388, 282)
        Me.dgv4.MultiSelect = False
        Me.dgv4.Name = "dgv4"
        Me.dgv4.ReadOnly = True
        Me.dgv4.RowHeadersVisible = False
        Me.dgv4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv4.TabIndex = 0
        '
        'dgv4_Eintrag
        '
        Me.dgv4_Eintrag.HeaderText = "Eintrag"
        Me.dgv4_Eintrag.Name = "dgv4_Eintrag"
        Me.dgv4_Eintrag.ReadOnly = True
        Me.dgv4_Eintrag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv4_Eintrag.Width = 160
        '
        'dgv4_Beginn
        '
        Me.dgv4_Beginn.HeaderText = "Beginn"
        Me.dgv4_Beginn.Name = "dgv4_Beginn"
        Me.dgv4_Beginn.ReadOnly = True
        Me.dgv4_Beginn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv4_Beginn.Width = 70
        '
        'dgv4_Dauer
        '
        Me.dgv4_Dauer.HeaderText = "Dauer (Min.)"
        Me.dgv4_Dauer.Name = "dgv4_Dauer"
        Me.dgv4_Dauer.ReadOnly = True
        Me.dgv4_Dauer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgv4_Dauer.Width = 90
        '
        'Form_TerminblockVerschiebenDialogA
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Abbrechen
        Me.ClientSize = New System.Drawing.Size(884, 560)
        Me.Controls.Add(Me.GroupBox_Ziel)
        Me.Controls.Add(Me.GroupBox_Quelle)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(700, 450)
        Me.Name = "Form_TerminblockVerschiebenDialogA"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Terminblock verschieben - Details"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox_Quelle.ResumeLayout(False)
        Me.GroupBox_Ziel.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        CType(Me.dgv1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button_OK As Button
    Friend WithEvents Button_Abbrechen As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lbl_normal As Label
    Friend WithEvents lbl_besonders As Label
    Friend WithEvents GroupBox_Quelle As GroupBox
    Friend WithEvents GroupBox_Ziel As GroupBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents dgv1 As DataGridView
    Friend WithEvents dgv1_Datum As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Beginn As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Dauer As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Name As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Rezeptcode As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Tag As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Behandler As DataGridViewTextBoxColumn
    Friend WithEvents dgv1_Zeile As DataGridViewTextBoxColumn
    Friend WithEvents dgv2 As DataGridView
    Friend WithEvents dgv2_Eintrag As DataGridViewTextBoxColumn
    Friend WithEvents dgv2_Beginn As DataGridViewTextBoxColumn
    Friend WithEvents dgv2_Dauer As DataGridViewTextBoxColumn
    Friend WithEvents dgv3 As DataGridView
    Friend WithEvents dgv3_Eintrag As DataGridViewTextBoxColumn
    Friend WithEvents dgv3_Beginn As DataGridViewTextBoxColumn
    Friend WithEvents dgv3_Dauer As DataGridViewTextBoxColumn
    Friend WithEvents dgv4 As DataGridView
    Friend WithEvents dgv4_Eintrag As DataGridViewTextBoxColumn
    Friend WithEvents dgv4_Beginn As DataGridViewTextBoxColumn
    Friend WithEvents dgv4_Dauer As DataGridViewTextBoxColumn
End Class
