<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_KalenderHeader
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbl_Wochentag = New System.Windows.Forms.Label()
        Me.lbl_Datum = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbl_WAZ = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Behandler1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Behandler2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Behandler3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Behandler4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Behandler5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Behandler6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Behandler7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Wochentag
        '
        Me.lbl_Wochentag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Wochentag.BackColor = System.Drawing.SystemColors.Window
        Me.lbl_Wochentag.Font = New System.Drawing.Font("Courier New", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lbl_Wochentag.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_Wochentag.Location = New System.Drawing.Point(2, 2)
        Me.lbl_Wochentag.Margin = New System.Windows.Forms.Padding(1)
        Me.lbl_Wochentag.Name = "lbl_Wochentag"
        Me.lbl_Wochentag.Size = New System.Drawing.Size(197, 28)
        Me.lbl_Wochentag.TabIndex = 8
        Me.lbl_Wochentag.Text = "Wochentag"
        Me.lbl_Wochentag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Datum
        '
        Me.lbl_Datum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Datum.BackColor = System.Drawing.SystemColors.Window
        Me.lbl_Datum.Font = New System.Drawing.Font("Courier New", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lbl_Datum.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_Datum.Location = New System.Drawing.Point(2, 30)
        Me.lbl_Datum.Margin = New System.Windows.Forms.Padding(1)
        Me.lbl_Datum.Name = "lbl_Datum"
        Me.lbl_Datum.Size = New System.Drawing.Size(197, 30)
        Me.lbl_Datum.TabIndex = 9
        Me.lbl_Datum.Text = "Datum"
        Me.lbl_Datum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(2)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeight = 57
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(2, 63)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridView1.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView1.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DataGridView1.RowTemplate.DefaultCellStyle.Padding = New System.Windows.Forms.Padding(2)
        Me.DataGridView1.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowTemplate.DividerHeight = 2
        Me.DataGridView1.RowTemplate.Height = 58
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.Size = New System.Drawing.Size(200, 53)
        Me.DataGridView1.TabIndex = 10
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.DividerWidth = 1
        Me.Column1.HeaderText = "Column1"
        Me.Column1.MinimumWidth = 25
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.DividerWidth = 1
        Me.Column2.HeaderText = "Column2"
        Me.Column2.MinimumWidth = 25
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.DividerWidth = 1
        Me.Column3.HeaderText = "Column3"
        Me.Column3.MinimumWidth = 25
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column4.DividerWidth = 1
        Me.Column4.HeaderText = "Column4"
        Me.Column4.MinimumWidth = 25
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column5.DividerWidth = 1
        Me.Column5.HeaderText = "Column5"
        Me.Column5.MinimumWidth = 25
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column6.DividerWidth = 1
        Me.Column6.HeaderText = "Column6"
        Me.Column6.MinimumWidth = 25
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        'Column7
        '
        Me.Column7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column7.DividerWidth = 1
        Me.Column7.HeaderText = "Column7"
        Me.Column7.MinimumWidth = 25
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'lbl_WAZ
        '
        Me.lbl_WAZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_WAZ.AutoEllipsis = True
        Me.lbl_WAZ.BackColor = System.Drawing.SystemColors.Window
        Me.lbl_WAZ.Font = New System.Drawing.Font("Courier New", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lbl_WAZ.ForeColor = System.Drawing.Color.Red
        Me.lbl_WAZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_WAZ.Location = New System.Drawing.Point(2, 30)
        Me.lbl_WAZ.Margin = New System.Windows.Forms.Padding(1)
        Me.lbl_WAZ.Name = "lbl_WAZ"
        Me.lbl_WAZ.Size = New System.Drawing.Size(197, 30)
        Me.lbl_WAZ.TabIndex = 11
        Me.lbl_WAZ.Text = "WAZ / Dauertermine"
        Me.lbl_WAZ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Behandler1ToolStripMenuItem, Me.Behandler2ToolStripMenuItem, Me.Behandler3ToolStripMenuItem, Me.Behandler4ToolStripMenuItem, Me.Behandler5ToolStripMenuItem, Me.Behandler6ToolStripMenuItem, Me.Behandler7ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(154, 172)
        Me.ContextMenuStrip1.Text = "Behandler wählen"
        '
        'Behandler1ToolStripMenuItem
        '
        Me.Behandler1ToolStripMenuItem.Name = "Behandler1ToolStripMenuItem"
        Me.Behandler1ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.Behandler1ToolStripMenuItem.Tag = "0"
        Me.Behandler1ToolStripMenuItem.Text = "Behandler1"
        '
        'Behandler2ToolStripMenuItem
        '
        Me.Behandler2ToolStripMenuItem.Name = "Behandler2ToolStripMenuItem"
        Me.Behandler2ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.Behandler2ToolStripMenuItem.Tag = "1"
        Me.Behandler2ToolStripMenuItem.Text = "Behandler2"
        '
        'Behandler3ToolStripMenuItem
        '
        Me.Behandler3ToolStripMenuItem.Name = "Behandler3ToolStripMenuItem"
        Me.Behandler3ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.Behandler3ToolStripMenuItem.Tag = "2"
        Me.Behandler3ToolStripMenuItem.Text = "Behandler3"
        '
        'Behandler4ToolStripMenuItem
        '
        Me.Behandler4ToolStripMenuItem.Name = "Behandler4ToolStripMenuItem"
        Me.Behandler4ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.Behandler4ToolStripMenuItem.Tag = "3"
        Me.Behandler4ToolStripMenuItem.Text = "Behandler4"
        '
        'Behandler5ToolStripMenuItem
        '
        Me.Behandler5ToolStripMenuItem.Name = "Behandler5ToolStripMenuItem"
        Me.Behandler5ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.Behandler5ToolStripMenuItem.Tag = "4"
        Me.Behandler5ToolStripMenuItem.Text = "Behandler5"
        '
        'Behandler6ToolStripMenuItem
        '
        Me.Behandler6ToolStripMenuItem.Name = "Behandler6ToolStripMenuItem"
        Me.Behandler6ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.Behandler6ToolStripMenuItem.Tag = "5"
        Me.Behandler6ToolStripMenuItem.Text = "Behandler6"
        '
        'Behandler7ToolStripMenuItem
        '
        Me.Behandler7ToolStripMenuItem.Name = "Behandler7ToolStripMenuItem"
        Me.Behandler7ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.Behandler7ToolStripMenuItem.Tag = "6"
        Me.Behandler7ToolStripMenuItem.Text = "Behandler7"
        '
        'UC_KalenderHeader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lbl_WAZ)
        Me.Controls.Add(Me.lbl_Wochentag)
        Me.Controls.Add(Me.lbl_Datum)
        Me.Controls.Add(Me.DataGridView1)
        Me.MaximumSize = New System.Drawing.Size(2800, 120)
        Me.MinimumSize = New System.Drawing.Size(20, 80)
        Me.Name = "UC_KalenderHeader"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(204, 118)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents lbl_Wochentag As Label
    Public WithEvents lbl_Datum As Label
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Public WithEvents lbl_WAZ As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents Behandler1ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Behandler2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Behandler3ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Behandler4ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Behandler5ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Behandler6ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Behandler7ToolStripMenuItem As ToolStripMenuItem
End Class
