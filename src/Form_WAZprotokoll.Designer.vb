<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_WAZprotokoll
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
        Panel1 = New Panel()
        Button_Kopieren = New Button()
        Button_Abbrechen = New Button()
        TextBox1 = New TextBox()
        Panel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = SystemColors.Control
        Panel1.Controls.Add(Button_Kopieren)
        Panel1.Controls.Add(Button_Abbrechen)
        Panel1.Dock = DockStyle.Bottom
        Panel1.Location = New Point(0, 467)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(813, 60)
        Panel1.TabIndex = 5
        ' 
        ' Button_Kopieren
        ' 
        Button_Kopieren.DialogResult = DialogResult.Cancel
        Button_Kopieren.Location = New Point(12, 20)
        Button_Kopieren.Name = "Button_Kopieren"
        Button_Kopieren.Size = New Size(108, 28)
        Button_Kopieren.TabIndex = 2
        Button_Kopieren.Text = "Kopieren"
        Button_Kopieren.UseVisualStyleBackColor = True
        ' 
        ' Button_Abbrechen
        ' 
        Button_Abbrechen.DialogResult = DialogResult.Cancel
        Button_Abbrechen.Location = New Point(695, 20)
        Button_Abbrechen.Name = "Button_Abbrechen"
        Button_Abbrechen.Size = New Size(108, 28)
        Button_Abbrechen.TabIndex = 3
        Button_Abbrechen.Text = "Schließen"
        Button_Abbrechen.UseVisualStyleBackColor = True
        ' 
        ' TextBox1
        ' 
        TextBox1.BackColor = SystemColors.ControlLightLight
        TextBox1.Dock = DockStyle.Fill
        TextBox1.Location = New Point(0, 0)
        TextBox1.Multiline = True
        TextBox1.Name = "TextBox1"
        TextBox1.ReadOnly = True
        TextBox1.ScrollBars = ScrollBars.Both
        TextBox1.Size = New Size(813, 467)
        TextBox1.TabIndex = 1
        ' 
        ' Form_WAZprotokoll
        ' 
        AutoScaleMode = AutoScaleMode.None
        BackColor = My.Settings.ColorDialog
        CancelButton = Button_Abbrechen
        ClientSize = New Size(813, 527)
        ControlBox = False
        Controls.Add(TextBox1)
        Controls.Add(Panel1)
        DataBindings.Add(New Binding("BackColor", My.Settings, "ColorDialog", True, DataSourceUpdateMode.OnPropertyChanged))
        DataBindings.Add(New Binding("Font", My.Settings, "Schriftart_Dialog", True, DataSourceUpdateMode.OnPropertyChanged))
        Font = My.Settings.Schriftart_Dialog
        FormBorderStyle = FormBorderStyle.FixedDialog
        Margin = New Padding(4)
        Name = "Form_WAZprotokoll"
        Text = "WAZ schreiben - Fehlerprotokoll"
        Panel1.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button_Kopieren As Button
    Friend WithEvents Button_Abbrechen As Button
    Friend WithEvents TextBox1 As TextBox
End Class
