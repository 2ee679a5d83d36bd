<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_Patientenauswahl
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Name = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Rezeptcode = New System.Windows.Forms.TextBox()
        Me.Button_Suchen = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.PatID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PatName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Geboren = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rezept = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rezeptdatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label_Hinweis = New System.Windows.Forms.Label()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Abbrechen = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox_Name)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(330, 60)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Patient (Nachname, Vorname)"
        '
        'TextBox_Name
        '
        Me.TextBox_Name.Location = New System.Drawing.Point(10, 24)
        Me.TextBox_Name.Name = "TextBox_Name"
        Me.TextBox_Name.Size = New System.Drawing.Size(310, 24)
        Me.TextBox_Name.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox_Rezeptcode)
        Me.GroupBox2.Location = New System.Drawing.Point(352, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 60)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Rezeptnummer"
        '
        'TextBox_Rezeptcode
        '
        Me.TextBox_Rezeptcode.Location = New System.Drawing.Point(10, 24)
        Me.TextBox_Rezeptcode.MaxLength = 13
        Me.TextBox_Rezeptcode.Name = "TextBox_Rezeptcode"
        Me.TextBox_Rezeptcode.Size = New System.Drawing.Size(180, 24)
        Me.TextBox_Rezeptcode.TabIndex = 3
        '
        'Button_Suchen
        '
        Me.Button_Suchen.Image = My.Resources.Resources.FeatherIcons_Search
        Me.Button_Suchen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Suchen.Location = New System.Drawing.Point(564, 28)
        Me.Button_Suchen.Name = "Button_Suchen"
        Me.Button_Suchen.Size = New System.Drawing.Size(120, 30)
        Me.Button_Suchen.TabIndex = 4
        Me.Button_Suchen.Text = "Suchen"
        Me.Button_Suchen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Suchen.UseVisualStyleBackColor = True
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
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PatID, Me.PatName, Me.Geboren, Me.Ort, Me.Rezept, Me.Rezeptdatum, Me.Status})
        Me.DataGridView1.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Merkliste", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataGridView1.Font = My.MySettings.Default.Schriftart_Merkliste
        Me.DataGridView1.Location = New System.Drawing.Point(12, 74)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(760, 300)
        Me.DataGridView1.TabIndex = 5
        '
        'PatID
        '
        Me.PatID.HeaderText = "Pat-ID"
        Me.PatID.Name = "PatID"
        Me.PatID.ReadOnly = True
        Me.PatID.Width = 60
        '
        'PatName
        '
        Me.PatName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PatName.HeaderText = "Name, Vorname"
        Me.PatName.Name = "PatName"
        Me.PatName.ReadOnly = True
        '
        'Geboren
        '
        Me.Geboren.HeaderText = "Geboren"
        Me.Geboren.Name = "Geboren"
        Me.Geboren.ReadOnly = True
        Me.Geboren.Width = 90
        '
        'Ort
        '
        Me.Ort.HeaderText = "Ort"
        Me.Ort.Name = "Ort"
        Me.Ort.ReadOnly = True
        Me.Ort.Width = 110
        '
        'Rezept
        '
        Me.Rezept.HeaderText = "Rezept"
        Me.Rezept.Name = "Rezept"
        Me.Rezept.ReadOnly = True
        Me.Rezept.Width = 90
        '
        'Rezeptdatum
        '
        Me.Rezeptdatum.HeaderText = "Rezeptdatum"
        Me.Rezeptdatum.Name = "Rezeptdatum"
        Me.Rezeptdatum.ReadOnly = True
        Me.Rezeptdatum.Width = 95
        '
        'Status
        '
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Width = 90
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Label_Hinweis)
        Me.Panel1.Controls.Add(Me.Button_OK)
        Me.Panel1.Controls.Add(Me.Button_Abbrechen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 382)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 48)
        Me.Panel1.TabIndex = 6
        '
        'Label_Hinweis
        '
        Me.Label_Hinweis.ForeColor = System.Drawing.Color.DarkGray
        Me.Label_Hinweis.Location = New System.Drawing.Point(128, 10)
        Me.Label_Hinweis.Name = "Label_Hinweis"
        Me.Label_Hinweis.Size = New System.Drawing.Size(520, 28)
        Me.Label_Hinweis.TabIndex = 9
        Me.Label_Hinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button_OK
        '
        Me.Button_OK.Image = My.Resources.Resources.MaterialLight_CheckBold_gruen
        Me.Button_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_OK.Location = New System.Drawing.Point(12, 10)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(108, 28)
        Me.Button_OK.TabIndex = 7
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Abbrechen
        '
        Me.Button_Abbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Abbrechen.Location = New System.Drawing.Point(664, 10)
        Me.Button_Abbrechen.Name = "Button_Abbrechen"
        Me.Button_Abbrechen.Size = New System.Drawing.Size(108, 28)
        Me.Button_Abbrechen.TabIndex = 8
        Me.Button_Abbrechen.Text = "Abbrechen"
        Me.Button_Abbrechen.UseVisualStyleBackColor = True
        '
        'Form_Patientenauswahl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Abbrechen
        Me.ClientSize = New System.Drawing.Size(784, 430)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button_Suchen)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "ColorDialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(720, 300)
        Me.Name = "Form_Patientenauswahl"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Patient / Rezept suchen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TextBox_Name As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TextBox_Rezeptcode As TextBox
    Friend WithEvents Button_Suchen As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents PatID As DataGridViewTextBoxColumn
    Friend WithEvents PatName As DataGridViewTextBoxColumn
    Friend WithEvents Geboren As DataGridViewTextBoxColumn
    Friend WithEvents Ort As DataGridViewTextBoxColumn
    Friend WithEvents Rezept As DataGridViewTextBoxColumn
    Friend WithEvents Rezeptdatum As DataGridViewTextBoxColumn
    Friend WithEvents Status As DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label_Hinweis As Label
    Friend WithEvents Button_OK As Button
    Friend WithEvents Button_Abbrechen As Button
End Class
