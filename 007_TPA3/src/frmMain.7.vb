Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every field here is declared WithEvents, so any method of this class whose Handles clause
    ''' names the field is attached to whichever item the field holds; assigning a different item
    ''' moves those handlers to it.
    ''' </summary>
    Friend WithEvents PrintImageSettingsToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The two separators are separate fields because a ToolStripItem has a single owner, so each
    ''' visible separator needs its own instance.
    ''' </summary>
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents tsMnuRegistrierung As ToolStripMenuItem
    Friend WithEvents PreviewTextSizeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PreviewLoadSymbolSizeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PreviewAnchorSymbolSizeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PreviewSplittedViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PreviewFullViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PreviewFullScreenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PreviewFlipViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsMnuItemAnkersymboldicke As ToolStripMenuItem
    Friend WithEvents tsMnuCheckUpdate As ToolStripMenuItem
    Friend WithEvents LogToolStripMenuItem As ToolStripMenuItem
End Class
