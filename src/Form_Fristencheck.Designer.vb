<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_Fristencheck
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Regel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ErsterTermin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Unterbrechung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Laufzeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_OK = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Regel, Me.ErsterTermin, Me.Unterbrechung, Me.Laufzeit})
        Me.DataGridView1.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataGridView1.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(784, 313)
        Me.DataGridView1.TabIndex = 0
        '
        'Regel
        '
        Me.Regel.HeaderText = "Regel"
        Me.Regel.Name = "Regel"
        Me.Regel.ReadOnly = True
        Me.Regel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Regel.Width = 200
        '
        'ErsterTermin
        '
        Me.ErsterTermin.HeaderText = "Erster Termin (nach Rezeptdatum)"
        Me.ErsterTermin.Name = "ErsterTermin"
        Me.ErsterTermin.ReadOnly = True
        Me.ErsterTermin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ErsterTermin.Width = 190
        '
        'Unterbrechung
        '
        Me.Unterbrechung.HeaderText = "Max. Unterbrechung"
        Me.Unterbrechung.Name = "Unterbrechung"
        Me.Unterbrechung.ReadOnly = True
        Me.Unterbrechung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Unterbrechung.Width = 190
        '
        'Laufzeit
        '
        Me.Laufzeit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Laufzeit.HeaderText = "Laufzeit"
        Me.Laufzeit.Name = "Laufzeit"
        Me.Laufzeit.ReadOnly = True
        Me.Laufzeit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 313)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 48)
        Me.Panel1.TabIndex = 1
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Location = New System.Drawing.Point(664, 10)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(108, 28)
        Me.Button_OK.TabIndex = 2
        Me.Button_OK.Text = "Schließen"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Form_Fristencheck
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_OK
        Me.ClientSize = New System.Drawing.Size(784, 361)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "ColorDialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.MinimizeBox = False
        Me.Name = "Form_Fristencheck"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Fristencheck"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Regel As DataGridViewTextBoxColumn
    Friend WithEvents ErsterTermin As DataGridViewTextBoxColumn
    Friend WithEvents Unterbrechung As DataGridViewTextBoxColumn
    Friend WithEvents Laufzeit As DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button_OK As Button
End Class
