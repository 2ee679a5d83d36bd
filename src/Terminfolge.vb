' Partial Windows Forms form whose constructor builds the controls through InitializeComponent and
' whose Dispose releases the component container, while its fields hold menu items and recipe
' date, urgency and duration values for the rest of the class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Terminfolge
    Inherits System.Windows.Forms.Form

    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call and only when the container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, base disposal still runs if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents NumericUpDown_AnfahrtDauer As NumericUpDown

#Region "Variablen, die unabhängig vom Treeview definiert werden sollen"

    ''' <summary>
    ''' With an upper bound of 10, each of these arrays has eleven slots, indexed 0 to 10.
    ''' </summary>
    Public cmRezeptcode(10) As ToolStripMenuItem
    Public cmAnfahrtcode(10) As ToolStripMenuItem
    Public cmAbfahrtcode(10) As ToolStripMenuItem
    Friend vIsLoaded As Boolean

    Friend vGrupensperrtage As String
    Private vGruppenteilnehmer As Boolean

#End Region

#Region "Declarations"
    Private lastModeWAZ As Boolean = False
#End Region


#Region "Rezeptdatum als Text plus Kennzahl für die Sortierung"

    Friend pRezeptDatum As String
    Friend pRezeptDringlich As String
    Friend vRezeptDauer As Integer

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
