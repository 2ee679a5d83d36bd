<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4_Datumwahl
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
        Me.UserControl1_Zubehoer1 = New Wochenplan.UserControl1_Zubehoer()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'UserControl1_Zubehoer1
        '
        Me.UserControl1_Zubehoer1.AutoScroll = True
        Me.UserControl1_Zubehoer1.AutoScrollMinSize = New System.Drawing.Size(300, 300)
        Me.UserControl1_Zubehoer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserControl1_Zubehoer1.Location = New System.Drawing.Point(0, 0)
        Me.UserControl1_Zubehoer1.MaximumSize = New System.Drawing.Size(600, 600)
        Me.UserControl1_Zubehoer1.MinimumSize = New System.Drawing.Size(150, 150)
        Me.UserControl1_Zubehoer1.Name = "UserControl1_Zubehoer1"
        Me.UserControl1_Zubehoer1.Size = New System.Drawing.Size(418, 343)
        Me.UserControl1_Zubehoer1.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(292, 289)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(50, 53)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Form4_Datumwahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(418, 343)
        Me.Controls.Add(Me.UserControl1_Zubehoer1)
        Me.Controls.Add(Me.Button1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form4_Datumwahl"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Kalender"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UserControl1_Zubehoer1 As UserControl1_Zubehoer
    Friend WithEvents Button1 As Button
End Class
