<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_Stammdatenansicht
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
        Me.GroupBox_Termin = New System.Windows.Forms.GroupBox()
        Me.Label_Termin = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Feld = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Wert = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.GroupBox_Termin.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox_Termin
        '
        Me.GroupBox_Termin.Controls.Add(Me.Label_Termin)
        Me.GroupBox_Termin.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Dialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.GroupBox_Termin.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox_Termin.Font = My.MySettings.Default.Schriftart_Dialog
        Me.GroupBox_Termin.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox_Termin.Name = "GroupBox_Termin"
        Me.GroupBox_Termin.Size = New System.Drawing.Size(524, 64)
        Me.GroupBox_Termin.TabIndex = 0
        Me.GroupBox_Termin.TabStop = False
        Me.GroupBox_Termin.Text = "Termin"
        '
        'Label_Termin
        '
        Me.Label_Termin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Termin.Name = "Label_Termin"
        Me.Label_Termin.TabIndex = 1
        Me.Label_Termin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Feld, Me.Wert})
        Me.DataGridView1.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataGridView1.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.DataGridView1.Location = New System.Drawing.Point(0, 64)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(524, 440)
        Me.DataGridView1.TabIndex = 2
        '
        'Feld
        '
        Me.Feld.HeaderText = "Feld"
        Me.Feld.Name = "Feld"
        Me.Feld.ReadOnly = True
        Me.Feld.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Feld.Width = 160
        '
        'Wert
        '
        Me.Wert.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Wert.HeaderText = "Wert"
        Me.Wert.Name = "Wert"
        Me.Wert.ReadOnly = True
        Me.Wert.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 504)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(524, 48)
        Me.Panel1.TabIndex = 3
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Location = New System.Drawing.Point(404, 10)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(108, 28)
        Me.Button_OK.TabIndex = 4
        Me.Button_OK.Text = "Schließen"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Form_Stammdatenansicht
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_OK
        Me.ClientSize = New System.Drawing.Size(524, 552)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox_Termin)
        Me.Controls.Add(Me.Panel1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "ColorDialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Stammdatenansicht"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Terminstammdaten"
        Me.GroupBox_Termin.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox_Termin As GroupBox
    Friend WithEvents Label_Termin As Label
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Feld As DataGridViewTextBoxColumn
    Friend WithEvents Wert As DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button_OK As Button
End Class
