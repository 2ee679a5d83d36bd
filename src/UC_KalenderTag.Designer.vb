<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_KalenderTag
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.SplitContainerKT7 = New System.Windows.Forms.SplitContainer()
        Me.UC_BehandlerTag7 = New Wochenplan.UC_BehandlerTag()
        Me.SplitContainerKT6 = New System.Windows.Forms.SplitContainer()
        Me.UC_BehandlerTag6 = New Wochenplan.UC_BehandlerTag()
        Me.SplitContainerKT5 = New System.Windows.Forms.SplitContainer()
        Me.UC_BehandlerTag5 = New Wochenplan.UC_BehandlerTag()
        Me.SplitContainerKT4 = New System.Windows.Forms.SplitContainer()
        Me.UC_BehandlerTag4 = New Wochenplan.UC_BehandlerTag()
        Me.SplitContainerKT3 = New System.Windows.Forms.SplitContainer()
        Me.UC_BehandlerTag3 = New Wochenplan.UC_BehandlerTag()
        Me.SplitContainerKT1 = New System.Windows.Forms.SplitContainer()
        Me.UC_BehandlerTag1 = New Wochenplan.UC_BehandlerTag()
        Me.SplitContainerKT2 = New System.Windows.Forms.SplitContainer()
        Me.UC_BehandlerTag2 = New Wochenplan.UC_BehandlerTag()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.SplitContainerKT7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerKT7.Panel2.SuspendLayout()
        Me.SplitContainerKT7.SuspendLayout()
        CType(Me.SplitContainerKT6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerKT6.Panel2.SuspendLayout()
        Me.SplitContainerKT6.SuspendLayout()
        CType(Me.SplitContainerKT5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerKT5.Panel2.SuspendLayout()
        Me.SplitContainerKT5.SuspendLayout()
        CType(Me.SplitContainerKT4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerKT4.Panel2.SuspendLayout()
        Me.SplitContainerKT4.SuspendLayout()
        CType(Me.SplitContainerKT3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerKT3.Panel2.SuspendLayout()
        Me.SplitContainerKT3.SuspendLayout()
        CType(Me.SplitContainerKT1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerKT1.Panel2.SuspendLayout()
        Me.SplitContainerKT1.SuspendLayout()
        CType(Me.SplitContainerKT2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerKT2.Panel2.SuspendLayout()
        Me.SplitContainerKT2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.523808!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.523808!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.523808!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.523808!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.523808!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.523808!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.523808!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainerKT7, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainerKT6, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainerKT5, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainerKT4, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainerKT3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainerKT1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainerKT2, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.AddColumns
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(206, 400)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'SplitContainerKT7
        '
        Me.SplitContainerKT7.AllowDrop = True
        Me.SplitContainerKT7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerKT7.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerKT7.Location = New System.Drawing.Point(174, 0)
        Me.SplitContainerKT7.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainerKT7.Name = "SplitContainerKT7"
        Me.SplitContainerKT7.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerKT7.Panel1Collapsed = True
        Me.SplitContainerKT7.Panel1MinSize = 0
        '
        'SplitContainerKT7.Panel2
        '
        Me.SplitContainerKT7.Panel2.Controls.Add(Me.UC_BehandlerTag7)
        Me.SplitContainerKT7.Panel2MinSize = 300
        Me.SplitContainerKT7.Size = New System.Drawing.Size(32, 400)
        Me.SplitContainerKT7.SplitterDistance = 32
        Me.SplitContainerKT7.SplitterWidth = 1
        Me.SplitContainerKT7.TabIndex = 13
        '
        'UC_BehandlerTag7
        '
        Me.UC_BehandlerTag7.AllowDrop = True
        Me.UC_BehandlerTag7.AutoScroll = True
        Me.UC_BehandlerTag7.AutoScrollMinSize = New System.Drawing.Size(0, 400)
        Me.UC_BehandlerTag7.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.UC_BehandlerTag7.BackColor = System.Drawing.Color.White
        Me.UC_BehandlerTag7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_BehandlerTag7.Location = New System.Drawing.Point(0, 0)
        Me.UC_BehandlerTag7.Margin = New System.Windows.Forms.Padding(0)
        Me.UC_BehandlerTag7.MaximumSize = New System.Drawing.Size(2000, 3000)
        Me.UC_BehandlerTag7.MinimumSize = New System.Drawing.Size(20, 400)
        Me.UC_BehandlerTag7.Name = "UC_BehandlerTag7"
        Me.UC_BehandlerTag7.Size = New System.Drawing.Size(32, 400)
        Me.UC_BehandlerTag7.TabIndex = 6
        '
        'SplitContainerKT6
        '
        Me.SplitContainerKT6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerKT6.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerKT6.Location = New System.Drawing.Point(145, 0)
        Me.SplitContainerKT6.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainerKT6.Name = "SplitContainerKT6"
        Me.SplitContainerKT6.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerKT6.Panel1Collapsed = True
        Me.SplitContainerKT6.Panel1MinSize = 0
        '
        'SplitContainerKT6.Panel2
        '
        Me.SplitContainerKT6.Panel2.Controls.Add(Me.UC_BehandlerTag6)
        Me.SplitContainerKT6.Panel2MinSize = 300
        Me.SplitContainerKT6.Size = New System.Drawing.Size(29, 400)
        Me.SplitContainerKT6.SplitterDistance = 29
        Me.SplitContainerKT6.SplitterWidth = 1
        Me.SplitContainerKT6.TabIndex = 12
        '
        'UC_BehandlerTag6
        '
        Me.UC_BehandlerTag6.AllowDrop = True
        Me.UC_BehandlerTag6.AutoScroll = True
        Me.UC_BehandlerTag6.AutoScrollMinSize = New System.Drawing.Size(0, 400)
        Me.UC_BehandlerTag6.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.UC_BehandlerTag6.BackColor = System.Drawing.Color.White
        Me.UC_BehandlerTag6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_BehandlerTag6.Location = New System.Drawing.Point(0, 0)
        Me.UC_BehandlerTag6.Margin = New System.Windows.Forms.Padding(0)
        Me.UC_BehandlerTag6.MaximumSize = New System.Drawing.Size(2000, 3000)
        Me.UC_BehandlerTag6.MinimumSize = New System.Drawing.Size(20, 400)
        Me.UC_BehandlerTag6.Name = "UC_BehandlerTag6"
        Me.UC_BehandlerTag6.Size = New System.Drawing.Size(29, 400)
        Me.UC_BehandlerTag6.TabIndex = 5
        '
        'SplitContainerKT5
        '
        Me.SplitContainerKT5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerKT5.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerKT5.Location = New System.Drawing.Point(116, 0)
        Me.SplitContainerKT5.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainerKT5.Name = "SplitContainerKT5"
        Me.SplitContainerKT5.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerKT5.Panel1Collapsed = True
        Me.SplitContainerKT5.Panel1MinSize = 0
        '
        'SplitContainerKT5.Panel2
        '
        Me.SplitContainerKT5.Panel2.Controls.Add(Me.UC_BehandlerTag5)
        Me.SplitContainerKT5.Panel2MinSize = 300
        Me.SplitContainerKT5.Size = New System.Drawing.Size(29, 400)
        Me.SplitContainerKT5.SplitterDistance = 29
        Me.SplitContainerKT5.SplitterWidth = 1
        Me.SplitContainerKT5.TabIndex = 11
        '
        'UC_BehandlerTag5
        '
        Me.UC_BehandlerTag5.AllowDrop = True
        Me.UC_BehandlerTag5.AutoScroll = True
        Me.UC_BehandlerTag5.AutoScrollMinSize = New System.Drawing.Size(0, 400)
        Me.UC_BehandlerTag5.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.UC_BehandlerTag5.BackColor = System.Drawing.Color.White
        Me.UC_BehandlerTag5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_BehandlerTag5.Location = New System.Drawing.Point(0, 0)
        Me.UC_BehandlerTag5.Margin = New System.Windows.Forms.Padding(0)
        Me.UC_BehandlerTag5.MaximumSize = New System.Drawing.Size(2000, 3000)
        Me.UC_BehandlerTag5.MinimumSize = New System.Drawing.Size(20, 400)
        Me.UC_BehandlerTag5.Name = "UC_BehandlerTag5"
        Me.UC_BehandlerTag5.Size = New System.Drawing.Size(29, 400)
        Me.UC_BehandlerTag5.TabIndex = 4
        '
        'SplitContainerKT4
        '
        Me.SplitContainerKT4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerKT4.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerKT4.Location = New System.Drawing.Point(87, 0)
        Me.SplitContainerKT4.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainerKT4.Name = "SplitContainerKT4"
        Me.SplitContainerKT4.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerKT4.Panel1Collapsed = True
        Me.SplitContainerKT4.Panel1MinSize = 0
        '
        'SplitContainerKT4.Panel2
        '
        Me.SplitContainerKT4.Panel2.Controls.Add(Me.UC_BehandlerTag4)
        Me.SplitContainerKT4.Panel2MinSize = 300
        Me.SplitContainerKT4.Size = New System.Drawing.Size(29, 400)
        Me.SplitContainerKT4.SplitterDistance = 29
        Me.SplitContainerKT4.SplitterWidth = 1
        Me.SplitContainerKT4.TabIndex = 10
        '
        'UC_BehandlerTag4
        '
        Me.UC_BehandlerTag4.AllowDrop = True
        Me.UC_BehandlerTag4.AutoScroll = True
        Me.UC_BehandlerTag4.AutoScrollMinSize = New System.Drawing.Size(0, 400)
        Me.UC_BehandlerTag4.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.UC_BehandlerTag4.BackColor = System.Drawing.Color.White
        Me.UC_BehandlerTag4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_BehandlerTag4.Location = New System.Drawing.Point(0, 0)
        Me.UC_BehandlerTag4.Margin = New System.Windows.Forms.Padding(0)
        Me.UC_BehandlerTag4.MaximumSize = New System.Drawing.Size(2000, 3000)
        Me.UC_BehandlerTag4.MinimumSize = New System.Drawing.Size(20, 400)
        Me.UC_BehandlerTag4.Name = "UC_BehandlerTag4"
        Me.UC_BehandlerTag4.Size = New System.Drawing.Size(29, 400)
        Me.UC_BehandlerTag4.TabIndex = 3
        '
        'SplitContainerKT3
        '
        Me.SplitContainerKT3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerKT3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerKT3.Location = New System.Drawing.Point(58, 0)
        Me.SplitContainerKT3.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainerKT3.Name = "SplitContainerKT3"
        Me.SplitContainerKT3.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerKT3.Panel1Collapsed = True
        Me.SplitContainerKT3.Panel1MinSize = 0
        '
        'SplitContainerKT3.Panel2
        '
        Me.SplitContainerKT3.Panel2.Controls.Add(Me.UC_BehandlerTag3)
        Me.SplitContainerKT3.Panel2MinSize = 300
        Me.SplitContainerKT3.Size = New System.Drawing.Size(29, 400)
        Me.SplitContainerKT3.SplitterDistance = 29
        Me.SplitContainerKT3.SplitterWidth = 1
        Me.SplitContainerKT3.TabIndex = 9
        '
        'UC_BehandlerTag3
        '
        Me.UC_BehandlerTag3.AllowDrop = True
        Me.UC_BehandlerTag3.AutoScroll = True
        Me.UC_BehandlerTag3.AutoScrollMinSize = New System.Drawing.Size(0, 400)
        Me.UC_BehandlerTag3.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.UC_BehandlerTag3.BackColor = System.Drawing.Color.White
        Me.UC_BehandlerTag3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_BehandlerTag3.Location = New System.Drawing.Point(0, 0)
        Me.UC_BehandlerTag3.Margin = New System.Windows.Forms.Padding(0)
        Me.UC_BehandlerTag3.MaximumSize = New System.Drawing.Size(2000, 3000)
        Me.UC_BehandlerTag3.MinimumSize = New System.Drawing.Size(20, 400)
        Me.UC_BehandlerTag3.Name = "UC_BehandlerTag3"
        Me.UC_BehandlerTag3.Size = New System.Drawing.Size(29, 400)
        Me.UC_BehandlerTag3.TabIndex = 2
        '
        'SplitContainerKT1
        '
        Me.SplitContainerKT1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerKT1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerKT1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerKT1.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainerKT1.Name = "SplitContainerKT1"
        Me.SplitContainerKT1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerKT1.Panel1Collapsed = True
        Me.SplitContainerKT1.Panel1MinSize = 0
        '
        'SplitContainerKT1.Panel2
        '
        Me.SplitContainerKT1.Panel2.Controls.Add(Me.UC_BehandlerTag1)
        Me.SplitContainerKT1.Panel2MinSize = 300
        Me.SplitContainerKT1.Size = New System.Drawing.Size(29, 400)
        Me.SplitContainerKT1.SplitterDistance = 29
        Me.SplitContainerKT1.SplitterWidth = 1
        Me.SplitContainerKT1.TabIndex = 7
        '
        'UC_BehandlerTag1
        '
        Me.UC_BehandlerTag1.AllowDrop = True
        Me.UC_BehandlerTag1.AutoScroll = True
        Me.UC_BehandlerTag1.AutoScrollMinSize = New System.Drawing.Size(0, 400)
        Me.UC_BehandlerTag1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.UC_BehandlerTag1.BackColor = System.Drawing.Color.White
        Me.UC_BehandlerTag1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_BehandlerTag1.Location = New System.Drawing.Point(0, 0)
        Me.UC_BehandlerTag1.Margin = New System.Windows.Forms.Padding(0)
        Me.UC_BehandlerTag1.MaximumSize = New System.Drawing.Size(2000, 3000)
        Me.UC_BehandlerTag1.MinimumSize = New System.Drawing.Size(20, 400)
        Me.UC_BehandlerTag1.Name = "UC_BehandlerTag1"
        Me.UC_BehandlerTag1.Size = New System.Drawing.Size(29, 400)
        Me.UC_BehandlerTag1.TabIndex = 0
        '
        'SplitContainerKT2
        '
        Me.SplitContainerKT2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerKT2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerKT2.Location = New System.Drawing.Point(29, 0)
        Me.SplitContainerKT2.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainerKT2.Name = "SplitContainerKT2"
        Me.SplitContainerKT2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainerKT2.Panel1Collapsed = True
        Me.SplitContainerKT2.Panel1MinSize = 0
        '
        'SplitContainerKT2.Panel2
        '
        Me.SplitContainerKT2.Panel2.Controls.Add(Me.UC_BehandlerTag2)
        Me.SplitContainerKT2.Panel2MinSize = 300
        Me.SplitContainerKT2.Size = New System.Drawing.Size(29, 400)
        Me.SplitContainerKT2.SplitterDistance = 29
        Me.SplitContainerKT2.SplitterWidth = 1
        Me.SplitContainerKT2.TabIndex = 8
        '
        'UC_BehandlerTag2
        '
        Me.UC_BehandlerTag2.AllowDrop = True
        Me.UC_BehandlerTag2.AutoScroll = True
        Me.UC_BehandlerTag2.AutoScrollMinSize = New System.Drawing.Size(0, 400)
        Me.UC_BehandlerTag2.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.UC_BehandlerTag2.BackColor = System.Drawing.Color.White
        Me.UC_BehandlerTag2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_BehandlerTag2.Location = New System.Drawing.Point(0, 0)
        Me.UC_BehandlerTag2.Margin = New System.Windows.Forms.Padding(0)
        Me.UC_BehandlerTag2.MaximumSize = New System.Drawing.Size(2000, 3000)
        Me.UC_BehandlerTag2.MinimumSize = New System.Drawing.Size(20, 400)
        Me.UC_BehandlerTag2.Name = "UC_BehandlerTag2"
        Me.UC_BehandlerTag2.Size = New System.Drawing.Size(29, 400)
        Me.UC_BehandlerTag2.TabIndex = 1
        '
        'UC_KalenderTag
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MaximumSize = New System.Drawing.Size(2800, 3000)
        Me.MinimumSize = New System.Drawing.Size(20, 400)
        Me.Name = "UC_KalenderTag"
        Me.Size = New System.Drawing.Size(206, 400)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.SplitContainerKT7.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerKT7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerKT7.ResumeLayout(False)
        Me.SplitContainerKT6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerKT6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerKT6.ResumeLayout(False)
        Me.SplitContainerKT5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerKT5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerKT5.ResumeLayout(False)
        Me.SplitContainerKT4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerKT4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerKT4.ResumeLayout(False)
        Me.SplitContainerKT3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerKT3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerKT3.ResumeLayout(False)
        Me.SplitContainerKT1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerKT1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerKT1.ResumeLayout(False)
        Me.SplitContainerKT2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerKT2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerKT2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents UC_BehandlerTag1 As UC_BehandlerTag
    Public WithEvents UC_BehandlerTag7 As UC_BehandlerTag
    Public WithEvents UC_BehandlerTag6 As UC_BehandlerTag
    Public WithEvents UC_BehandlerTag5 As UC_BehandlerTag
    Public WithEvents UC_BehandlerTag4 As UC_BehandlerTag
    Public WithEvents UC_BehandlerTag3 As UC_BehandlerTag
    Public WithEvents UC_BehandlerTag2 As UC_BehandlerTag
    Friend WithEvents SplitContainerKT1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerKT2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerKT4 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerKT3 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerKT5 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerKT6 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerKT7 As System.Windows.Forms.SplitContainer

End Class
