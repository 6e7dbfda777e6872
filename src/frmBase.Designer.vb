Partial Class frmBase
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBase))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemNew = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemSave = New System.Windows.Forms.ToolStripMenuItem
        Me.ReplaceRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.FreezToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InitEditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CompleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuPageSetUp = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemExit = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExeEditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExeEditToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SharpUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FlatDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TieTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BassBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TenorTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltoAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SopranoSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.FixedLengthFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CorrectCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CorrectAllAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChordAssistantCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HiLevelAssistHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MidLevelAssistMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LowLevelAssistLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NoAssistNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CorrectionLevelLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RealTimeRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PackagePToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NoCorrectionNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlayPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlayTopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PauseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NaviToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NaviToolStripSeparatorMenu = New System.Windows.Forms.ToolStripSeparator
        Me.ContentsCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.AddLicenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveLicenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.WebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeskTopHarmonySiteDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HarmonySiteHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblMessage = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblLink = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblTitle = New System.Windows.Forms.ToolStripStatusLabel
        Me.PrgBar = New System.Windows.Forms.ToolStripProgressBar
        Me.lblLicenseMes = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblAddLicense = New System.Windows.Forms.ToolStripStatusLabel
        Me.nudChordAssistant = New System.Windows.Forms.NumericUpDown
        Me.nudCorrection = New System.Windows.Forms.NumericUpDown
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.NaviToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripbtnNew = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonOpen = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripSplitButton = New System.Windows.Forms.ToolStripSplitButton
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripButtonPrintSetUp = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonPrint = New System.Windows.Forms.ToolStripButton
        Me.ToolStripbtnCorrect = New System.Windows.Forms.ToolStripButton
        Me.TieToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SharpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.FlatToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripBtnDelete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripBtnPlayTop = New System.Windows.Forms.ToolStripButton
        Me.ToolStripBtnPlay = New System.Windows.Forms.ToolStripButton
        Me.ToolStripBtnPause = New System.Windows.Forms.ToolStripButton
        Me.ToolStripBtnStop = New System.Windows.Forms.ToolStripButton
        Me.BassToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.TenorToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.AltoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SopranoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.FixToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.NaviToolStripBtn = New System.Windows.Forms.ToolStripButton
        Me.HowToToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.HowToToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.EditNewToolStripBtn = New System.Windows.Forms.ToolStripButton
        Me.FreezeToolStripBtn = New System.Windows.Forms.ToolStripButton
        Me.EditToolStripBtn = New System.Windows.Forms.ToolStripButton
        Me.CompleteToolStripBtn = New System.Windows.Forms.ToolStripButton
        Me.ChangekeyToolStripBtn = New System.Windows.Forms.ToolStripButton
        Me.EditNewToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.MenuStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.nudChordAssistant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.CorrectCToolStripMenuItem, Me.PlayPToolStripMenuItem, Me.ToolTToolStripMenuItem, Me.HelpHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1276, 26)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemNew, Me.ToolStripMenuItemOpen, Me.ToolStripSeparator2, Me.ToolStripMenuItemSave, Me.ToolStripMenuItemSaveAs, Me.ToolStripSeparator14, Me.DeleteFileToolStripMenuItem, Me.ToolStripSeparator1, Me.FreezToolStripMenuItem, Me.InitEditToolStripMenuItem, Me.CompleteToolStripMenuItem, Me.NewToolStripSeparator, Me.ToolStripMenuPageSetUp, Me.ToolStripMenuItemPrint, Me.ToolStripSeparator3, Me.ToolStripMenuItemExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(57, 22)
        Me.FileToolStripMenuItem.Text = "File(&F)"
        '
        'ToolStripMenuItemNew
        '
        Me.ToolStripMenuItemNew.Image = My.Resources.Resources.NewDocumentHS
        Me.ToolStripMenuItemNew.Name = "ToolStripMenuItemNew"
        Me.ToolStripMenuItemNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemNew.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemNew.Text = "New(&N)..."
        Me.ToolStripMenuItemNew.Visible = False
        '
        'ToolStripMenuItemOpen
        '
        Me.ToolStripMenuItemOpen.Image = My.Resources.Resources.openfolderHS1
        Me.ToolStripMenuItemOpen.Name = "ToolStripMenuItemOpen"
        Me.ToolStripMenuItemOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemOpen.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemOpen.Text = "Open(&O)..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(184, 6)
        '
        'ToolStripMenuItemSave
        '
        Me.ToolStripMenuItemSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReplaceRToolStripMenuItem, Me.AddAToolStripMenuItem})
        Me.ToolStripMenuItemSave.Image = My.Resources.Resources.saveHS
        Me.ToolStripMenuItemSave.Name = "ToolStripMenuItemSave"
        Me.ToolStripMenuItemSave.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemSave.Text = "Save(&S)"
        '
        'ReplaceRToolStripMenuItem
        '
        Me.ReplaceRToolStripMenuItem.Name = "ReplaceRToolStripMenuItem"
        Me.ReplaceRToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.ReplaceRToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ReplaceRToolStripMenuItem.Text = "Replace(&R)"
        '
        'AddAToolStripMenuItem
        '
        Me.AddAToolStripMenuItem.Name = "AddAToolStripMenuItem"
        Me.AddAToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.AddAToolStripMenuItem.Text = "Add(&A)"
        '
        'ToolStripMenuItemSaveAs
        '
        Me.ToolStripMenuItemSaveAs.Name = "ToolStripMenuItemSaveAs"
        Me.ToolStripMenuItemSaveAs.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemSaveAs.Text = "Save As(&A)..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(184, 6)
        '
        'DeleteFileToolStripMenuItem
        '
        Me.DeleteFileToolStripMenuItem.Image = My.Resources.Resources.btnDeleteFileB
        Me.DeleteFileToolStripMenuItem.Name = "DeleteFileToolStripMenuItem"
        Me.DeleteFileToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.DeleteFileToolStripMenuItem.Text = "Delete File(&D)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(184, 6)
        '
        'FreezToolStripMenuItem
        '
        Me.FreezToolStripMenuItem.CheckOnClick = True
        Me.FreezToolStripMenuItem.Name = "FreezToolStripMenuItem"
        Me.FreezToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.FreezToolStripMenuItem.Text = "Freeze Notes (&F)"
        Me.FreezToolStripMenuItem.Visible = False
        '
        'InitEditToolStripMenuItem
        '
        Me.InitEditToolStripMenuItem.Name = "InitEditToolStripMenuItem"
        Me.InitEditToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.InitEditToolStripMenuItem.Text = "Initial Edit(&I)"
        Me.InitEditToolStripMenuItem.Visible = False
        '
        'CompleteToolStripMenuItem
        '
        Me.CompleteToolStripMenuItem.Name = "CompleteToolStripMenuItem"
        Me.CompleteToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.CompleteToolStripMenuItem.Text = "Save As and Go(&G)"
        Me.CompleteToolStripMenuItem.Visible = False
        '
        'NewToolStripSeparator
        '
        Me.NewToolStripSeparator.Name = "NewToolStripSeparator"
        Me.NewToolStripSeparator.Size = New System.Drawing.Size(184, 6)
        Me.NewToolStripSeparator.Visible = False
        '
        'ToolStripMenuPageSetUp
        '
        Me.ToolStripMenuPageSetUp.Image = My.Resources.Resources.PrintSetupHS
        Me.ToolStripMenuPageSetUp.Name = "ToolStripMenuPageSetUp"
        Me.ToolStripMenuPageSetUp.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuPageSetUp.Text = "Page Set Up(&U)..."
        '
        'ToolStripMenuItemPrint
        '
        Me.ToolStripMenuItemPrint.Image = My.Resources.Resources.printer
        Me.ToolStripMenuItemPrint.Name = "ToolStripMenuItemPrint"
        Me.ToolStripMenuItemPrint.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemPrint.Text = "Print(&P)..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(184, 6)
        '
        'ToolStripMenuItemExit
        '
        Me.ToolStripMenuItemExit.Name = "ToolStripMenuItemExit"
        Me.ToolStripMenuItemExit.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemExit.Text = "Exit(&X)"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExeEditToolStripMenuItem, Me.ExeEditToolStripSeparator, Me.SharpUToolStripMenuItem, Me.FlatDToolStripMenuItem, Me.ToolStripSeparator13, Me.DeleteNoteToolStripMenuItem, Me.TieTToolStripMenuItem, Me.ToolStripSeparator11, Me.SelectSToolStripMenuItem, Me.ToolStripSeparator12, Me.FixedLengthFToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(59, 22)
        Me.EditToolStripMenuItem.Text = "Edit(&E)"
        '
        'ExeEditToolStripMenuItem
        '
        Me.ExeEditToolStripMenuItem.Image = CType(resources.GetObject("ExeEditToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExeEditToolStripMenuItem.Name = "ExeEditToolStripMenuItem"
        Me.ExeEditToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.ExeEditToolStripMenuItem.Text = "Edit Exercises(&E)..."
        Me.ExeEditToolStripMenuItem.Visible = False
        '
        'ExeEditToolStripSeparator
        '
        Me.ExeEditToolStripSeparator.Name = "ExeEditToolStripSeparator"
        Me.ExeEditToolStripSeparator.Size = New System.Drawing.Size(184, 6)
        Me.ExeEditToolStripSeparator.Visible = False
        '
        'SharpUToolStripMenuItem
        '
        Me.SharpUToolStripMenuItem.Image = My.Resources.Resources.btnSharpIa
        Me.SharpUToolStripMenuItem.Name = "SharpUToolStripMenuItem"
        Me.SharpUToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.SharpUToolStripMenuItem.Text = "Half Pitch Up(&U)"
        '
        'FlatDToolStripMenuItem
        '
        Me.FlatDToolStripMenuItem.Image = My.Resources.Resources.btnFlatI
        Me.FlatDToolStripMenuItem.Name = "FlatDToolStripMenuItem"
        Me.FlatDToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.FlatDToolStripMenuItem.Text = "Half Pitch Down(&D)"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(184, 6)
        '
        'DeleteNoteToolStripMenuItem
        '
        Me.DeleteNoteToolStripMenuItem.Image = My.Resources.Resources.btnDeleteNoteE
        Me.DeleteNoteToolStripMenuItem.Name = "DeleteNoteToolStripMenuItem"
        Me.DeleteNoteToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.DeleteNoteToolStripMenuItem.Text = "Delete Note(&X)"
        '
        'TieTToolStripMenuItem
        '
        Me.TieTToolStripMenuItem.Image = My.Resources.Resources.btnTieC2
        Me.TieTToolStripMenuItem.Name = "TieTToolStripMenuItem"
        Me.TieTToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.TieTToolStripMenuItem.Text = "Tie(&T)"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(184, 6)
        '
        'SelectSToolStripMenuItem
        '
        Me.SelectSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BassBToolStripMenuItem, Me.TenorTToolStripMenuItem, Me.AltoAToolStripMenuItem, Me.SopranoSToolStripMenuItem})
        Me.SelectSToolStripMenuItem.Name = "SelectSToolStripMenuItem"
        Me.SelectSToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.SelectSToolStripMenuItem.Text = "Select(&S)"
        '
        'BassBToolStripMenuItem
        '
        Me.BassBToolStripMenuItem.Image = My.Resources.Resources.btnBassH
        Me.BassBToolStripMenuItem.Name = "BassBToolStripMenuItem"
        Me.BassBToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.BassBToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.BassBToolStripMenuItem.Text = "Bass(&B)"
        '
        'TenorTToolStripMenuItem
        '
        Me.TenorTToolStripMenuItem.Image = My.Resources.Resources.btnTenorH
        Me.TenorTToolStripMenuItem.Name = "TenorTToolStripMenuItem"
        Me.TenorTToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.TenorTToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.TenorTToolStripMenuItem.Text = "Tenor(&T)"
        '
        'AltoAToolStripMenuItem
        '
        Me.AltoAToolStripMenuItem.Image = My.Resources.Resources.btnAltoH
        Me.AltoAToolStripMenuItem.Name = "AltoAToolStripMenuItem"
        Me.AltoAToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.AltoAToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.AltoAToolStripMenuItem.Text = "Alto(&A)"
        '
        'SopranoSToolStripMenuItem
        '
        Me.SopranoSToolStripMenuItem.Image = My.Resources.Resources.btnSopranoH
        Me.SopranoSToolStripMenuItem.Name = "SopranoSToolStripMenuItem"
        Me.SopranoSToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.SopranoSToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SopranoSToolStripMenuItem.Text = "Soprano(&S)"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(184, 6)
        '
        'FixedLengthFToolStripMenuItem
        '
        Me.FixedLengthFToolStripMenuItem.Checked = True
        Me.FixedLengthFToolStripMenuItem.CheckOnClick = True
        Me.FixedLengthFToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FixedLengthFToolStripMenuItem.Name = "FixedLengthFToolStripMenuItem"
        Me.FixedLengthFToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.FixedLengthFToolStripMenuItem.Text = "Fixed Length(&L)"
        '
        'CorrectCToolStripMenuItem
        '
        Me.CorrectCToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CorrectAllAToolStripMenuItem, Me.ChordAssistantCToolStripMenuItem, Me.CorrectionLevelLToolStripMenuItem})
        Me.CorrectCToolStripMenuItem.Name = "CorrectCToolStripMenuItem"
        Me.CorrectCToolStripMenuItem.Size = New System.Drawing.Size(81, 22)
        Me.CorrectCToolStripMenuItem.Text = "Correct(&C)"
        '
        'CorrectAllAToolStripMenuItem
        '
        Me.CorrectAllAToolStripMenuItem.Image = My.Resources.Resources.btnCheckC
        Me.CorrectAllAToolStripMenuItem.Name = "CorrectAllAToolStripMenuItem"
        Me.CorrectAllAToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.CorrectAllAToolStripMenuItem.Text = "Correct All(&C)"
        '
        'ChordAssistantCToolStripMenuItem
        '
        Me.ChordAssistantCToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HiLevelAssistHToolStripMenuItem, Me.MidLevelAssistMToolStripMenuItem, Me.LowLevelAssistLToolStripMenuItem, Me.NoAssistNToolStripMenuItem})
        Me.ChordAssistantCToolStripMenuItem.Name = "ChordAssistantCToolStripMenuItem"
        Me.ChordAssistantCToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ChordAssistantCToolStripMenuItem.Text = "Chord Assistant(&A)"
        '
        'HiLevelAssistHToolStripMenuItem
        '
        Me.HiLevelAssistHToolStripMenuItem.CheckOnClick = True
        Me.HiLevelAssistHToolStripMenuItem.Name = "HiLevelAssistHToolStripMenuItem"
        Me.HiLevelAssistHToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.HiLevelAssistHToolStripMenuItem.Text = "Hi Level Assist(&H)"
        '
        'MidLevelAssistMToolStripMenuItem
        '
        Me.MidLevelAssistMToolStripMenuItem.CheckOnClick = True
        Me.MidLevelAssistMToolStripMenuItem.Name = "MidLevelAssistMToolStripMenuItem"
        Me.MidLevelAssistMToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.MidLevelAssistMToolStripMenuItem.Text = "Mid Level Assist(&M)"
        '
        'LowLevelAssistLToolStripMenuItem
        '
        Me.LowLevelAssistLToolStripMenuItem.CheckOnClick = True
        Me.LowLevelAssistLToolStripMenuItem.Name = "LowLevelAssistLToolStripMenuItem"
        Me.LowLevelAssistLToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.LowLevelAssistLToolStripMenuItem.Text = "Low Level Assist(&L)"
        '
        'NoAssistNToolStripMenuItem
        '
        Me.NoAssistNToolStripMenuItem.CheckOnClick = True
        Me.NoAssistNToolStripMenuItem.Name = "NoAssistNToolStripMenuItem"
        Me.NoAssistNToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.NoAssistNToolStripMenuItem.Text = "No Assist(&N)"
        '
        'CorrectionLevelLToolStripMenuItem
        '
        Me.CorrectionLevelLToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RealTimeRToolStripMenuItem, Me.PackagePToolStripMenuItem, Me.NoCorrectionNToolStripMenuItem})
        Me.CorrectionLevelLToolStripMenuItem.Name = "CorrectionLevelLToolStripMenuItem"
        Me.CorrectionLevelLToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.CorrectionLevelLToolStripMenuItem.Text = "Correction Level(&L)"
        '
        'RealTimeRToolStripMenuItem
        '
        Me.RealTimeRToolStripMenuItem.CheckOnClick = True
        Me.RealTimeRToolStripMenuItem.Name = "RealTimeRToolStripMenuItem"
        Me.RealTimeRToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.RealTimeRToolStripMenuItem.Text = "Real Time (&R)"
        '
        'PackagePToolStripMenuItem
        '
        Me.PackagePToolStripMenuItem.CheckOnClick = True
        Me.PackagePToolStripMenuItem.Name = "PackagePToolStripMenuItem"
        Me.PackagePToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.PackagePToolStripMenuItem.Text = "Package(&P)"
        '
        'NoCorrectionNToolStripMenuItem
        '
        Me.NoCorrectionNToolStripMenuItem.CheckOnClick = True
        Me.NoCorrectionNToolStripMenuItem.Name = "NoCorrectionNToolStripMenuItem"
        Me.NoCorrectionNToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.NoCorrectionNToolStripMenuItem.Text = "No Correction(&N)"
        '
        'PlayPToolStripMenuItem
        '
        Me.PlayPToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlayTopToolStripMenuItem, Me.PlayToolStripMenuItem, Me.PauseToolStripMenuItem, Me.StopToolStripMenuItem})
        Me.PlayPToolStripMenuItem.Name = "PlayPToolStripMenuItem"
        Me.PlayPToolStripMenuItem.Size = New System.Drawing.Size(61, 22)
        Me.PlayPToolStripMenuItem.Text = "Play(&P)"
        '
        'PlayTopToolStripMenuItem
        '
        Me.PlayTopToolStripMenuItem.Image = My.Resources.Resources.btnRestart
        Me.PlayTopToolStripMenuItem.Name = "PlayTopToolStripMenuItem"
        Me.PlayTopToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.PlayTopToolStripMenuItem.Text = "PlayFromTop(&T)"
        '
        'PlayToolStripMenuItem
        '
        Me.PlayToolStripMenuItem.Image = My.Resources.Resources.PlayHS
        Me.PlayToolStripMenuItem.Name = "PlayToolStripMenuItem"
        Me.PlayToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.PlayToolStripMenuItem.Text = "Play(&P)"
        '
        'PauseToolStripMenuItem
        '
        Me.PauseToolStripMenuItem.Image = My.Resources.Resources.PauseHS
        Me.PauseToolStripMenuItem.Name = "PauseToolStripMenuItem"
        Me.PauseToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.PauseToolStripMenuItem.Text = "Pause(&A)"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Image = My.Resources.Resources.StopHS
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.StopToolStripMenuItem.Text = "Stop(&S)"
        '
        'ToolTToolStripMenuItem
        '
        Me.ToolTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionOToolStripMenuItem})
        Me.ToolTToolStripMenuItem.Name = "ToolTToolStripMenuItem"
        Me.ToolTToolStripMenuItem.Size = New System.Drawing.Size(62, 22)
        Me.ToolTToolStripMenuItem.Text = "Tool(&T)"
        '
        'OptionOToolStripMenuItem
        '
        Me.OptionOToolStripMenuItem.Name = "OptionOToolStripMenuItem"
        Me.OptionOToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.OptionOToolStripMenuItem.Text = "Option(&O)..."
        '
        'HelpHToolStripMenuItem
        '
        Me.HelpHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NaviToolStripMenuItem, Me.NaviToolStripSeparatorMenu, Me.ContentsCToolStripMenuItem, Me.IndexIToolStripMenuItem, Me.ToolStripSeparator16, Me.AddLicenseToolStripMenuItem, Me.RemoveLicenseToolStripMenuItem, Me.ToolStripSeparator15, Me.WebToolStripMenuItem, Me.AboutAToolStripMenuItem})
        Me.HelpHToolStripMenuItem.Name = "HelpHToolStripMenuItem"
        Me.HelpHToolStripMenuItem.Size = New System.Drawing.Size(65, 22)
        Me.HelpHToolStripMenuItem.Text = "Help(&H)"
        '
        'NaviToolStripMenuItem
        '
        Me.NaviToolStripMenuItem.Image = My.Resources.Resources.dth_navi
        Me.NaviToolStripMenuItem.Name = "NaviToolStripMenuItem"
        Me.NaviToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.NaviToolStripMenuItem.Text = "Quick Menu(&Q)..."
        Me.NaviToolStripMenuItem.Visible = False
        '
        'NaviToolStripSeparatorMenu
        '
        Me.NaviToolStripSeparatorMenu.Name = "NaviToolStripSeparatorMenu"
        Me.NaviToolStripSeparatorMenu.Size = New System.Drawing.Size(198, 6)
        Me.NaviToolStripSeparatorMenu.Visible = False
        '
        'ContentsCToolStripMenuItem
        '
        Me.ContentsCToolStripMenuItem.Name = "ContentsCToolStripMenuItem"
        Me.ContentsCToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ContentsCToolStripMenuItem.Text = "Contents(&C)..."
        '
        'IndexIToolStripMenuItem
        '
        Me.IndexIToolStripMenuItem.Name = "IndexIToolStripMenuItem"
        Me.IndexIToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.IndexIToolStripMenuItem.Text = "Index(&I)..."
        Me.IndexIToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(198, 6)
        '
        'AddLicenseToolStripMenuItem
        '
        Me.AddLicenseToolStripMenuItem.Name = "AddLicenseToolStripMenuItem"
        Me.AddLicenseToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.AddLicenseToolStripMenuItem.Text = "Add License(&L)..."
        '
        'RemoveLicenseToolStripMenuItem
        '
        Me.RemoveLicenseToolStripMenuItem.Name = "RemoveLicenseToolStripMenuItem"
        Me.RemoveLicenseToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.RemoveLicenseToolStripMenuItem.Text = "Remove License(&R)..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(198, 6)
        '
        'WebToolStripMenuItem
        '
        Me.WebToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeskTopHarmonySiteDToolStripMenuItem, Me.HarmonySiteHToolStripMenuItem})
        Me.WebToolStripMenuItem.Name = "WebToolStripMenuItem"
        Me.WebToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.WebToolStripMenuItem.Text = "Web Page(&W)"
        '
        'DeskTopHarmonySiteDToolStripMenuItem
        '
        Me.DeskTopHarmonySiteDToolStripMenuItem.Name = "DeskTopHarmonySiteDToolStripMenuItem"
        Me.DeskTopHarmonySiteDToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.DeskTopHarmonySiteDToolStripMenuItem.Text = "DeskTopHarmonySite(&D)"
        '
        'HarmonySiteHToolStripMenuItem
        '
        Me.HarmonySiteHToolStripMenuItem.Name = "HarmonySiteHToolStripMenuItem"
        Me.HarmonySiteHToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.HarmonySiteHToolStripMenuItem.Text = "HarmonySite(&H)"
        '
        'AboutAToolStripMenuItem
        '
        Me.AboutAToolStripMenuItem.Name = "AboutAToolStripMenuItem"
        Me.AboutAToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.AboutAToolStripMenuItem.Text = "About(&A)..."
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 51)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainer1.Size = New System.Drawing.Size(1276, 713)
        Me.SplitContainer1.SplitterDistance = 1035
        Me.SplitContainer1.TabIndex = 5
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainer2.Size = New System.Drawing.Size(1035, 713)
        Me.SplitContainer2.SplitterDistance = 505
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainer3.Size = New System.Drawing.Size(1035, 505)
        Me.SplitContainer3.SplitterDistance = 191
        Me.SplitContainer3.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMessage, Me.lblLink, Me.lblTitle, Me.PrgBar, Me.lblLicenseMes, Me.lblAddLicense})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 741)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1276, 23)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = False
        Me.lblMessage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(650, 18)
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLink
        '
        Me.lblLink.IsLink = True
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(123, 18)
        Me.lblLink.Text = "Show the comment"
        Me.lblLink.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = False
        Me.lblTitle.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblTitle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(155, 18)
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitle.ToolTipText = "Title"
        '
        'PrgBar
        '
        Me.PrgBar.Name = "PrgBar"
        Me.PrgBar.Size = New System.Drawing.Size(100, 17)
        Me.PrgBar.Step = 1
        Me.PrgBar.Visible = False
        '
        'lblLicenseMes
        '
        Me.lblLicenseMes.AutoSize = False
        Me.lblLicenseMes.BackColor = System.Drawing.SystemColors.Control
        Me.lblLicenseMes.ForeColor = System.Drawing.Color.IndianRed
        Me.lblLicenseMes.Name = "lblLicenseMes"
        Me.lblLicenseMes.Size = New System.Drawing.Size(50, 18)
        '
        'lblAddLicense
        '
        Me.lblAddLicense.IsLink = True
        Me.lblAddLicense.Name = "lblAddLicense"
        Me.lblAddLicense.Size = New System.Drawing.Size(77, 18)
        Me.lblAddLicense.Text = "Add License"
        Me.lblAddLicense.Visible = False
        '
        'nudChordAssistant
        '
        Me.nudChordAssistant.Location = New System.Drawing.Point(921, 30)
        Me.nudChordAssistant.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudChordAssistant.Name = "nudChordAssistant"
        Me.nudChordAssistant.ReadOnly = True
        Me.nudChordAssistant.Size = New System.Drawing.Size(34, 19)
        Me.nudChordAssistant.TabIndex = 9
        Me.nudChordAssistant.TabStop = False
        Me.nudChordAssistant.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudCorrection
        '
        Me.nudCorrection.Location = New System.Drawing.Point(995, 30)
        Me.nudCorrection.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudCorrection.Name = "nudCorrection"
        Me.nudCorrection.ReadOnly = True
        Me.nudCorrection.Size = New System.Drawing.Size(34, 19)
        Me.nudCorrection.TabIndex = 10
        Me.nudCorrection.TabStop = False
        Me.nudCorrection.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(887, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 12)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "CSA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(961, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 12)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "RTC"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'NaviToolStripSeparator
        '
        Me.NaviToolStripSeparator.BackColor = System.Drawing.SystemColors.Control
        Me.NaviToolStripSeparator.Name = "NaviToolStripSeparator"
        Me.NaviToolStripSeparator.Size = New System.Drawing.Size(6, 25)
        Me.NaviToolStripSeparator.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripbtnNew, Me.ToolStripButtonOpen, Me.SaveToolStripSplitButton, Me.ToolStripSeparator5, Me.ToolStripButtonPrintSetUp, Me.ToolStripButtonPrint, Me.ToolStripSeparator4, Me.ToolStripbtnCorrect, Me.ToolStripSeparator6, Me.TieToolStripButton, Me.SharpToolStripButton, Me.FlatToolStripButton, Me.ToolStripBtnDelete, Me.ToolStripSeparator7, Me.ToolStripBtnPlayTop, Me.ToolStripBtnPlay, Me.ToolStripBtnPause, Me.ToolStripBtnStop, Me.ToolStripSeparator8, Me.BassToolStripButton, Me.TenorToolStripButton, Me.AltoToolStripButton, Me.SopranoToolStripButton, Me.ToolStripSeparator9, Me.FixToolStripButton, Me.ToolStripSeparator17, Me.NaviToolStripBtn, Me.NaviToolStripSeparator, Me.HowToToolStripButton, Me.HowToToolStripSeparator, Me.EditNewToolStripBtn, Me.FreezeToolStripBtn, Me.EditToolStripBtn, Me.CompleteToolStripBtn, Me.ChangekeyToolStripBtn, Me.EditNewToolStripSeparator})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 26)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1276, 25)
        Me.ToolStrip1.TabIndex = 3
        '
        'ToolStripbtnNew
        '
        Me.ToolStripbtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripbtnNew.Image = CType(resources.GetObject("ToolStripbtnNew.Image"), System.Drawing.Image)
        Me.ToolStripbtnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripbtnNew.Name = "ToolStripbtnNew"
        Me.ToolStripbtnNew.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripbtnNew.Text = "ToolStripButton1"
        Me.ToolStripbtnNew.ToolTipText = "New"
        Me.ToolStripbtnNew.Visible = False
        '
        'ToolStripButtonOpen
        '
        Me.ToolStripButtonOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonOpen.Image = CType(resources.GetObject("ToolStripButtonOpen.Image"), System.Drawing.Image)
        Me.ToolStripButtonOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOpen.Name = "ToolStripButtonOpen"
        Me.ToolStripButtonOpen.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonOpen.Text = "ToolStripButton1"
        Me.ToolStripButtonOpen.ToolTipText = "Open"
        '
        'SaveToolStripSplitButton
        '
        Me.SaveToolStripSplitButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReplaceToolStripMenuItem, Me.AddToolStripMenuItem})
        Me.SaveToolStripSplitButton.Image = My.Resources.Resources.saveHS
        Me.SaveToolStripSplitButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripSplitButton.Name = "SaveToolStripSplitButton"
        Me.SaveToolStripSplitButton.Size = New System.Drawing.Size(32, 22)
        Me.SaveToolStripSplitButton.Text = "ToolStripSplitButton1"
        Me.SaveToolStripSplitButton.ToolTipText = "Save"
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace(&R)"
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.AddToolStripMenuItem.Text = "Add(&A)"
        '
        'ToolStripButtonPrintSetUp
        '
        Me.ToolStripButtonPrintSetUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPrintSetUp.Image = My.Resources.Resources.PrintSetupHS
        Me.ToolStripButtonPrintSetUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPrintSetUp.Name = "ToolStripButtonPrintSetUp"
        Me.ToolStripButtonPrintSetUp.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonPrintSetUp.Text = "ToolStripButton1"
        Me.ToolStripButtonPrintSetUp.ToolTipText = "PrintSetUp"
        '
        'ToolStripButtonPrint
        '
        Me.ToolStripButtonPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPrint.Image = My.Resources.Resources.printer
        Me.ToolStripButtonPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPrint.Name = "ToolStripButtonPrint"
        Me.ToolStripButtonPrint.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonPrint.Text = "ToolStripButton1"
        Me.ToolStripButtonPrint.ToolTipText = "Print"
        '
        'ToolStripbtnCorrect
        '
        Me.ToolStripbtnCorrect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripbtnCorrect.Image = My.Resources.Resources.btnCheck1
        Me.ToolStripbtnCorrect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripbtnCorrect.Name = "ToolStripbtnCorrect"
        Me.ToolStripbtnCorrect.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripbtnCorrect.Text = "ToolStripButton1"
        Me.ToolStripbtnCorrect.ToolTipText = "Correct"
        '
        'TieToolStripButton
        '
        Me.TieToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TieToolStripButton.Image = My.Resources.Resources.btnTieC2
        Me.TieToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TieToolStripButton.Name = "TieToolStripButton"
        Me.TieToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.TieToolStripButton.Text = "Tie"
        '
        'SharpToolStripButton
        '
        Me.SharpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SharpToolStripButton.Image = My.Resources.Resources.btnSharpIa
        Me.SharpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SharpToolStripButton.Name = "SharpToolStripButton"
        Me.SharpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SharpToolStripButton.Text = "Shp"
        Me.SharpToolStripButton.ToolTipText = "Half pitch up"
        '
        'FlatToolStripButton
        '
        Me.FlatToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FlatToolStripButton.Image = My.Resources.Resources.btnFlatI
        Me.FlatToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FlatToolStripButton.Name = "FlatToolStripButton"
        Me.FlatToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.FlatToolStripButton.Text = "Flt"
        Me.FlatToolStripButton.ToolTipText = "Half pitch down"
        '
        'ToolStripBtnDelete
        '
        Me.ToolStripBtnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnDelete.Image = My.Resources.Resources.btnDeleteNoteE
        Me.ToolStripBtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnDelete.Name = "ToolStripBtnDelete"
        Me.ToolStripBtnDelete.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnDelete.Text = "ToolStripButton1"
        Me.ToolStripBtnDelete.ToolTipText = "Delete"
        '
        'ToolStripBtnPlayTop
        '
        Me.ToolStripBtnPlayTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnPlayTop.Image = My.Resources.Resources.btnRestart
        Me.ToolStripBtnPlayTop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnPlayTop.Name = "ToolStripBtnPlayTop"
        Me.ToolStripBtnPlayTop.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnPlayTop.Text = "ToolStripButton2"
        Me.ToolStripBtnPlayTop.ToolTipText = "Play from the top"
        '
        'ToolStripBtnPlay
        '
        Me.ToolStripBtnPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnPlay.Image = My.Resources.Resources.PlayHS
        Me.ToolStripBtnPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnPlay.Name = "ToolStripBtnPlay"
        Me.ToolStripBtnPlay.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnPlay.Text = "ToolStripButton1"
        Me.ToolStripBtnPlay.ToolTipText = "Play"
        '
        'ToolStripBtnPause
        '
        Me.ToolStripBtnPause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnPause.Image = My.Resources.Resources.PauseHS
        Me.ToolStripBtnPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnPause.Name = "ToolStripBtnPause"
        Me.ToolStripBtnPause.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnPause.Text = "ToolStripButton1"
        Me.ToolStripBtnPause.ToolTipText = "Pause"
        '
        'ToolStripBtnStop
        '
        Me.ToolStripBtnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnStop.Image = My.Resources.Resources.StopHS
        Me.ToolStripBtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnStop.Name = "ToolStripBtnStop"
        Me.ToolStripBtnStop.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnStop.Text = "ToolStripButton2"
        Me.ToolStripBtnStop.ToolTipText = "Stop"
        '
        'BassToolStripButton
        '
        Me.BassToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BassToolStripButton.Image = My.Resources.Resources.btnBassH
        Me.BassToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BassToolStripButton.Name = "BassToolStripButton"
        Me.BassToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.BassToolStripButton.Text = "Bas"
        Me.BassToolStripButton.ToolTipText = "Bass"
        '
        'TenorToolStripButton
        '
        Me.TenorToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TenorToolStripButton.Image = My.Resources.Resources.btnTenorH
        Me.TenorToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TenorToolStripButton.Name = "TenorToolStripButton"
        Me.TenorToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.TenorToolStripButton.Text = "Tnr"
        Me.TenorToolStripButton.ToolTipText = "Tenor"
        '
        'AltoToolStripButton
        '
        Me.AltoToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AltoToolStripButton.Image = My.Resources.Resources.btnAltoH
        Me.AltoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AltoToolStripButton.Name = "AltoToolStripButton"
        Me.AltoToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.AltoToolStripButton.Text = "Alt"
        Me.AltoToolStripButton.ToolTipText = "Alto"
        '
        'SopranoToolStripButton
        '
        Me.SopranoToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SopranoToolStripButton.Image = My.Resources.Resources.btnSopranoH
        Me.SopranoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SopranoToolStripButton.Name = "SopranoToolStripButton"
        Me.SopranoToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SopranoToolStripButton.Text = "Sop"
        Me.SopranoToolStripButton.ToolTipText = "Soprano"
        '
        'FixToolStripButton
        '
        Me.FixToolStripButton.Checked = True
        Me.FixToolStripButton.CheckOnClick = True
        Me.FixToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FixToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FixToolStripButton.Image = My.Resources.Resources.btnFixB5a
        Me.FixToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FixToolStripButton.Name = "FixToolStripButton"
        Me.FixToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.FixToolStripButton.Text = "Fix"
        Me.FixToolStripButton.ToolTipText = "Fix Length"
        '
        'NaviToolStripBtn
        '
        Me.NaviToolStripBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NaviToolStripBtn.Image = My.Resources.Resources.dth_navi
        Me.NaviToolStripBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NaviToolStripBtn.Name = "NaviToolStripBtn"
        Me.NaviToolStripBtn.Size = New System.Drawing.Size(23, 22)
        Me.NaviToolStripBtn.Text = "ToolStripButton1"
        Me.NaviToolStripBtn.Visible = False
        '
        'HowToToolStripButton
        '
        Me.HowToToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.HowToToolStripButton.Image = CType(resources.GetObject("HowToToolStripButton.Image"), System.Drawing.Image)
        Me.HowToToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HowToToolStripButton.Name = "HowToToolStripButton"
        Me.HowToToolStripButton.Size = New System.Drawing.Size(78, 22)
        Me.HowToToolStripButton.Text = "How to use"
        Me.HowToToolStripButton.Visible = False
        '
        'HowToToolStripSeparator
        '
        Me.HowToToolStripSeparator.Name = "HowToToolStripSeparator"
        Me.HowToToolStripSeparator.Size = New System.Drawing.Size(6, 25)
        Me.HowToToolStripSeparator.Visible = False
        '
        'EditNewToolStripBtn
        '
        Me.EditNewToolStripBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditNewToolStripBtn.Image = CType(resources.GetObject("EditNewToolStripBtn.Image"), System.Drawing.Image)
        Me.EditNewToolStripBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditNewToolStripBtn.Name = "EditNewToolStripBtn"
        Me.EditNewToolStripBtn.Size = New System.Drawing.Size(23, 22)
        Me.EditNewToolStripBtn.Text = "ToolStripButton1"
        Me.EditNewToolStripBtn.ToolTipText = "Edit Exercises"
        Me.EditNewToolStripBtn.Visible = False
        '
        'FreezeToolStripBtn
        '
        Me.FreezeToolStripBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FreezeToolStripBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FreezeToolStripBtn.Name = "FreezeToolStripBtn"
        Me.FreezeToolStripBtn.Size = New System.Drawing.Size(23, 22)
        Me.FreezeToolStripBtn.Text = "ToolStripButton1"
        Me.FreezeToolStripBtn.Visible = False
        '
        'EditToolStripBtn
        '
        Me.EditToolStripBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditToolStripBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditToolStripBtn.Name = "EditToolStripBtn"
        Me.EditToolStripBtn.Size = New System.Drawing.Size(23, 22)
        Me.EditToolStripBtn.Text = "ToolStripButton1"
        Me.EditToolStripBtn.Visible = False
        '
        'CompleteToolStripBtn
        '
        Me.CompleteToolStripBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CompleteToolStripBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CompleteToolStripBtn.Name = "CompleteToolStripBtn"
        Me.CompleteToolStripBtn.Size = New System.Drawing.Size(23, 22)
        Me.CompleteToolStripBtn.Text = "ToolStripButton1"
        Me.CompleteToolStripBtn.Visible = False
        '
        'ChangekeyToolStripBtn
        '
        Me.ChangekeyToolStripBtn.Checked = True
        Me.ChangekeyToolStripBtn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChangekeyToolStripBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ChangekeyToolStripBtn.Image = CType(resources.GetObject("ChangekeyToolStripBtn.Image"), System.Drawing.Image)
        Me.ChangekeyToolStripBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ChangekeyToolStripBtn.Name = "ChangekeyToolStripBtn"
        Me.ChangekeyToolStripBtn.Size = New System.Drawing.Size(23, 22)
        Me.ChangekeyToolStripBtn.Text = "ToolStripButton1"
        Me.ChangekeyToolStripBtn.Visible = False
        '
        'EditNewToolStripSeparator
        '
        Me.EditNewToolStripSeparator.Name = "EditNewToolStripSeparator"
        Me.EditNewToolStripSeparator.Size = New System.Drawing.Size(6, 25)
        Me.EditNewToolStripSeparator.Visible = False
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'frmBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1276, 764)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudCorrection)
        Me.Controls.Add(Me.nudChordAssistant)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmBase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Desk Top Harmony 2"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.nudChordAssistant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
