<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChord
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChord))
        Me.ToolStripChord1 = New System.Windows.Forms.ToolStrip
        Me.ToolStriplblKey = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStriplblName = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStriplblChordName = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripChord2 = New System.Windows.Forms.ToolStrip
        Me.WholeToolStripSplit = New System.Windows.Forms.ToolStripSplitButton
        Me.SopranoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AltoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TenorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.BassToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripbtnPlay = New System.Windows.Forms.ToolStripButton
        Me.ToolStripbtnPrintOut = New System.Windows.Forms.ToolStripButton
        Me.pnlChord = New System.Windows.Forms.Panel
        Me.tvwChord = New System.Windows.Forms.TreeView
        Me.TimerPlay = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.picChord = New System.Windows.Forms.PictureBox
        Me.ChordQuantityToolStripLabel = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripChord1.SuspendLayout()
        Me.ToolStripChord2.SuspendLayout()
        CType(Me.picChord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripChord1
        '
        Me.ToolStripChord1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripChord1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStriplblKey, Me.ToolStripSeparator1, Me.ToolStriplblName, Me.ToolStripSeparator2, Me.ToolStriplblChordName, Me.ToolStripSeparator3})
        Me.ToolStripChord1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripChord1.Name = "ToolStripChord1"
        Me.ToolStripChord1.Size = New System.Drawing.Size(170, 25)
        Me.ToolStripChord1.TabIndex = 1
        Me.ToolStripChord1.Text = "ToolStrip1"
        '
        'ToolStriplblKey
        '
        Me.ToolStriplblKey.AutoSize = False
        Me.ToolStriplblKey.ForeColor = System.Drawing.Color.DarkGreen
        Me.ToolStriplblKey.Name = "ToolStriplblKey"
        Me.ToolStriplblKey.Size = New System.Drawing.Size(25, 22)
        Me.ToolStriplblKey.ToolTipText = "Key"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStriplblName
        '
        Me.ToolStriplblName.AutoSize = False
        Me.ToolStriplblName.BackColor = System.Drawing.SystemColors.Info
        Me.ToolStriplblName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStriplblName.Font = New System.Drawing.Font("メイリオ", 8.0!)
        Me.ToolStriplblName.ForeColor = System.Drawing.Color.Firebrick
        Me.ToolStriplblName.Name = "ToolStriplblName"
        Me.ToolStriplblName.Size = New System.Drawing.Size(50, 22)
        Me.ToolStriplblName.ToolTipText = "Chord Symbol"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStriplblChordName
        '
        Me.ToolStriplblChordName.AutoSize = False
        Me.ToolStriplblChordName.Font = New System.Drawing.Font("メイリオ", 8.0!)
        Me.ToolStriplblChordName.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStriplblChordName.Name = "ToolStriplblChordName"
        Me.ToolStriplblChordName.Size = New System.Drawing.Size(65, 22)
        Me.ToolStriplblChordName.ToolTipText = "Chord Name"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripChord2
        '
        Me.ToolStripChord2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripChord2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStripChord2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripChord2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WholeToolStripSplit, Me.ToolStripbtnPlay, Me.ChordQuantityToolStripLabel, Me.ToolStripbtnPrintOut})
        Me.ToolStripChord2.Location = New System.Drawing.Point(0, 454)
        Me.ToolStripChord2.Name = "ToolStripChord2"
        Me.ToolStripChord2.Size = New System.Drawing.Size(170, 25)
        Me.ToolStripChord2.TabIndex = 2
        Me.ToolStripChord2.Text = "ToolStrip1"
        '
        'WholeToolStripSplit
        '
        Me.WholeToolStripSplit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WholeToolStripSplit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SopranoToolStripMenuItem1, Me.AltoToolStripMenuItem1, Me.TenorToolStripMenuItem1, Me.BassToolStripMenuItem1})
        Me.WholeToolStripSplit.Image = My.Resources.Resources.btnSATB31
        Me.WholeToolStripSplit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WholeToolStripSplit.Name = "WholeToolStripSplit"
        Me.WholeToolStripSplit.Size = New System.Drawing.Size(32, 22)
        Me.WholeToolStripSplit.Text = "ToolStripSplitButton1"
        Me.WholeToolStripSplit.ToolTipText = "Voice select"
        '
        'SopranoToolStripMenuItem1
        '
        Me.SopranoToolStripMenuItem1.Name = "SopranoToolStripMenuItem1"
        Me.SopranoToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.SopranoToolStripMenuItem1.Text = "Soprano"
        '
        'AltoToolStripMenuItem1
        '
        Me.AltoToolStripMenuItem1.Name = "AltoToolStripMenuItem1"
        Me.AltoToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.AltoToolStripMenuItem1.Text = "Alto"
        '
        'TenorToolStripMenuItem1
        '
        Me.TenorToolStripMenuItem1.Name = "TenorToolStripMenuItem1"
        Me.TenorToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.TenorToolStripMenuItem1.Text = "Tenor"
        '
        'BassToolStripMenuItem1
        '
        Me.BassToolStripMenuItem1.Name = "BassToolStripMenuItem1"
        Me.BassToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.BassToolStripMenuItem1.Text = "Bass"
        '
        'ToolStripbtnPlay
        '
        Me.ToolStripbtnPlay.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripbtnPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripbtnPlay.Image = My.Resources.Resources.PlayHS
        Me.ToolStripbtnPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripbtnPlay.Name = "ToolStripbtnPlay"
        Me.ToolStripbtnPlay.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripbtnPlay.Text = "ToolStripButton1"
        Me.ToolStripbtnPlay.ToolTipText = "Listen"
        '
        'ToolStripbtnPrintOut
        '
        Me.ToolStripbtnPrintOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripbtnPrintOut.Image = CType(resources.GetObject("ToolStripbtnPrintOut.Image"), System.Drawing.Image)
        Me.ToolStripbtnPrintOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripbtnPrintOut.Name = "ToolStripbtnPrintOut"
        Me.ToolStripbtnPrintOut.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripbtnPrintOut.Text = "ToolStripButton1"
        Me.ToolStripbtnPrintOut.Visible = False
        '
        'pnlChord
        '
        Me.pnlChord.BackColor = System.Drawing.Color.LightYellow
        Me.pnlChord.Location = New System.Drawing.Point(0, 336)
        Me.pnlChord.Name = "pnlChord"
        Me.pnlChord.Size = New System.Drawing.Size(170, 42)
        Me.pnlChord.TabIndex = 3
        '
        'tvwChord
        '
        Me.tvwChord.BackColor = System.Drawing.Color.Khaki
        Me.tvwChord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvwChord.Location = New System.Drawing.Point(-4, 349)
        Me.tvwChord.Name = "tvwChord"
        Me.tvwChord.Size = New System.Drawing.Size(171, 110)
        Me.tvwChord.TabIndex = 4
        '
        'TimerPlay
        '
        '
        'SaveFileDialog1
        '
        '
        'picChord
        '
        Me.picChord.Location = New System.Drawing.Point(0, 28)
        Me.picChord.Name = "picChord"
        Me.picChord.Size = New System.Drawing.Size(177, 251)
        Me.picChord.TabIndex = 0
        Me.picChord.TabStop = False
        '
        'ChordQuantityToolStripLabel
        '
        Me.ChordQuantityToolStripLabel.Name = "ChordQuantityToolStripLabel"
        Me.ChordQuantityToolStripLabel.Size = New System.Drawing.Size(0, 22)
        '
        'frmChord
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(170, 479)
        Me.ControlBox = False
        Me.Controls.Add(Me.tvwChord)
        Me.Controls.Add(Me.pnlChord)
        Me.Controls.Add(Me.ToolStripChord2)
        Me.Controls.Add(Me.ToolStripChord1)
        Me.Controls.Add(Me.picChord)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChord"
        Me.ShowIcon = False
        Me.ToolStripChord1.ResumeLayout(False)
        Me.ToolStripChord1.PerformLayout()
        Me.ToolStripChord2.ResumeLayout(False)
        Me.ToolStripChord2.PerformLayout()
        CType(Me.picChord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picChord As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripChord1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStriplblName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStriplblChordName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripChord2 As System.Windows.Forms.ToolStrip
    Friend WithEvents WholeToolStripSplit As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents SopranoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TenorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BassToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripbtnPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStriplblKey As System.Windows.Forms.ToolStripLabel
    Friend WithEvents pnlChord As System.Windows.Forms.Panel
    Friend WithEvents tvwChord As System.Windows.Forms.TreeView
    Friend WithEvents TimerPlay As System.Windows.Forms.Timer
    Friend WithEvents ToolStripbtnPrintOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ChordQuantityToolStripLabel As System.Windows.Forms.ToolStripLabel
End Class
