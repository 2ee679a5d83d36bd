' Declares the designer-managed half of a user control: context-menu items and separators held as
' WithEvents fields, plus a few plain fields for mouse and grid-row tracking. The constructor
' builds the designed controls, and Dispose releases the component container before handing off to
' the base control.
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the partial class bind through Handles clauses; each
    ''' field stays Nothing until set.
    ''' </summary>
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ContextMenu_TerminDauertermin As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ContextMenu2_Abbrechen As ToolStripMenuItem
    Friend WithEvents ContextMenu_verfuegbareTermineZusammenfassen As ToolStripMenuItem
    Friend WithEvents ContextMenu_ZusammenfassenSpalte As ToolStripMenuItem
    Friend WithEvents ContextMenu_ZusammenfassenWoche As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem_Fruehtermin As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents TerminlisteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents TerminstammdatenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PatientenIDAnTheraPiSendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TerminBestätigenBehandlungDurchgeführtToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator

    Friend vMouseDown As Boolean

    Public vRowDGV As Integer

    ''' <summary>
    ''' Starts at -1, outside the zero-based row range, so it matches no real row until set.
    ''' </summary>
    Friend vRowEnter As Integer = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on explicit disposal, not from the finalizer, and
            ' only if it exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally guarantees base cleanup even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
