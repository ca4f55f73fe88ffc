Imports System.Math
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.Win32


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MDIParent1

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is the designer's component container. It is declared without WithEvents because it
    ''' raises no events that the form handles.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents LF10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EAI_ManagerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataReconciliationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataReconciliationAnwendungÖffnenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatenFileFilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' helpfilename is Nothing until SetHelpFile assigns it. Code that reads it before that
    ''' assignment gets Nothing, not an empty string.
    ''' </summary>
    Private helpfilename As String
End Class
