Partial Class frmBase
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuPageSetUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblTitle As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PrgBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ReplaceRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorrectCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlayPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SharpUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlatDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TieTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BassBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TenorTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltoAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SopranoSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FixedLengthFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorrectAllAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChordAssistantCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HiLevelAssistHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MidLevelAssistMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LowLevelAssistLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoAssistNToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorrectionLevelLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PauseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
