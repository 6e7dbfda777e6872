<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegist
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
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.pnlEntry = New System.Windows.Forms.Panel
        Me.btnFinish = New System.Windows.Forms.Button
        Me.btnConfirm = New System.Windows.Forms.Button
        Me.btnEntry = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtLicense = New System.Windows.Forms.TextBox
        Me.btnCheck = New System.Windows.Forms.Button
        Me.rbnGlobal = New System.Windows.Forms.RadioButton
        Me.rbnLocal = New System.Windows.Forms.RadioButton
        Me.grpRadio = New System.Windows.Forms.GroupBox
        Me.rbt8 = New System.Windows.Forms.RadioButton
        Me.rbt12 = New System.Windows.Forms.RadioButton
        Me.rbt16 = New System.Windows.Forms.RadioButton
        Me.grpGlobal2 = New System.Windows.Forms.GroupBox
        Me.grpGlobal1 = New System.Windows.Forms.GroupBox
        Me.txtID4 = New System.Windows.Forms.TextBox
        Me.txtID3 = New System.Windows.Forms.TextBox
        Me.txtID2 = New System.Windows.Forms.TextBox
        Me.txtID1 = New System.Windows.Forms.TextBox
        Me.grpLocal = New System.Windows.Forms.GroupBox
        Me.txtLocalID = New System.Windows.Forms.TextBox
        Me.pnlLicense = New System.Windows.Forms.Panel
        Me.pnlEntryCheck = New System.Windows.Forms.Panel
        Me.chkNoNext = New System.Windows.Forms.CheckBox
        Me.btnRetry = New System.Windows.Forms.Button
        Me.grpBorn = New System.Windows.Forms.GroupBox
        Me.nudYear = New System.Windows.Forms.NumericUpDown
        Me.nudMonth = New System.Windows.Forms.NumericUpDown
        Me.nudDay = New System.Windows.Forms.NumericUpDown
        Me.lblYear = New System.Windows.Forms.Label
        Me.lblDay = New System.Windows.Forms.Label
        Me.lblMonth = New System.Windows.Forms.Label
        Me.btnNext = New System.Windows.Forms.Button
        Me.lblBornMessage = New System.Windows.Forms.Label
        Me.pnlEntry.SuspendLayout()
        Me.grpRadio.SuspendLayout()
        Me.grpGlobal2.SuspendLayout()
        Me.grpGlobal1.SuspendLayout()
        Me.grpLocal.SuspendLayout()
        Me.pnlLicense.SuspendLayout()
        Me.pnlEntryCheck.SuspendLayout()
        Me.grpBorn.SuspendLayout()
        CType(Me.nudYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(735, 537)
        Me.WebBrowser1.TabIndex = 0
        '
        'pnlEntry
        '
        Me.pnlEntry.Controls.Add(Me.btnFinish)
        Me.pnlEntry.Controls.Add(Me.WebBrowser1)
        Me.pnlEntry.Location = New System.Drawing.Point(1, 1)
        Me.pnlEntry.Name = "pnlEntry"
        Me.pnlEntry.Size = New System.Drawing.Size(741, 145)
        Me.pnlEntry.TabIndex = 6
        Me.pnlEntry.Visible = False
        '
        'btnFinish
        '
        Me.btnFinish.Location = New System.Drawing.Point(338, 550)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(75, 27)
        Me.btnFinish.TabIndex = 1
        Me.btnFinish.Text = "Cancel"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'btnConfirm
        '
        Me.btnConfirm.Location = New System.Drawing.Point(247, 217)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(91, 29)
        Me.btnConfirm.TabIndex = 7
        Me.btnConfirm.Tag = "1"
        Me.btnConfirm.Text = "Confirm"
        Me.btnConfirm.UseVisualStyleBackColor = True
        Me.btnConfirm.Visible = False
        '
        'btnEntry
        '
        Me.btnEntry.Location = New System.Drawing.Point(230, 262)
        Me.btnEntry.Name = "btnEntry"
        Me.btnEntry.Size = New System.Drawing.Size(91, 29)
        Me.btnEntry.TabIndex = 8
        Me.btnEntry.Tag = "2"
        Me.btnEntry.Text = "Entry"
        Me.btnEntry.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(369, 262)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(91, 29)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Tag = "0"
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtLicense
        '
        Me.txtLicense.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicense.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLicense.Location = New System.Drawing.Point(10, 18)
        Me.txtLicense.MaxLength = 12
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(232, 19)
        Me.txtLicense.TabIndex = 10
        Me.txtLicense.Tag = "5"
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(673, 485)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(59, 29)
        Me.btnCheck.TabIndex = 12
        Me.btnCheck.Text = "Check"
        Me.btnCheck.UseVisualStyleBackColor = True
        Me.btnCheck.Visible = False
        '
        'rbnGlobal
        '
        Me.rbnGlobal.AutoSize = True
        Me.rbnGlobal.Location = New System.Drawing.Point(47, 246)
        Me.rbnGlobal.Name = "rbnGlobal"
        Me.rbnGlobal.Size = New System.Drawing.Size(98, 16)
        Me.rbnGlobal.TabIndex = 13
        Me.rbnGlobal.TabStop = True
        Me.rbnGlobal.Text = "Global License"
        Me.rbnGlobal.UseVisualStyleBackColor = True
        Me.rbnGlobal.Visible = False
        '
        'rbnLocal
        '
        Me.rbnLocal.AutoSize = True
        Me.rbnLocal.Location = New System.Drawing.Point(47, 268)
        Me.rbnLocal.Name = "rbnLocal"
        Me.rbnLocal.Size = New System.Drawing.Size(93, 16)
        Me.rbnLocal.TabIndex = 14
        Me.rbnLocal.TabStop = True
        Me.rbnLocal.Text = "Local License"
        Me.rbnLocal.UseVisualStyleBackColor = True
        Me.rbnLocal.Visible = False
        '
        'grpRadio
        '
        Me.grpRadio.Controls.Add(Me.rbt8)
        Me.grpRadio.Controls.Add(Me.rbt12)
        Me.grpRadio.Controls.Add(Me.rbt16)
        Me.grpRadio.Location = New System.Drawing.Point(3, 35)
        Me.grpRadio.Name = "grpRadio"
        Me.grpRadio.Size = New System.Drawing.Size(196, 107)
        Me.grpRadio.TabIndex = 15
        Me.grpRadio.TabStop = False
        Me.grpRadio.Text = "Characters"
        '
        'rbt8
        '
        Me.rbt8.AutoSize = True
        Me.rbt8.Enabled = False
        Me.rbt8.Location = New System.Drawing.Point(24, 62)
        Me.rbt8.Name = "rbt8"
        Me.rbt8.Size = New System.Drawing.Size(77, 16)
        Me.rbt8.TabIndex = 2
        Me.rbt8.TabStop = True
        Me.rbt8.Tag = "2"
        Me.rbt8.Text = "8 or Under"
        Me.rbt8.UseVisualStyleBackColor = True
        '
        'rbt12
        '
        Me.rbt12.AutoSize = True
        Me.rbt12.Location = New System.Drawing.Point(24, 40)
        Me.rbt12.Name = "rbt12"
        Me.rbt12.Size = New System.Drawing.Size(53, 16)
        Me.rbt12.TabIndex = 1
        Me.rbt12.TabStop = True
        Me.rbt12.Tag = "1"
        Me.rbt12.Text = "10-12"
        Me.rbt12.UseVisualStyleBackColor = True
        '
        'rbt16
        '
        Me.rbt16.AutoSize = True
        Me.rbt16.Location = New System.Drawing.Point(24, 18)
        Me.rbt16.Name = "rbt16"
        Me.rbt16.Size = New System.Drawing.Size(65, 16)
        Me.rbt16.TabIndex = 0
        Me.rbt16.TabStop = True
        Me.rbt16.Tag = "0"
        Me.rbt16.Text = "16 (4x4)"
        Me.rbt16.UseVisualStyleBackColor = True
        '
        'grpGlobal2
        '
        Me.grpGlobal2.Controls.Add(Me.txtLicense)
        Me.grpGlobal2.Location = New System.Drawing.Point(205, 75)
        Me.grpGlobal2.Name = "grpGlobal2"
        Me.grpGlobal2.Size = New System.Drawing.Size(262, 49)
        Me.grpGlobal2.TabIndex = 16
        Me.grpGlobal2.TabStop = False
        Me.grpGlobal2.Tag = "1"
        Me.grpGlobal2.Text = "Global License key"
        '
        'grpGlobal1
        '
        Me.grpGlobal1.Controls.Add(Me.txtID4)
        Me.grpGlobal1.Controls.Add(Me.txtID3)
        Me.grpGlobal1.Controls.Add(Me.txtID2)
        Me.grpGlobal1.Controls.Add(Me.txtID1)
        Me.grpGlobal1.Location = New System.Drawing.Point(205, 130)
        Me.grpGlobal1.Name = "grpGlobal1"
        Me.grpGlobal1.Size = New System.Drawing.Size(262, 49)
        Me.grpGlobal1.TabIndex = 17
        Me.grpGlobal1.TabStop = False
        Me.grpGlobal1.Tag = "0"
        Me.grpGlobal1.Text = "Global License key"
        '
        'txtID4
        '
        Me.txtID4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtID4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtID4.Location = New System.Drawing.Point(187, 18)
        Me.txtID4.MaxLength = 4
        Me.txtID4.Name = "txtID4"
        Me.txtID4.Size = New System.Drawing.Size(53, 19)
        Me.txtID4.TabIndex = 13
        Me.txtID4.Tag = "4"
        '
        'txtID3
        '
        Me.txtID3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtID3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtID3.Location = New System.Drawing.Point(128, 18)
        Me.txtID3.MaxLength = 4
        Me.txtID3.Name = "txtID3"
        Me.txtID3.Size = New System.Drawing.Size(53, 19)
        Me.txtID3.TabIndex = 12
        Me.txtID3.Tag = "3"
        '
        'txtID2
        '
        Me.txtID2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtID2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtID2.Location = New System.Drawing.Point(69, 18)
        Me.txtID2.MaxLength = 4
        Me.txtID2.Name = "txtID2"
        Me.txtID2.Size = New System.Drawing.Size(53, 19)
        Me.txtID2.TabIndex = 11
        Me.txtID2.Tag = "2"
        '
        'txtID1
        '
        Me.txtID1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtID1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtID1.Location = New System.Drawing.Point(10, 18)
        Me.txtID1.MaxLength = 4
        Me.txtID1.Name = "txtID1"
        Me.txtID1.Size = New System.Drawing.Size(53, 19)
        Me.txtID1.TabIndex = 10
        Me.txtID1.Tag = "1"
        '
        'grpLocal
        '
        Me.grpLocal.Controls.Add(Me.txtLocalID)
        Me.grpLocal.Location = New System.Drawing.Point(205, 20)
        Me.grpLocal.Name = "grpLocal"
        Me.grpLocal.Size = New System.Drawing.Size(134, 49)
        Me.grpLocal.TabIndex = 18
        Me.grpLocal.TabStop = False
        Me.grpLocal.Tag = "2"
        Me.grpLocal.Text = "Local License key"
        '
        'txtLocalID
        '
        Me.txtLocalID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLocalID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLocalID.Location = New System.Drawing.Point(10, 18)
        Me.txtLocalID.MaxLength = 8
        Me.txtLocalID.Name = "txtLocalID"
        Me.txtLocalID.Size = New System.Drawing.Size(112, 19)
        Me.txtLocalID.TabIndex = 10
        Me.txtLocalID.Tag = "6"
        '
        'pnlLicense
        '
        Me.pnlLicense.Controls.Add(Me.grpRadio)
        Me.pnlLicense.Controls.Add(Me.rbnLocal)
        Me.pnlLicense.Controls.Add(Me.btnCancel)
        Me.pnlLicense.Controls.Add(Me.grpGlobal1)
        Me.pnlLicense.Controls.Add(Me.btnEntry)
        Me.pnlLicense.Controls.Add(Me.rbnGlobal)
        Me.pnlLicense.Controls.Add(Me.btnConfirm)
        Me.pnlLicense.Controls.Add(Me.grpLocal)
        Me.pnlLicense.Controls.Add(Me.grpGlobal2)
        Me.pnlLicense.Location = New System.Drawing.Point(14, 358)
        Me.pnlLicense.Name = "pnlLicense"
        Me.pnlLicense.Size = New System.Drawing.Size(653, 327)
        Me.pnlLicense.TabIndex = 19
        '
        'pnlEntryCheck
        '
        Me.pnlEntryCheck.Controls.Add(Me.chkNoNext)
        Me.pnlEntryCheck.Controls.Add(Me.btnRetry)
        Me.pnlEntryCheck.Controls.Add(Me.grpBorn)
        Me.pnlEntryCheck.Controls.Add(Me.btnNext)
        Me.pnlEntryCheck.Controls.Add(Me.lblBornMessage)
        Me.pnlEntryCheck.Location = New System.Drawing.Point(14, 154)
        Me.pnlEntryCheck.Name = "pnlEntryCheck"
        Me.pnlEntryCheck.Size = New System.Drawing.Size(652, 198)
        Me.pnlEntryCheck.TabIndex = 20
        Me.pnlEntryCheck.Visible = False
        '
        'chkNoNext
        '
        Me.chkNoNext.AutoSize = True
        Me.chkNoNext.Location = New System.Drawing.Point(443, 161)
        Me.chkNoNext.Name = "chkNoNext"
        Me.chkNoNext.Size = New System.Drawing.Size(138, 16)
        Me.chkNoNext.TabIndex = 11
        Me.chkNoNext.Text = "Not see you next time"
        Me.chkNoNext.UseVisualStyleBackColor = True
        Me.chkNoNext.Visible = False
        '
        'btnRetry
        '
        Me.btnRetry.Location = New System.Drawing.Point(220, 154)
        Me.btnRetry.Name = "btnRetry"
        Me.btnRetry.Size = New System.Drawing.Size(61, 28)
        Me.btnRetry.TabIndex = 10
        Me.btnRetry.Text = "Retry"
        Me.btnRetry.UseVisualStyleBackColor = True
        Me.btnRetry.Visible = False
        '
        'grpBorn
        '
        Me.grpBorn.Controls.Add(Me.nudYear)
        Me.grpBorn.Controls.Add(Me.nudMonth)
        Me.grpBorn.Controls.Add(Me.nudDay)
        Me.grpBorn.Controls.Add(Me.lblYear)
        Me.grpBorn.Controls.Add(Me.lblDay)
        Me.grpBorn.Controls.Add(Me.lblMonth)
        Me.grpBorn.Location = New System.Drawing.Point(247, 60)
        Me.grpBorn.Name = "grpBorn"
        Me.grpBorn.Size = New System.Drawing.Size(180, 78)
        Me.grpBorn.TabIndex = 9
        Me.grpBorn.TabStop = False
        Me.grpBorn.Text = "Born"
        '
        'nudYear
        '
        Me.nudYear.Location = New System.Drawing.Point(18, 36)
        Me.nudYear.Maximum = New Decimal(New Integer() {2013, 0, 0, 0})
        Me.nudYear.Minimum = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.nudYear.Name = "nudYear"
        Me.nudYear.Size = New System.Drawing.Size(50, 19)
        Me.nudYear.TabIndex = 0
        Me.nudYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudYear.Value = New Decimal(New Integer() {1900, 0, 0, 0})
        '
        'nudMonth
        '
        Me.nudMonth.Location = New System.Drawing.Point(74, 36)
        Me.nudMonth.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nudMonth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMonth.Name = "nudMonth"
        Me.nudMonth.Size = New System.Drawing.Size(35, 19)
        Me.nudMonth.TabIndex = 1
        Me.nudMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudMonth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudDay
        '
        Me.nudDay.Location = New System.Drawing.Point(115, 36)
        Me.nudDay.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nudDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDay.Name = "nudDay"
        Me.nudDay.Size = New System.Drawing.Size(35, 19)
        Me.nudDay.TabIndex = 2
        Me.nudDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudDay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblYear
        '
        Me.lblYear.AutoSize = True
        Me.lblYear.Location = New System.Drawing.Point(19, 20)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(28, 12)
        Me.lblYear.TabIndex = 3
        Me.lblYear.Text = "Year"
        '
        'lblDay
        '
        Me.lblDay.AutoSize = True
        Me.lblDay.Location = New System.Drawing.Point(121, 21)
        Me.lblDay.Name = "lblDay"
        Me.lblDay.Size = New System.Drawing.Size(25, 12)
        Me.lblDay.TabIndex = 5
        Me.lblDay.Text = "Day"
        '
        'lblMonth
        '
        Me.lblMonth.AutoSize = True
        Me.lblMonth.Location = New System.Drawing.Point(72, 20)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.Size = New System.Drawing.Size(36, 12)
        Me.lblMonth.TabIndex = 4
        Me.lblMonth.Text = "Month"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(311, 154)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(61, 28)
        Me.btnNext.TabIndex = 7
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'lblBornMessage
        '
        Me.lblBornMessage.AutoSize = True
        Me.lblBornMessage.Location = New System.Drawing.Point(111, 23)
        Me.lblBornMessage.Name = "lblBornMessage"
        Me.lblBornMessage.Size = New System.Drawing.Size(130, 12)
        Me.lblBornMessage.TabIndex = 6
        Me.lblBornMessage.Text = "Click next button please"
        '
        'frmRegist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 597)
        Me.Controls.Add(Me.btnCheck)
        Me.Controls.Add(Me.pnlEntry)
        Me.Controls.Add(Me.pnlEntryCheck)
        Me.Controls.Add(Me.pnlLicense)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegist"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmRegist"
        Me.pnlEntry.ResumeLayout(False)
        Me.grpRadio.ResumeLayout(False)
        Me.grpRadio.PerformLayout()
        Me.grpGlobal2.ResumeLayout(False)
        Me.grpGlobal2.PerformLayout()
        Me.grpGlobal1.ResumeLayout(False)
        Me.grpGlobal1.PerformLayout()
        Me.grpLocal.ResumeLayout(False)
        Me.grpLocal.PerformLayout()
        Me.pnlLicense.ResumeLayout(False)
        Me.pnlLicense.PerformLayout()
        Me.pnlEntryCheck.ResumeLayout(False)
        Me.pnlEntryCheck.PerformLayout()
        Me.grpBorn.ResumeLayout(False)
        Me.grpBorn.PerformLayout()
        CType(Me.nudYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents pnlEntry As System.Windows.Forms.Panel
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents btnConfirm As System.Windows.Forms.Button
    Friend WithEvents btnEntry As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents rbnGlobal As System.Windows.Forms.RadioButton
    Friend WithEvents rbnLocal As System.Windows.Forms.RadioButton
    Friend WithEvents grpRadio As System.Windows.Forms.GroupBox
    Friend WithEvents rbt8 As System.Windows.Forms.RadioButton
    Friend WithEvents rbt12 As System.Windows.Forms.RadioButton
    Friend WithEvents rbt16 As System.Windows.Forms.RadioButton
    Friend WithEvents grpGlobal2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpGlobal1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtID4 As System.Windows.Forms.TextBox
    Friend WithEvents txtID3 As System.Windows.Forms.TextBox
    Friend WithEvents txtID2 As System.Windows.Forms.TextBox
    Friend WithEvents txtID1 As System.Windows.Forms.TextBox
    Friend WithEvents grpLocal As System.Windows.Forms.GroupBox
    Friend WithEvents txtLocalID As System.Windows.Forms.TextBox
    Friend WithEvents pnlLicense As System.Windows.Forms.Panel
    Friend WithEvents pnlEntryCheck As System.Windows.Forms.Panel
    Friend WithEvents nudYear As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMonth As System.Windows.Forms.Label
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Friend WithEvents nudDay As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudMonth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBornMessage As System.Windows.Forms.Label
    Friend WithEvents lblDay As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents grpBorn As System.Windows.Forms.GroupBox
    Friend WithEvents btnRetry As System.Windows.Forms.Button
    Friend WithEvents chkNoNext As System.Windows.Forms.CheckBox
End Class
