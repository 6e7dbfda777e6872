<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgNew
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
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("I")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("II")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IV")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VI")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("1Base", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5})
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("I/3")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("II/3")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IV/3")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V/3")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("3Base", New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode8, TreeNode9, TreeNode10})
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("I/5")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IV/5")
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V/5")
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("5Base", New System.Windows.Forms.TreeNode() {TreeNode12, TreeNode13, TreeNode14})
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Standard", New System.Windows.Forms.TreeNode() {TreeNode6, TreeNode11, TreeNode15})
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("II7")
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("II7/3")
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("II7/5")
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("II7/7")
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("II7", New System.Windows.Forms.TreeNode() {TreeNode17, TreeNode18, TreeNode19, TreeNode20})
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IV7")
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IV7/3")
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IV7/5")
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IV7/7")
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IV7", New System.Windows.Forms.TreeNode() {TreeNode22, TreeNode23, TreeNode24, TreeNode25})
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V7")
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V7/3")
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V7/5")
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V7/7")
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V7nr/3")
        Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V7nr/5")
        Dim TreeNode33 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V7", New System.Windows.Forms.TreeNode() {TreeNode27, TreeNode28, TreeNode29, TreeNode30, TreeNode31, TreeNode32})
        Dim TreeNode34 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("7th", New System.Windows.Forms.TreeNode() {TreeNode21, TreeNode26, TreeNode33})
        Dim TreeNode35 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V9")
        Dim TreeNode36 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V9nr/3")
        Dim TreeNode37 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V9nr/5")
        Dim TreeNode38 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("V9nr/7")
        Dim TreeNode39 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("9th", New System.Windows.Forms.TreeNode() {TreeNode35, TreeNode36, TreeNode37, TreeNode38})
        Dim TreeNode40 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV")
        Dim TreeNode41 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV/3")
        Dim TreeNode42 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV/5")
        Dim TreeNode43 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV", New System.Windows.Forms.TreeNode() {TreeNode40, TreeNode41, TreeNode42})
        Dim TreeNode44 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV7")
        Dim TreeNode45 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV7/3")
        Dim TreeNode46 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV7/5")
        Dim TreeNode47 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV7/7")
        Dim TreeNode48 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV7nr/5")
        Dim TreeNode49 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV7", New System.Windows.Forms.TreeNode() {TreeNode44, TreeNode45, TreeNode46, TreeNode47, TreeNode48})
        Dim TreeNode50 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("dV9")
        Dim TreeNode51 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Double Dominant", New System.Windows.Forms.TreeNode() {TreeNode43, TreeNode49, TreeNode50})
        Dim TreeNode52 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Minor Chord for Major")
        Dim TreeNode53 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Others")
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.grpChord = New System.Windows.Forms.GroupBox()
        Me.trvChord = New System.Windows.Forms.TreeView()
        Me.grpCopyright = New System.Windows.Forms.GroupBox()
        Me.txtCopyright = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnlOldFile = New System.Windows.Forms.Panel()
        Me.chkSample = New System.Windows.Forms.CheckBox()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.grpProduct = New System.Windows.Forms.GroupBox()
        Me.lblURL = New System.Windows.Forms.Label()
        Me.lblAdviceText = New System.Windows.Forms.Label()
        Me.lblAdvice = New System.Windows.Forms.Label()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.txtAdvice = New System.Windows.Forms.TextBox()
        Me.grpExercises = New System.Windows.Forms.GroupBox()
        Me.rbtExeBass = New System.Windows.Forms.RadioButton()
        Me.rbtExeSop = New System.Windows.Forms.RadioButton()
        Me.chkExercises = New System.Windows.Forms.CheckBox()
        Me.grpTonality = New System.Windows.Forms.GroupBox()
        Me.rbtMinor = New System.Windows.Forms.RadioButton()
        Me.rbtMajor = New System.Windows.Forms.RadioButton()
        Me.cmbTonality = New System.Windows.Forms.ComboBox()
        Me.grpResolution = New System.Windows.Forms.GroupBox()
        Me.nudResolution = New System.Windows.Forms.NumericUpDown()
        Me.grpTimeSignature = New System.Windows.Forms.GroupBox()
        Me.cmbTimeLower = New System.Windows.Forms.ComboBox()
        Me.nudTimeUpper = New System.Windows.Forms.NumericUpDown()
        Me.grpBars = New System.Windows.Forms.GroupBox()
        Me.nudBars = New System.Windows.Forms.NumericUpDown()
        Me.grpTitle = New System.Windows.Forms.GroupBox()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.grpID = New System.Windows.Forms.GroupBox()
        Me.btnHide = New System.Windows.Forms.Button()
        Me.grpOthers = New System.Windows.Forms.GroupBox()
        Me.chkInterval = New System.Windows.Forms.CheckBox()
        Me.chkNotHarmony = New System.Windows.Forms.CheckBox()
        Me.chkChangeKey = New System.Windows.Forms.CheckBox()
        Me.lblCorrection = New System.Windows.Forms.Label()
        Me.nudCorrection = New System.Windows.Forms.NumericUpDown()
        Me.lblChordAssistant = New System.Windows.Forms.Label()
        Me.nudChordAssistant = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpChord.SuspendLayout()
        Me.grpCopyright.SuspendLayout()
        Me.pnlOldFile.SuspendLayout()
        Me.grpProduct.SuspendLayout()
        Me.grpExercises.SuspendLayout()
        Me.grpTonality.SuspendLayout()
        Me.grpResolution.SuspendLayout()
        CType(Me.nudResolution, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTimeSignature.SuspendLayout()
        CType(Me.nudTimeUpper, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBars.SuspendLayout()
        CType(Me.nudBars, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTitle.SuspendLayout()
        Me.grpID.SuspendLayout()
        Me.grpOthers.SuspendLayout()
        CType(Me.nudCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudChordAssistant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(285, 665)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'grpChord
        '
        Me.grpChord.Controls.Add(Me.trvChord)
        Me.grpChord.Location = New System.Drawing.Point(216, 12)
        Me.grpChord.Name = "grpChord"
        Me.grpChord.Size = New System.Drawing.Size(228, 457)
        Me.grpChord.TabIndex = 21
        Me.grpChord.TabStop = False
        Me.grpChord.Text = "Enabled Chord"
        '
        'trvChord
        '
        Me.trvChord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.trvChord.CheckBoxes = True
        Me.trvChord.Location = New System.Drawing.Point(9, 18)
        Me.trvChord.Name = "trvChord"
        TreeNode1.Name = "1"
        TreeNode1.Text = "I"
        TreeNode2.Name = "2"
        TreeNode2.Text = "II"
        TreeNode3.Name = "4"
        TreeNode3.Text = "IV"
        TreeNode4.Name = "5"
        TreeNode4.Text = "V"
        TreeNode5.Name = "6"
        TreeNode5.Text = "VI"
        TreeNode6.Name = "1Base"
        TreeNode6.Text = "1Base"
        TreeNode7.Name = "1_3"
        TreeNode7.Text = "I/3"
        TreeNode8.Name = "2_3"
        TreeNode8.Text = "II/3"
        TreeNode9.Name = "4_3"
        TreeNode9.Text = "IV/3"
        TreeNode10.Name = "5_3"
        TreeNode10.Text = "V/3"
        TreeNode11.Name = "3Base"
        TreeNode11.Text = "3Base"
        TreeNode12.Name = "1_5"
        TreeNode12.Text = "I/5"
        TreeNode13.Name = "4_5"
        TreeNode13.Text = "IV/5"
        TreeNode14.Name = "5_5"
        TreeNode14.Text = "V/5"
        TreeNode15.Name = "5Base"
        TreeNode15.Text = "5Base"
        TreeNode16.BackColor = System.Drawing.Color.White
        TreeNode16.ForeColor = System.Drawing.Color.Black
        TreeNode16.Name = "Standard"
        TreeNode16.Text = "Standard"
        TreeNode17.Name = "7th2_1"
        TreeNode17.Text = "II7"
        TreeNode18.Name = "7th2_3"
        TreeNode18.Text = "II7/3"
        TreeNode19.Name = "7th2_5"
        TreeNode19.Text = "II7/5"
        TreeNode20.Name = "7th2_7"
        TreeNode20.Text = "II7/7"
        TreeNode21.Name = "7th2"
        TreeNode21.Text = "II7"
        TreeNode22.Name = "7th4_1"
        TreeNode22.Text = "IV7"
        TreeNode23.Name = "7th4_3"
        TreeNode23.Text = "IV7/3"
        TreeNode24.Name = "7th4_5"
        TreeNode24.Text = "IV7/5"
        TreeNode25.Name = "7th4_7"
        TreeNode25.Text = "IV7/7"
        TreeNode26.Name = "7th4"
        TreeNode26.Text = "IV7"
        TreeNode27.Name = "7th5_1"
        TreeNode27.Text = "V7"
        TreeNode28.Name = "7th5_3"
        TreeNode28.Text = "V7/3"
        TreeNode29.Name = "7th5_5"
        TreeNode29.Text = "V7/5"
        TreeNode30.Name = "7th5_7"
        TreeNode30.Text = "V7/7"
        TreeNode31.Name = "7th5nr_3"
        TreeNode31.Text = "V7nr/3"
        TreeNode32.Name = "7th5nr_5"
        TreeNode32.Text = "V7nr/5"
        TreeNode33.Name = "7th5"
        TreeNode33.Text = "V7"
        TreeNode34.Name = "7th"
        TreeNode34.Text = "7th"
        TreeNode35.Name = "9th5_1"
        TreeNode35.Text = "V9"
        TreeNode36.Name = "9th5nr_3"
        TreeNode36.Text = "V9nr/3"
        TreeNode37.Name = "9th5nr_5"
        TreeNode37.Text = "V9nr/5"
        TreeNode38.Name = "9th5nr_7"
        TreeNode38.Text = "V9nr/7"
        TreeNode39.Name = "9th"
        TreeNode39.Text = "9th"
        TreeNode40.Name = "dV"
        TreeNode40.Text = "dV"
        TreeNode41.Name = "dV_3"
        TreeNode41.Text = "dV/3"
        TreeNode42.Name = "dV_5"
        TreeNode42.Text = "dV/5"
        TreeNode43.Name = "dV"
        TreeNode43.Text = "dV"
        TreeNode44.Name = "dV7"
        TreeNode44.Text = "dV7"
        TreeNode45.Name = "dV7_3"
        TreeNode45.Text = "dV7/3"
        TreeNode46.Name = "dV7_5"
        TreeNode46.Text = "dV7/5"
        TreeNode47.Name = "dV7_7"
        TreeNode47.Text = "dV7/7"
        TreeNode48.Name = "ノード14"
        TreeNode48.Text = "dV7nr/5"
        TreeNode49.Name = "dV7"
        TreeNode49.Text = "dV7"
        TreeNode50.Name = "dV9"
        TreeNode50.Text = "dV9"
        TreeNode51.Name = "DDominant"
        TreeNode51.Text = "Double Dominant"
        TreeNode52.Name = "MinorForMajor"
        TreeNode52.Text = "Minor Chord for Major"
        TreeNode53.Name = "Others"
        TreeNode53.Text = "Others"
        Me.trvChord.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode16, TreeNode34, TreeNode39, TreeNode51, TreeNode52, TreeNode53})
        Me.trvChord.Size = New System.Drawing.Size(213, 433)
        Me.trvChord.TabIndex = 21
        '
        'grpCopyright
        '
        Me.grpCopyright.Controls.Add(Me.txtCopyright)
        Me.grpCopyright.Location = New System.Drawing.Point(14, 477)
        Me.grpCopyright.Name = "grpCopyright"
        Me.grpCopyright.Size = New System.Drawing.Size(314, 40)
        Me.grpCopyright.TabIndex = 24
        Me.grpCopyright.TabStop = False
        Me.grpCopyright.Text = "Copyright"
        '
        'txtCopyright
        '
        Me.txtCopyright.Location = New System.Drawing.Point(6, 15)
        Me.txtCopyright.MaxLength = 32
        Me.txtCopyright.Name = "txtCopyright"
        Me.txtCopyright.Size = New System.Drawing.Size(302, 19)
        Me.txtCopyright.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(14, 5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(37, 26)
        Me.btnOK.TabIndex = 25
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.Visible = False
        '
        'pnlOldFile
        '
        Me.pnlOldFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlOldFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOldFile.Controls.Add(Me.btnOK)
        Me.pnlOldFile.Location = New System.Drawing.Point(216, 665)
        Me.pnlOldFile.Name = "pnlOldFile"
        Me.pnlOldFile.Size = New System.Drawing.Size(68, 36)
        Me.pnlOldFile.TabIndex = 26
        Me.pnlOldFile.Visible = False
        '
        'chkSample
        '
        Me.chkSample.AutoSize = True
        Me.chkSample.Location = New System.Drawing.Point(9, 114)
        Me.chkSample.Name = "chkSample"
        Me.chkSample.Size = New System.Drawing.Size(61, 16)
        Me.chkSample.TabIndex = 26
        Me.chkSample.Text = "Sample"
        Me.chkSample.UseVisualStyleBackColor = True
        '
        'txtID
        '
        Me.txtID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtID.Location = New System.Drawing.Point(7, 15)
        Me.txtID.MaxLength = 8
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(88, 19)
        Me.txtID.TabIndex = 28
        '
        'grpProduct
        '
        Me.grpProduct.Controls.Add(Me.lblURL)
        Me.grpProduct.Controls.Add(Me.lblAdviceText)
        Me.grpProduct.Controls.Add(Me.lblAdvice)
        Me.grpProduct.Controls.Add(Me.txtURL)
        Me.grpProduct.Controls.Add(Me.txtAdvice)
        Me.grpProduct.Controls.Add(Me.chkSample)
        Me.grpProduct.Location = New System.Drawing.Point(13, 521)
        Me.grpProduct.Name = "grpProduct"
        Me.grpProduct.Size = New System.Drawing.Size(430, 136)
        Me.grpProduct.TabIndex = 30
        Me.grpProduct.TabStop = False
        Me.grpProduct.Text = "Product"
        Me.grpProduct.Visible = False
        '
        'lblURL
        '
        Me.lblURL.AutoSize = True
        Me.lblURL.Location = New System.Drawing.Point(8, 15)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(79, 12)
        Me.lblURL.TabIndex = 3
        Me.lblURL.Text = "Comment URL"
        '
        'lblAdviceText
        '
        Me.lblAdviceText.AutoSize = True
        Me.lblAdviceText.Location = New System.Drawing.Point(8, 63)
        Me.lblAdviceText.Name = "lblAdviceText"
        Me.lblAdviceText.Size = New System.Drawing.Size(40, 12)
        Me.lblAdviceText.TabIndex = 2
        Me.lblAdviceText.Text = "Advice"
        '
        'lblAdvice
        '
        Me.lblAdvice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAdvice.Location = New System.Drawing.Point(6, 83)
        Me.lblAdvice.Name = "lblAdvice"
        Me.lblAdvice.Size = New System.Drawing.Size(417, 19)
        Me.lblAdvice.TabIndex = 1
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(6, 35)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(417, 19)
        Me.txtURL.TabIndex = 0
        '
        'txtAdvice
        '
        Me.txtAdvice.Location = New System.Drawing.Point(54, 60)
        Me.txtAdvice.Name = "txtAdvice"
        Me.txtAdvice.Size = New System.Drawing.Size(45, 19)
        Me.txtAdvice.TabIndex = 0
        '
        'grpExercises
        '
        Me.grpExercises.Controls.Add(Me.rbtExeBass)
        Me.grpExercises.Controls.Add(Me.rbtExeSop)
        Me.grpExercises.Controls.Add(Me.chkExercises)
        Me.grpExercises.Location = New System.Drawing.Point(14, 269)
        Me.grpExercises.Name = "grpExercises"
        Me.grpExercises.Size = New System.Drawing.Size(198, 67)
        Me.grpExercises.TabIndex = 38
        Me.grpExercises.TabStop = False
        Me.grpExercises.Text = "Exercises"
        '
        'rbtExeBass
        '
        Me.rbtExeBass.AutoSize = True
        Me.rbtExeBass.Location = New System.Drawing.Point(18, 40)
        Me.rbtExeBass.Name = "rbtExeBass"
        Me.rbtExeBass.Size = New System.Drawing.Size(49, 16)
        Me.rbtExeBass.TabIndex = 2
        Me.rbtExeBass.TabStop = True
        Me.rbtExeBass.Text = "Bass"
        Me.rbtExeBass.UseVisualStyleBackColor = True
        '
        'rbtExeSop
        '
        Me.rbtExeSop.AutoSize = True
        Me.rbtExeSop.Location = New System.Drawing.Point(18, 18)
        Me.rbtExeSop.Name = "rbtExeSop"
        Me.rbtExeSop.Size = New System.Drawing.Size(64, 16)
        Me.rbtExeSop.TabIndex = 1
        Me.rbtExeSop.TabStop = True
        Me.rbtExeSop.Text = "Soprano" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rbtExeSop.UseVisualStyleBackColor = True
        '
        'chkExercises
        '
        Me.chkExercises.AutoSize = True
        Me.chkExercises.Location = New System.Drawing.Point(118, 29)
        Me.chkExercises.Name = "chkExercises"
        Me.chkExercises.Size = New System.Drawing.Size(74, 16)
        Me.chkExercises.TabIndex = 0
        Me.chkExercises.Text = "Exercises"
        Me.chkExercises.UseVisualStyleBackColor = True
        Me.chkExercises.Visible = False
        '
        'grpTonality
        '
        Me.grpTonality.Controls.Add(Me.rbtMinor)
        Me.grpTonality.Controls.Add(Me.rbtMajor)
        Me.grpTonality.Controls.Add(Me.cmbTonality)
        Me.grpTonality.Location = New System.Drawing.Point(14, 189)
        Me.grpTonality.Name = "grpTonality"
        Me.grpTonality.Size = New System.Drawing.Size(198, 74)
        Me.grpTonality.TabIndex = 37
        Me.grpTonality.TabStop = False
        Me.grpTonality.Text = "Tonality"
        '
        'rbtMinor
        '
        Me.rbtMinor.AutoSize = True
        Me.rbtMinor.Location = New System.Drawing.Point(18, 45)
        Me.rbtMinor.Name = "rbtMinor"
        Me.rbtMinor.Size = New System.Drawing.Size(51, 16)
        Me.rbtMinor.TabIndex = 15
        Me.rbtMinor.TabStop = True
        Me.rbtMinor.Tag = "0"
        Me.rbtMinor.Text = "Minor"
        Me.rbtMinor.UseVisualStyleBackColor = True
        '
        'rbtMajor
        '
        Me.rbtMajor.AutoSize = True
        Me.rbtMajor.Location = New System.Drawing.Point(18, 23)
        Me.rbtMajor.Name = "rbtMajor"
        Me.rbtMajor.Size = New System.Drawing.Size(51, 16)
        Me.rbtMajor.TabIndex = 14
        Me.rbtMajor.TabStop = True
        Me.rbtMajor.Tag = "1"
        Me.rbtMajor.Text = "Major"
        Me.rbtMajor.UseVisualStyleBackColor = True
        '
        'cmbTonality
        '
        Me.cmbTonality.FormattingEnabled = True
        Me.cmbTonality.Location = New System.Drawing.Point(96, 32)
        Me.cmbTonality.Name = "cmbTonality"
        Me.cmbTonality.Size = New System.Drawing.Size(87, 20)
        Me.cmbTonality.TabIndex = 13
        '
        'grpResolution
        '
        Me.grpResolution.Controls.Add(Me.nudResolution)
        Me.grpResolution.Location = New System.Drawing.Point(124, 63)
        Me.grpResolution.Name = "grpResolution"
        Me.grpResolution.Size = New System.Drawing.Size(86, 69)
        Me.grpResolution.TabIndex = 36
        Me.grpResolution.TabStop = False
        Me.grpResolution.Text = "Resolution"
        Me.grpResolution.Visible = False
        '
        'nudResolution
        '
        Me.nudResolution.Location = New System.Drawing.Point(23, 28)
        Me.nudResolution.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudResolution.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudResolution.Name = "nudResolution"
        Me.nudResolution.Size = New System.Drawing.Size(48, 19)
        Me.nudResolution.TabIndex = 0
        Me.nudResolution.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'grpTimeSignature
        '
        Me.grpTimeSignature.Controls.Add(Me.cmbTimeLower)
        Me.grpTimeSignature.Controls.Add(Me.nudTimeUpper)
        Me.grpTimeSignature.Location = New System.Drawing.Point(14, 63)
        Me.grpTimeSignature.Name = "grpTimeSignature"
        Me.grpTimeSignature.Size = New System.Drawing.Size(104, 69)
        Me.grpTimeSignature.TabIndex = 35
        Me.grpTimeSignature.TabStop = False
        Me.grpTimeSignature.Text = "Time Signature"
        '
        'cmbTimeLower
        '
        Me.cmbTimeLower.FormattingEnabled = True
        Me.cmbTimeLower.Items.AddRange(New Object() {"2", "4", "8"})
        Me.cmbTimeLower.Location = New System.Drawing.Point(6, 43)
        Me.cmbTimeLower.Name = "cmbTimeLower"
        Me.cmbTimeLower.Size = New System.Drawing.Size(49, 20)
        Me.cmbTimeLower.TabIndex = 10
        Me.cmbTimeLower.Text = "4"
        '
        'nudTimeUpper
        '
        Me.nudTimeUpper.Location = New System.Drawing.Point(6, 18)
        Me.nudTimeUpper.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nudTimeUpper.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudTimeUpper.Name = "nudTimeUpper"
        Me.nudTimeUpper.Size = New System.Drawing.Size(49, 19)
        Me.nudTimeUpper.TabIndex = 9
        Me.nudTimeUpper.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'grpBars
        '
        Me.grpBars.Controls.Add(Me.nudBars)
        Me.grpBars.Location = New System.Drawing.Point(14, 138)
        Me.grpBars.Name = "grpBars"
        Me.grpBars.Size = New System.Drawing.Size(196, 45)
        Me.grpBars.TabIndex = 34
        Me.grpBars.TabStop = False
        Me.grpBars.Text = "Bars"
        '
        'nudBars
        '
        Me.nudBars.Location = New System.Drawing.Point(6, 18)
        Me.nudBars.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.nudBars.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBars.Name = "nudBars"
        Me.nudBars.Size = New System.Drawing.Size(49, 19)
        Me.nudBars.TabIndex = 7
        Me.nudBars.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'grpTitle
        '
        Me.grpTitle.Controls.Add(Me.txtTitle)
        Me.grpTitle.Location = New System.Drawing.Point(14, 12)
        Me.grpTitle.Name = "grpTitle"
        Me.grpTitle.Size = New System.Drawing.Size(196, 45)
        Me.grpTitle.TabIndex = 33
        Me.grpTitle.TabStop = False
        Me.grpTitle.Text = "Title"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(6, 18)
        Me.txtTitle.MaxLength = 16
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(184, 19)
        Me.txtTitle.TabIndex = 5
        '
        'grpID
        '
        Me.grpID.Controls.Add(Me.txtID)
        Me.grpID.Location = New System.Drawing.Point(334, 477)
        Me.grpID.Name = "grpID"
        Me.grpID.Size = New System.Drawing.Size(104, 38)
        Me.grpID.TabIndex = 39
        Me.grpID.TabStop = False
        Me.grpID.Text = "Local License"
        '
        'btnHide
        '
        Me.btnHide.Location = New System.Drawing.Point(398, 515)
        Me.btnHide.Name = "btnHide"
        Me.btnHide.Size = New System.Drawing.Size(40, 10)
        Me.btnHide.TabIndex = 40
        Me.btnHide.UseVisualStyleBackColor = True
        Me.btnHide.Visible = False
        '
        'grpOthers
        '
        Me.grpOthers.Controls.Add(Me.chkInterval)
        Me.grpOthers.Controls.Add(Me.chkNotHarmony)
        Me.grpOthers.Controls.Add(Me.chkChangeKey)
        Me.grpOthers.Controls.Add(Me.lblCorrection)
        Me.grpOthers.Controls.Add(Me.nudCorrection)
        Me.grpOthers.Controls.Add(Me.lblChordAssistant)
        Me.grpOthers.Controls.Add(Me.nudChordAssistant)
        Me.grpOthers.Location = New System.Drawing.Point(14, 342)
        Me.grpOthers.Name = "grpOthers"
        Me.grpOthers.Size = New System.Drawing.Size(198, 127)
        Me.grpOthers.TabIndex = 41
        Me.grpOthers.TabStop = False
        Me.grpOthers.Text = "Others"
        '
        'chkInterval
        '
        Me.chkInterval.AutoSize = True
        Me.chkInterval.Enabled = False
        Me.chkInterval.Location = New System.Drawing.Point(18, 87)
        Me.chkInterval.Name = "chkInterval"
        Me.chkInterval.Size = New System.Drawing.Size(90, 16)
        Me.chkInterval.TabIndex = 13
        Me.chkInterval.Text = "Over Interval"
        Me.chkInterval.UseVisualStyleBackColor = True
        Me.chkInterval.Visible = False
        '
        'chkNotHarmony
        '
        Me.chkNotHarmony.AutoSize = True
        Me.chkNotHarmony.Enabled = False
        Me.chkNotHarmony.Location = New System.Drawing.Point(18, 109)
        Me.chkNotHarmony.Name = "chkNotHarmony"
        Me.chkNotHarmony.Size = New System.Drawing.Size(91, 16)
        Me.chkNotHarmony.TabIndex = 12
        Me.chkNotHarmony.Text = "Not Harmony"
        Me.chkNotHarmony.UseVisualStyleBackColor = True
        Me.chkNotHarmony.Visible = False
        '
        'chkChangeKey
        '
        Me.chkChangeKey.AutoSize = True
        Me.chkChangeKey.Enabled = False
        Me.chkChangeKey.Location = New System.Drawing.Point(18, 65)
        Me.chkChangeKey.Name = "chkChangeKey"
        Me.chkChangeKey.Size = New System.Drawing.Size(73, 16)
        Me.chkChangeKey.TabIndex = 11
        Me.chkChangeKey.Text = "Modullate"
        Me.chkChangeKey.UseVisualStyleBackColor = True
        Me.chkChangeKey.Visible = False
        '
        'lblCorrection
        '
        Me.lblCorrection.AutoSize = True
        Me.lblCorrection.Location = New System.Drawing.Point(16, 44)
        Me.lblCorrection.Name = "lblCorrection"
        Me.lblCorrection.Size = New System.Drawing.Size(89, 12)
        Me.lblCorrection.TabIndex = 10
        Me.lblCorrection.Text = "Correction Level"
        '
        'nudCorrection
        '
        Me.nudCorrection.Location = New System.Drawing.Point(142, 42)
        Me.nudCorrection.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudCorrection.Name = "nudCorrection"
        Me.nudCorrection.Size = New System.Drawing.Size(40, 19)
        Me.nudCorrection.TabIndex = 9
        Me.nudCorrection.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblChordAssistant
        '
        Me.lblChordAssistant.AutoSize = True
        Me.lblChordAssistant.Location = New System.Drawing.Point(16, 19)
        Me.lblChordAssistant.Name = "lblChordAssistant"
        Me.lblChordAssistant.Size = New System.Drawing.Size(88, 12)
        Me.lblChordAssistant.TabIndex = 8
        Me.lblChordAssistant.Text = "Chord Assistant"
        '
        'nudChordAssistant
        '
        Me.nudChordAssistant.Location = New System.Drawing.Point(141, 17)
        Me.nudChordAssistant.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudChordAssistant.Name = "nudChordAssistant"
        Me.nudChordAssistant.Size = New System.Drawing.Size(41, 19)
        Me.nudChordAssistant.TabIndex = 7
        Me.nudChordAssistant.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'dlgNew
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(449, 703)
        Me.Controls.Add(Me.grpOthers)
        Me.Controls.Add(Me.grpTonality)
        Me.Controls.Add(Me.btnHide)
        Me.Controls.Add(Me.grpID)
        Me.Controls.Add(Me.grpExercises)
        Me.Controls.Add(Me.grpResolution)
        Me.Controls.Add(Me.grpTimeSignature)
        Me.Controls.Add(Me.grpBars)
        Me.Controls.Add(Me.grpTitle)
        Me.Controls.Add(Me.grpProduct)
        Me.Controls.Add(Me.pnlOldFile)
        Me.Controls.Add(Me.grpCopyright)
        Me.Controls.Add(Me.grpChord)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgNew"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "dlgNew"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpChord.ResumeLayout(False)
        Me.grpCopyright.ResumeLayout(False)
        Me.grpCopyright.PerformLayout()
        Me.pnlOldFile.ResumeLayout(False)
        Me.grpProduct.ResumeLayout(False)
        Me.grpProduct.PerformLayout()
        Me.grpExercises.ResumeLayout(False)
        Me.grpExercises.PerformLayout()
        Me.grpTonality.ResumeLayout(False)
        Me.grpTonality.PerformLayout()
        Me.grpResolution.ResumeLayout(False)
        CType(Me.nudResolution, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTimeSignature.ResumeLayout(False)
        CType(Me.nudTimeUpper, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBars.ResumeLayout(False)
        CType(Me.nudBars, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTitle.ResumeLayout(False)
        Me.grpTitle.PerformLayout()
        Me.grpID.ResumeLayout(False)
        Me.grpID.PerformLayout()
        Me.grpOthers.ResumeLayout(False)
        Me.grpOthers.PerformLayout()
        CType(Me.nudCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudChordAssistant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents grpChord As System.Windows.Forms.GroupBox
    Friend WithEvents trvChord As System.Windows.Forms.TreeView
    Friend WithEvents grpCopyright As System.Windows.Forms.GroupBox
    Friend WithEvents txtCopyright As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pnlOldFile As System.Windows.Forms.Panel
    Friend WithEvents chkSample As System.Windows.Forms.CheckBox
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents grpProduct As System.Windows.Forms.GroupBox
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents lblAdvice As System.Windows.Forms.Label
    Friend WithEvents txtAdvice As System.Windows.Forms.TextBox
    Friend WithEvents grpExercises As System.Windows.Forms.GroupBox
    Friend WithEvents rbtExeBass As System.Windows.Forms.RadioButton
    Friend WithEvents rbtExeSop As System.Windows.Forms.RadioButton
    Friend WithEvents chkExercises As System.Windows.Forms.CheckBox
    Friend WithEvents grpTonality As System.Windows.Forms.GroupBox
    Friend WithEvents rbtMinor As System.Windows.Forms.RadioButton
    Friend WithEvents rbtMajor As System.Windows.Forms.RadioButton
    Friend WithEvents cmbTonality As System.Windows.Forms.ComboBox
    Friend WithEvents grpResolution As System.Windows.Forms.GroupBox
    Friend WithEvents nudResolution As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpTimeSignature As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTimeLower As System.Windows.Forms.ComboBox
    Friend WithEvents nudTimeUpper As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpBars As System.Windows.Forms.GroupBox
    Friend WithEvents nudBars As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpTitle As System.Windows.Forms.GroupBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents grpID As System.Windows.Forms.GroupBox
    Friend WithEvents lblURL As System.Windows.Forms.Label
    Friend WithEvents lblAdviceText As System.Windows.Forms.Label
    Friend WithEvents btnHide As System.Windows.Forms.Button
    Friend WithEvents grpOthers As System.Windows.Forms.GroupBox
    Friend WithEvents chkInterval As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotHarmony As System.Windows.Forms.CheckBox
    Friend WithEvents chkChangeKey As System.Windows.Forms.CheckBox
    Friend WithEvents lblCorrection As System.Windows.Forms.Label
    Friend WithEvents nudCorrection As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblChordAssistant As System.Windows.Forms.Label
    Friend WithEvents nudChordAssistant As System.Windows.Forms.NumericUpDown

End Class
