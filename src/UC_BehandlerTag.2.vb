' Declares menu items that can raise events and, when the control loads, sets up DataGridView1 to
' wrap and top-align cell text in the font from the user settings, then leaves the grid with no
' selection and no rows.
Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Because these fields are declared WithEvents, methods in the class can attach to their
    ''' events through Handles clauses.
    ''' </summary>
    Public WithEvents ContextMenu_TerminKopieren As ToolStripMenuItem
    Public WithEvents ContextMenu_TerminFreizeit As ToolStripMenuItem
    Public WithEvents ContextMenu As ContextMenuStrip
    Public WithEvents NachUntenSchiebentauschenToolStripMenuItem As ToolStripMenuItem
    Public WithEvents NachObenSchiebenToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ContextMenu_TerminAusschneiden As ToolStripMenuItem
    Public WithEvents ContextMenu_Zusammenfassen As ToolStripMenuItem
    Public WithEvents ContextMenu_TerminVerschieben As ToolStripMenuItem
    Public WithEvents ContextMenu2 As ContextMenuStrip
    Public WithEvents ContextMenu2_TerminEinfuegen As ToolStripMenuItem
    Public WithEvents GesamtenTagLöschenWirdFreizeitToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ToolStripMenuItem_BehandeltDialog As ToolStripMenuItem
    Public WithEvents ToolStripMenuItem_BehandlungDirekt As ToolStripMenuItem


    Private Sub UserControl4_BehandlerTag_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' With wrapping on, longer cell text breaks across lines, and top-left alignment keeps it
        ' starting at the top of the cell.
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft

        ' The font is read from the settings each time the control loads.
        DataGridView1.DefaultCellStyle.Font = My.Settings.Schriftart

        DataGridView1.ClearSelection()

        ' Clearing the rows removes anything added to the grid before Load, so the grid starts
        ' empty.
        DataGridView1.Rows.Clear()

    End Sub


End Class
