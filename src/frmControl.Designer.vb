<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmControl
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.TimerPlay = New System.Windows.Forms.Timer(Me.components)
    Me.lblBeat = New System.Windows.Forms.Label
    Me.lblBars = New System.Windows.Forms.Label
    Me.lblTempo = New System.Windows.Forms.Label
    Me.TimerIndicator = New System.Windows.Forms.Timer(Me.components)
    Me.btnOpen = New System.Windows.Forms.Button
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.btnSolo1 = New System.Windows.Forms.Button
    Me.btnSolo2 = New System.Windows.Forms.Button
    Me.btnSolo3 = New System.Windows.Forms.Button
    Me.btnSolo4 = New System.Windows.Forms.Button
    Me.pnlSolo = New System.Windows.Forms.Panel
    Me.Label3 = New System.Windows.Forms.Label
    Me.pnlTempo = New System.Windows.Forms.Panel
    Me.Label1 = New System.Windows.Forms.Label
    Me.trbTempo = New System.Windows.Forms.TrackBar
    Me.pnlInstruments = New System.Windows.Forms.Panel
    Me.cmbInst = New System.Windows.Forms.ComboBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.nudProgramChange = New System.Windows.Forms.NumericUpDown
    Me.pnlSolo.SuspendLayout()
    Me.pnlTempo.SuspendLayout()
    CType(Me.trbTempo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlInstruments.SuspendLayout()
    CType(Me.nudProgramChange, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lblBeat
    '
    Me.lblBeat.BackColor = System.Drawing.Color.DimGray
    Me.lblBeat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblBeat.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblBeat.ForeColor = System.Drawing.Color.Orange
    Me.lblBeat.Location = New System.Drawing.Point(53, 6)
    Me.lblBeat.Name = "lblBeat"
    Me.lblBeat.Size = New System.Drawing.Size(19, 20)
    Me.lblBeat.TabIndex = 8
    Me.lblBeat.Text = "0"
    Me.lblBeat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblBars
    '
    Me.lblBars.BackColor = System.Drawing.Color.DimGray
    Me.lblBars.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblBars.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblBars.ForeColor = System.Drawing.Color.Orange
    Me.lblBars.Location = New System.Drawing.Point(10, 6)
    Me.lblBars.Name = "lblBars"
    Me.lblBars.Size = New System.Drawing.Size(37, 20)
    Me.lblBars.TabIndex = 7
    Me.lblBars.Text = "0"
    Me.lblBars.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblTempo
    '
    Me.lblTempo.AutoSize = True
    Me.lblTempo.Location = New System.Drawing.Point(91, 12)
    Me.lblTempo.Name = "lblTempo"
    Me.lblTempo.Size = New System.Drawing.Size(51, 12)
    Me.lblTempo.TabIndex = 6
    Me.lblTempo.Text = "lblTempo"
    '
    'btnOpen
    '
    Me.btnOpen.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnOpen.Location = New System.Drawing.Point(10, 29)
    Me.btnOpen.Name = "btnOpen"
    Me.btnOpen.Size = New System.Drawing.Size(37, 10)
    Me.btnOpen.TabIndex = 9
    Me.btnOpen.UseVisualStyleBackColor = True
    '
    'btnSolo1
    '
    Me.btnSolo1.BackColor = System.Drawing.Color.DarkKhaki
    Me.btnSolo1.FlatAppearance.BorderColor = System.Drawing.Color.GreenYellow
    Me.btnSolo1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightGoldenrodYellow
    Me.btnSolo1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSolo1.Location = New System.Drawing.Point(15, 19)
    Me.btnSolo1.Name = "btnSolo1"
    Me.btnSolo1.Size = New System.Drawing.Size(25, 21)
    Me.btnSolo1.TabIndex = 14
    Me.btnSolo1.Tag = "1"
    Me.btnSolo1.Text = "B"
    Me.btnSolo1.UseVisualStyleBackColor = False
    '
    'btnSolo2
    '
    Me.btnSolo2.BackColor = System.Drawing.Color.DarkKhaki
    Me.btnSolo2.FlatAppearance.BorderColor = System.Drawing.Color.GreenYellow
    Me.btnSolo2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightGoldenrodYellow
    Me.btnSolo2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSolo2.Location = New System.Drawing.Point(45, 19)
    Me.btnSolo2.Name = "btnSolo2"
    Me.btnSolo2.Size = New System.Drawing.Size(25, 21)
    Me.btnSolo2.TabIndex = 15
    Me.btnSolo2.Tag = "2"
    Me.btnSolo2.Text = "T"
    Me.btnSolo2.UseVisualStyleBackColor = False
    '
    'btnSolo3
    '
    Me.btnSolo3.BackColor = System.Drawing.Color.DarkKhaki
    Me.btnSolo3.FlatAppearance.BorderColor = System.Drawing.Color.GreenYellow
    Me.btnSolo3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightGoldenrodYellow
    Me.btnSolo3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSolo3.Location = New System.Drawing.Point(76, 19)
    Me.btnSolo3.Name = "btnSolo3"
    Me.btnSolo3.Size = New System.Drawing.Size(25, 21)
    Me.btnSolo3.TabIndex = 16
    Me.btnSolo3.Tag = "3"
    Me.btnSolo3.Text = "A"
    Me.btnSolo3.UseVisualStyleBackColor = False
    '
    'btnSolo4
    '
    Me.btnSolo4.BackColor = System.Drawing.Color.DarkKhaki
    Me.btnSolo4.FlatAppearance.BorderColor = System.Drawing.Color.GreenYellow
    Me.btnSolo4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightGoldenrodYellow
    Me.btnSolo4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSolo4.Location = New System.Drawing.Point(107, 19)
    Me.btnSolo4.Name = "btnSolo4"
    Me.btnSolo4.Size = New System.Drawing.Size(25, 21)
    Me.btnSolo4.TabIndex = 17
    Me.btnSolo4.Tag = "4"
    Me.btnSolo4.Text = "S"
    Me.btnSolo4.UseVisualStyleBackColor = False
    '
    'pnlSolo
    '
    Me.pnlSolo.BackColor = System.Drawing.Color.LimeGreen
    Me.pnlSolo.Controls.Add(Me.Label3)
    Me.pnlSolo.Controls.Add(Me.btnSolo4)
    Me.pnlSolo.Controls.Add(Me.btnSolo1)
    Me.pnlSolo.Controls.Add(Me.btnSolo3)
    Me.pnlSolo.Controls.Add(Me.btnSolo2)
    Me.pnlSolo.Location = New System.Drawing.Point(10, 131)
    Me.pnlSolo.Name = "pnlSolo"
    Me.pnlSolo.Size = New System.Drawing.Size(152, 43)
    Me.pnlSolo.TabIndex = 18
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(4, 4)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(27, 12)
    Me.Label3.TabIndex = 18
    Me.Label3.Text = "Solo"
    '
    'pnlTempo
    '
    Me.pnlTempo.BackColor = System.Drawing.Color.LimeGreen
    Me.pnlTempo.Controls.Add(Me.Label1)
    Me.pnlTempo.Controls.Add(Me.trbTempo)
    Me.pnlTempo.Location = New System.Drawing.Point(10, 45)
    Me.pnlTempo.Name = "pnlTempo"
    Me.pnlTempo.Size = New System.Drawing.Size(152, 41)
    Me.pnlTempo.TabIndex = 19
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(1, 3)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(39, 12)
    Me.Label1.TabIndex = 8
    Me.Label1.Text = "Tempo"
    '
    'trbTempo
    '
    Me.trbTempo.AutoSize = False
    Me.trbTempo.LargeChange = 10
    Me.trbTempo.Location = New System.Drawing.Point(3, 3)
    Me.trbTempo.Maximum = 240
    Me.trbTempo.Minimum = 10
    Me.trbTempo.Name = "trbTempo"
    Me.trbTempo.Size = New System.Drawing.Size(146, 34)
    Me.trbTempo.TabIndex = 7
    Me.trbTempo.TickFrequency = 20
    Me.trbTempo.TickStyle = System.Windows.Forms.TickStyle.Both
    Me.trbTempo.Value = 120
    '
    'pnlInstruments
    '
    Me.pnlInstruments.BackColor = System.Drawing.Color.LimeGreen
    Me.pnlInstruments.Controls.Add(Me.cmbInst)
    Me.pnlInstruments.Controls.Add(Me.Label2)
    Me.pnlInstruments.Controls.Add(Me.nudProgramChange)
    Me.pnlInstruments.Location = New System.Drawing.Point(10, 88)
    Me.pnlInstruments.Name = "pnlInstruments"
    Me.pnlInstruments.Size = New System.Drawing.Size(152, 40)
    Me.pnlInstruments.TabIndex = 20
    '
    'cmbInst
    '
    Me.cmbInst.BackColor = System.Drawing.Color.Khaki
    Me.cmbInst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbInst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmbInst.FormattingEnabled = True
    Me.cmbInst.Items.AddRange(New Object() {"Piano", "Percussion", "Organ", "Guitar", "Bass", "Strings", "Ensamble", "Brass", "Lead", "Pipe", "Synth", "Pad", "FX", "Ethnic", "Percussive", "SE"})
    Me.cmbInst.Location = New System.Drawing.Point(3, 17)
    Me.cmbInst.Name = "cmbInst"
    Me.cmbInst.Size = New System.Drawing.Size(99, 20)
    Me.cmbInst.TabIndex = 8
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(1, 1)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(65, 12)
    Me.Label2.TabIndex = 7
    Me.Label2.Text = "Instruments"
    '
    'nudProgramChange
    '
    Me.nudProgramChange.BackColor = System.Drawing.Color.Khaki
    Me.nudProgramChange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.nudProgramChange.Location = New System.Drawing.Point(105, 18)
    Me.nudProgramChange.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
    Me.nudProgramChange.Name = "nudProgramChange"
    Me.nudProgramChange.Size = New System.Drawing.Size(44, 19)
    Me.nudProgramChange.TabIndex = 6
    '
    'frmControl
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.SeaGreen
    Me.ClientSize = New System.Drawing.Size(198, 262)
    Me.ControlBox = False
    Me.Controls.Add(Me.pnlInstruments)
    Me.Controls.Add(Me.pnlTempo)
    Me.Controls.Add(Me.pnlSolo)
    Me.Controls.Add(Me.btnOpen)
    Me.Controls.Add(Me.lblTempo)
    Me.Controls.Add(Me.lblBeat)
    Me.Controls.Add(Me.lblBars)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmControl"
    Me.pnlSolo.ResumeLayout(False)
    Me.pnlSolo.PerformLayout()
    Me.pnlTempo.ResumeLayout(False)
    Me.pnlTempo.PerformLayout()
    CType(Me.trbTempo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlInstruments.ResumeLayout(False)
    Me.pnlInstruments.PerformLayout()
    CType(Me.nudProgramChange, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents TimerPlay As System.Windows.Forms.Timer
  Friend WithEvents lblTempo As System.Windows.Forms.Label
  Friend WithEvents TimerIndicator As System.Windows.Forms.Timer
  Friend WithEvents lblBars As System.Windows.Forms.Label
  Friend WithEvents lblBeat As System.Windows.Forms.Label
  Friend WithEvents btnOpen As System.Windows.Forms.Button
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents btnSolo1 As System.Windows.Forms.Button
  Friend WithEvents btnSolo2 As System.Windows.Forms.Button
  Friend WithEvents btnSolo3 As System.Windows.Forms.Button
  Friend WithEvents btnSolo4 As System.Windows.Forms.Button
  Friend WithEvents pnlSolo As System.Windows.Forms.Panel
  Friend WithEvents pnlTempo As System.Windows.Forms.Panel
  Friend WithEvents trbTempo As System.Windows.Forms.TrackBar
  Friend WithEvents pnlInstruments As System.Windows.Forms.Panel
  Friend WithEvents nudProgramChange As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents cmbInst As System.Windows.Forms.ComboBox
End Class
