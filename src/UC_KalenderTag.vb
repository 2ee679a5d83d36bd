''' <summary>
''' Builds a day view from seven columns, UC_BehandlerTag1 to UC_BehandlerTag7, laid out side by
''' side in TableLayoutPanel1. On load, each column takes its back colour from
''' Module_Allgemein.Farbe. Columns whose Module_Allgemein.Behandler entry is 0 are hidden through
''' InaktiveSpaltenAusblenden, which callers can also use later to change which columns show.
''' PaddingTopSetzen moves one column's grid down by turning its header row into a spacer of the
''' requested height.
''' </summary>
Public Class UC_KalenderTag
    Private Sub UC_KalenderTag_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim x As Kalenderblatt = Kalenderblatt

        'Farben setzen
        UC_BehandlerTag1.BackColor = Module_Allgemein.Farbe(0)
        UC_BehandlerTag2.BackColor = Module_Allgemein.Farbe(1)
        UC_BehandlerTag3.BackColor = Module_Allgemein.Farbe(2)
        UC_BehandlerTag4.BackColor = Module_Allgemein.Farbe(3)
        UC_BehandlerTag5.BackColor = Module_Allgemein.Farbe(4)
        UC_BehandlerTag6.BackColor = Module_Allgemein.Farbe(5)
        UC_BehandlerTag7.BackColor = Module_Allgemein.Farbe(6)

        'Inaktive Behandler ausblenden
        Dim bPosiBehandlerVisible(6) As Boolean
        ' Index i of Module_Allgemein.Behandler maps to column i+1. A value of 0 hides that
        ' column, and any other value shows it.
        For i = 0 To 6
            If Module_Allgemein.Behandler(i) = 0 Then
                bPosiBehandlerVisible(i) = False
            Else
                bPosiBehandlerVisible(i) = True
            End If
        Next
        InaktiveSpaltenAusblenden(bPosiBehandlerVisible)
    End Sub

    ''' <summary>
    ''' Aendere die Sichtbarkeit der Spalten für die Behandler
    ''' </summary>
    Public Sub InaktiveSpaltenAusblenden(ByVal pSpalteVisible() As Boolean)
        ' The array order fixes the mapping from flag index to control, so index 0 is
        ' UC_BehandlerTag1. pSpalteVisible needs at least seven entries, or the loop throws
        ' IndexOutOfRangeException.
        Dim c As Object = New UC_BehandlerTag() {Me.UC_BehandlerTag1, Me.UC_BehandlerTag2, Me.UC_BehandlerTag3, Me.UC_BehandlerTag4, Me.UC_BehandlerTag5, Me.UC_BehandlerTag6, Me.UC_BehandlerTag7}
        For i = 0 To 6
            If Not pSpalteVisible(i) Then
                ' Width 0 collapses the layout column as well as hiding the control, so no empty
                ' gap remains.
                Me.TableLayoutPanel1.ColumnStyles(i).Width = 0
                c(i).Visible = False
            Else
                ' 14.29 is about 100/7, so seven visible columns get equal shares.
                Me.TableLayoutPanel1.ColumnStyles(i).Width = 14.29
                c(i).Visible = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' pBehandler 0 to 6 selects the column, and any other value changes nothing. The splitter of
    ''' that column's container is reset to 0 first. A negative pTop is raised to 0. DataGridView
    ''' allows a header height of at least 4, so pTop of 0 to 3 hides the header instead. For
    ''' example, pTop = 20 gives a visible 20-pixel header, and pTop = 2 gives no header.
    ''' </summary>
    Public Sub PaddingTopSetzen(ByVal pBehandler As Byte, ByVal pTop As Short)
        If pTop < 0 Then pTop = 0
        If pBehandler = 0 Then
            Me.SplitContainerKT1.SplitterDistance = 0
            If pTop > 3 Then
                Me.UC_BehandlerTag1.DataGridView1.ColumnHeadersHeight = pTop
                Me.UC_BehandlerTag1.DataGridView1.ColumnHeadersVisible = True

            Else
                Me.UC_BehandlerTag1.DataGridView1.ColumnHeadersVisible = False
            End If
        ElseIf pBehandler = 1 Then
            Me.SplitContainerKT2.SplitterDistance = 0
            If pTop > 3 Then
                Me.UC_BehandlerTag2.DataGridView1.ColumnHeadersHeight = pTop
                Me.UC_BehandlerTag2.DataGridView1.ColumnHeadersVisible = True
            Else
                Me.UC_BehandlerTag2.DataGridView1.ColumnHeadersVisible = False
            End If
        ElseIf pBehandler = 2 Then
            Me.SplitContainerKT3.SplitterDistance = 0
            If pTop > 3 Then
                Me.UC_BehandlerTag3.DataGridView1.ColumnHeadersHeight = pTop
                Me.UC_BehandlerTag3.DataGridView1.ColumnHeadersVisible = True
            Else
                Me.UC_BehandlerTag3.DataGridView1.ColumnHeadersVisible = False
            End If
        ElseIf pBehandler = 3 Then
            Me.SplitContainerKT4.SplitterDistance = 0
            If pTop > 3 Then
                Me.UC_BehandlerTag4.DataGridView1.ColumnHeadersHeight = pTop
                Me.UC_BehandlerTag4.DataGridView1.ColumnHeadersVisible = True
            Else
                Me.UC_BehandlerTag4.DataGridView1.ColumnHeadersVisible = False
            End If
        ElseIf pBehandler = 4 Then
            Me.SplitContainerKT5.SplitterDistance = 0
            If pTop > 3 Then
                Me.UC_BehandlerTag5.DataGridView1.ColumnHeadersHeight = pTop
                Me.UC_BehandlerTag5.DataGridView1.ColumnHeadersVisible = True
            Else
                Me.UC_BehandlerTag5.DataGridView1.ColumnHeadersVisible = False
            End If
        ElseIf pBehandler = 5 Then
            Me.SplitContainerKT6.SplitterDistance = 0
            If pTop > 3 Then
                Me.UC_BehandlerTag6.DataGridView1.ColumnHeadersHeight = pTop
                Me.UC_BehandlerTag6.DataGridView1.ColumnHeadersVisible = True
            Else
                Me.UC_BehandlerTag6.DataGridView1.ColumnHeadersVisible = False
            End If
        ElseIf pBehandler = 6 Then
            Me.SplitContainerKT7.SplitterDistance = 0
            If pTop > 3 Then
                Me.UC_BehandlerTag7.DataGridView1.ColumnHeadersHeight = pTop
                Me.UC_BehandlerTag7.DataGridView1.ColumnHeadersVisible = True
            Else
                Me.UC_BehandlerTag7.DataGridView1.ColumnHeadersVisible = False
            End If
        End If
    End Sub

End Class
