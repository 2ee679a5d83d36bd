<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Buchungsliste
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_Schliessen = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Spalte_Zeitpunkt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Spalte_Vorgang = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Spalte_Behandler = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Spalte_Datum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Spalte_Zeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Spalte_Dauer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Spalte_T = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Spalte_N = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button_Schliessen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 467)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(984, 60)
        Me.Panel1.TabIndex = 2
        '
        'Button_Schliessen
        '
        Me.Button_Schliessen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Schliessen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Schliessen.Location = New System.Drawing.Point(864, 16)
        Me.Button_Schliessen.Name = "Button_Schliessen"
        Me.Button_Schliessen.Size = New System.Drawing.Size(108, 28)
        Me.Button_Schliessen.TabIndex = 4
        Me.Button_Schliessen.Text = "Schließen"
        Me.Button_Schliessen.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Spalte_Zeitpunkt, Me.Spalte_Vorgang, Me.Spalte_Behandler, Me.Spalte_Datum, Me.Spalte_Zeit, Me.Spalte_Dauer, Me.Spalte_T, Me.Spalte_N})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(984, 467)
        Me.DataGridView1.TabIndex = 1
        '
        'Spalte_Zeitpunkt
        '
        Me.Spalte_Zeitpunkt.HeaderText = "Buchungszeit"
        Me.Spalte_Zeitpunkt.Name = "Spalte_Zeitpunkt"
        Me.Spalte_Zeitpunkt.ReadOnly = True
        Me.Spalte_Zeitpunkt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Zeitpunkt.Width = 140
        '
        'Spalte_Vorgang
        '
        Me.Spalte_Vorgang.HeaderText = "Vorgang"
        Me.Spalte_Vorgang.Name = "Spalte_Vorgang"
        Me.Spalte_Vorgang.ReadOnly = True
        Me.Spalte_Vorgang.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Vorgang.Width = 170
        '
        'Spalte_Behandler
        '
        Me.Spalte_Behandler.HeaderText = "Behandler"
        Me.Spalte_Behandler.Name = "Spalte_Behandler"
        Me.Spalte_Behandler.ReadOnly = True
        Me.Spalte_Behandler.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Behandler.Width = 130
        '
        'Spalte_Datum
        '
        Me.Spalte_Datum.HeaderText = "Datum"
        Me.Spalte_Datum.Name = "Spalte_Datum"
        Me.Spalte_Datum.ReadOnly = True
        Me.Spalte_Datum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Datum.Width = 90
        '
        'Spalte_Zeit
        '
        Me.Spalte_Zeit.HeaderText = "Beginn"
        Me.Spalte_Zeit.Name = "Spalte_Zeit"
        Me.Spalte_Zeit.ReadOnly = True
        Me.Spalte_Zeit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Zeit.Width = 110
        '
        'Spalte_Dauer
        '
        Me.Spalte_Dauer.HeaderText = "Dauer"
        Me.Spalte_Dauer.Name = "Spalte_Dauer"
        Me.Spalte_Dauer.ReadOnly = True
        Me.Spalte_Dauer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_Dauer.Width = 100
        '
        'Spalte_T
        '
        Me.Spalte_T.HeaderText = "Name / Text"
        Me.Spalte_T.Name = "Spalte_T"
        Me.Spalte_T.ReadOnly = True
        Me.Spalte_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_T.Width = 180
        '
        'Spalte_N
        '
        Me.Spalte_N.HeaderText = "Rezeptcode / Status"
        Me.Spalte_N.Name = "Spalte_N"
        Me.Spalte_N.ReadOnly = True
        Me.Spalte_N.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Spalte_N.Width = 180
        '
        'Buchungsliste
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = My.MySettings.Default.ColorDialog
        Me.CancelButton = Me.Button_Schliessen
        Me.ClientSize = New System.Drawing.Size(984, 527)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "ColorDialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "Schriftart_Dialog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = My.MySettings.Default.Schriftart_Dialog
        Me.MinimizeBox = False
        Me.Name = "Buchungsliste"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Buchungsliste"
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button_Schliessen As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Spalte_Zeitpunkt As DataGridViewTextBoxColumn
    Friend WithEvents Spalte_Vorgang As DataGridViewTextBoxColumn
    Friend WithEvents Spalte_Behandler As DataGridViewTextBoxColumn
    Friend WithEvents Spalte_Datum As DataGridViewTextBoxColumn
    Friend WithEvents Spalte_Zeit As DataGridViewTextBoxColumn
    Friend WithEvents Spalte_Dauer As DataGridViewTextBoxColumn
    Friend WithEvents Spalte_T As DataGridViewTextBoxColumn
    Friend WithEvents Spalte_N As DataGridViewTextBoxColumn
End Class
