Partial Class MDIParent1
    Inherits System.Windows.Forms.Form

    Friend WithEvents NetztrainingMenu As ToolStripMenuItem
    Friend WithEvents LernparameterSetzenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LernvorgangStartenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AutodokuToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrognoseLernsetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ParameterSetzenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExcelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents ExcelToolStripButton As ToolStripButton
    Friend WithEvents LoadNetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LoadNetToolStripButton As ToolStripButton
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As ToolStripProgressBar
    Friend WithEvents KennungenDeaktivierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents KennungenToolStripButton As ToolStripButton
    Friend WithEvents AnalyseToolStripButton As ToolStripButton
    Friend WithEvents ParameterSetzenToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents LernParameterToolStripButton As ToolStripButton
    Friend WithEvents StartLernenToolStripButton As ToolStripButton
    Friend WithEvents TestSetToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents EinflussanalyseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TotzeitenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EinflussAnalyseToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents AutoDokuToolStripButton As ToolStripButton
    Friend WithEvents AusreisserToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AusreisserToolStripButton1 As ToolStripButton
    Friend WithEvents EinflussplotToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EinflussPlotToolStripButton As ToolStripButton
    Friend WithEvents MischpultToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MischPultToolStripButton As ToolStripButton
    Friend WithEvents OptimierungToolStripButton1 As ToolStripButton
    Friend WithEvents OptimierungToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents VersuchsplanungToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VersuchsplanungToolStripButton As ToolStripButton
    Friend WithEvents NetzSpeichernUnterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents DynaSimToolStripMenuItem As ToolStripMenuItem
End Class
