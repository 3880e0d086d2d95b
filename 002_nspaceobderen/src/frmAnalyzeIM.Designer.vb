<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalyzeIM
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
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.tabDefinitions = New System.Windows.Forms.TabPage()
        Me.tabFOV = New System.Windows.Forms.TabPage()
        Me.tabSMPReport = New System.Windows.Forms.TabPage()
        Me.tabROIReport = New System.Windows.Forms.TabPage()
        Me.tabCellReport = New System.Windows.Forms.TabPage()
        Me.lblCHN = New System.Windows.Forms.Label()
        Me.lbCHN = New System.Windows.Forms.ListBox()
        Me.lblDefSet = New System.Windows.Forms.Label()
        Me.txtDefSet = New System.Windows.Forms.TextBox()
        Me.lblDefSubSet = New System.Windows.Forms.Label()
        Me.txtDefSubSet = New System.Windows.Forms.TextBox()
        Me.lblVariables = New System.Windows.Forms.Label()
        Me.grpCF = New System.Windows.Forms.GroupBox()
        Me.lblCFLeft = New System.Windows.Forms.Label()
        Me.nudCFLeft = New System.Windows.Forms.NumericUpDown()
        Me.lblCFRight = New System.Windows.Forms.Label()
        Me.nudCFRight = New System.Windows.Forms.NumericUpDown()
        Me.lblCFTop = New System.Windows.Forms.Label()
        Me.nudCFTop = New System.Windows.Forms.NumericUpDown()
        Me.lblCFBottom = New System.Windows.Forms.Label()
        Me.nudCFBottom = New System.Windows.Forms.NumericUpDown()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.pnlSMPOptions = New System.Windows.Forms.Panel()
        Me.chkFOVReport = New System.Windows.Forms.CheckBox()
        Me.chkShowMarks = New System.Windows.Forms.CheckBox()
        Me.chkShowCF = New System.Windows.Forms.CheckBox()
        Me.chkShowET = New System.Windows.Forms.CheckBox()
        Me.cmdSMPReport = New System.Windows.Forms.Button()
        Me.lblCellRepCHN = New System.Windows.Forms.Label()
        Me.lbCellRepCHN = New System.Windows.Forms.ListBox()
        Me.lblCellRepSet = New System.Windows.Forms.Label()
        Me.lbCellRepSet = New System.Windows.Forms.ListBox()
        Me.lblCellRepSMP = New System.Windows.Forms.Label()
        Me.lbCellRepSMP = New System.Windows.Forms.ListBox()
        Me.lbCellRepFEAT = New System.Windows.Forms.ListBox()
        Me.cmdCellReport = New System.Windows.Forms.Button()
        Me.TabControl.SuspendLayout()
        Me.tabDefinitions.SuspendLayout()
        Me.tabFOV.SuspendLayout()
        Me.tabSMPReport.SuspendLayout()
        Me.tabROIReport.SuspendLayout()
        Me.tabCellReport.SuspendLayout()
        Me.grpCF.SuspendLayout()
        Me.pnlSMPOptions.SuspendLayout()
        CType(Me.nudCFLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCFRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCFTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCFBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl
        '
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(1000, 700)
        Me.TabControl.TabIndex = 0
        Me.TabControl.Controls.Add(Me.tabDefinitions)
        Me.TabControl.Controls.Add(Me.tabFOV)
        Me.TabControl.Controls.Add(Me.tabSMPReport)
        Me.TabControl.Controls.Add(Me.tabROIReport)
        Me.TabControl.Controls.Add(Me.tabCellReport)
        Me.TabControl.Name = "TabControl"
        '
        'tabDefinitions
        '
        Me.tabDefinitions.Location = New System.Drawing.Point(4, 22)
        Me.tabDefinitions.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDefinitions.Size = New System.Drawing.Size(992, 674)
        Me.tabDefinitions.TabIndex = 0
        Me.tabDefinitions.Text = "Definitions"
        Me.tabDefinitions.UseVisualStyleBackColor = True
        Me.tabDefinitions.Controls.Add(Me.lblCHN)
        Me.tabDefinitions.Controls.Add(Me.lbCHN)
        Me.tabDefinitions.Controls.Add(Me.lblDefSet)
        Me.tabDefinitions.Controls.Add(Me.txtDefSet)
        Me.tabDefinitions.Controls.Add(Me.lblDefSubSet)
        Me.tabDefinitions.Controls.Add(Me.txtDefSubSet)
        Me.tabDefinitions.Controls.Add(Me.lblVariables)
        Me.tabDefinitions.Controls.Add(Me.grpCF)
        Me.tabDefinitions.Controls.Add(Me.cmdApply)
        Me.tabDefinitions.Controls.Add(Me.txtResult)
        Me.tabDefinitions.Name = "tabDefinitions"
        '
        'tabFOV
        '
        Me.tabFOV.Location = New System.Drawing.Point(4, 22)
        Me.tabFOV.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFOV.Size = New System.Drawing.Size(992, 674)
        Me.tabFOV.TabIndex = 1
        Me.tabFOV.Text = "FOV view"
        Me.tabFOV.UseVisualStyleBackColor = True
        Me.tabFOV.Name = "tabFOV"
        '
        'tabSMPReport
        '
        Me.tabSMPReport.AutoScroll = True
        Me.tabSMPReport.Location = New System.Drawing.Point(4, 22)
        Me.tabSMPReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSMPReport.Size = New System.Drawing.Size(992, 674)
        Me.tabSMPReport.TabIndex = 2
        Me.tabSMPReport.Text = "Sample / FOV report"
        Me.tabSMPReport.UseVisualStyleBackColor = True
        Me.tabSMPReport.Controls.Add(Me.pnlSMPOptions)
        Me.tabSMPReport.Name = "tabSMPReport"
        '
        'tabROIReport
        '
        Me.tabROIReport.Location = New System.Drawing.Point(4, 22)
        Me.tabROIReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tabROIReport.Size = New System.Drawing.Size(992, 674)
        Me.tabROIReport.TabIndex = 3
        Me.tabROIReport.Text = "ROI report"
        Me.tabROIReport.UseVisualStyleBackColor = True
        Me.tabROIReport.Name = "tabROIReport"
        '
        'tabCellReport
        '
        Me.tabCellReport.Location = New System.Drawing.Point(4, 22)
        Me.tabCellReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCellReport.Size = New System.Drawing.Size(992, 674)
        Me.tabCellReport.TabIndex = 4
        Me.tabCellReport.Text = "Cell report"
        Me.tabCellReport.UseVisualStyleBackColor = True
        Me.tabCellReport.Controls.Add(Me.lblCellRepCHN)
        Me.tabCellReport.Controls.Add(Me.lbCellRepCHN)
        Me.tabCellReport.Controls.Add(Me.lblCellRepSet)
        Me.tabCellReport.Controls.Add(Me.lbCellRepSet)
        Me.tabCellReport.Controls.Add(Me.lblCellRepSMP)
        Me.tabCellReport.Controls.Add(Me.lbCellRepSMP)
        Me.tabCellReport.Controls.Add(Me.lbCellRepFEAT)
        Me.tabCellReport.Controls.Add(Me.cmdCellReport)
        Me.tabCellReport.Name = "tabCellReport"
        '
        'lblCHN
        '
        Me.lblCHN.AutoSize = True
        Me.lblCHN.Location = New System.Drawing.Point(8, 8)
        Me.lblCHN.Text = "Processing channel"
        Me.lblCHN.Name = "lblCHN"
        '
        'lbCHN
        '
        Me.lbCHN.FormattingEnabled = True
        Me.lbCHN.Location = New System.Drawing.Point(8, 26)
        Me.lbCHN.Size = New System.Drawing.Size(200, 160)
        Me.lbCHN.TabIndex = 0
        Me.lbCHN.Name = "lbCHN"
        '
        'lblDefSet
        '
        Me.lblDefSet.AutoSize = True
        Me.lblDefSet.Location = New System.Drawing.Point(224, 8)
        Me.lblDefSet.Text = "Set definition (empty: every object)"
        Me.lblDefSet.Name = "lblDefSet"
        '
        'txtDefSet
        '
        Me.txtDefSet.Location = New System.Drawing.Point(224, 26)
        Me.txtDefSet.Size = New System.Drawing.Size(560, 20)
        Me.txtDefSet.TabIndex = 1
        Me.txtDefSet.Name = "txtDefSet"
        '
        'lblDefSubSet
        '
        Me.lblDefSubSet.AutoSize = True
        Me.lblDefSubSet.Location = New System.Drawing.Point(224, 54)
        Me.lblDefSubSet.Text = "SubSet definition (empty: none)"
        Me.lblDefSubSet.Name = "lblDefSubSet"
        '
        'txtDefSubSet
        '
        Me.txtDefSubSet.Location = New System.Drawing.Point(224, 72)
        Me.txtDefSubSet.Size = New System.Drawing.Size(560, 20)
        Me.txtDefSubSet.TabIndex = 2
        Me.txtDefSubSet.Name = "txtDefSubSet"
        '
        'lblVariables
        '
        Me.lblVariables.AutoSize = True
        Me.lblVariables.Location = New System.Drawing.Point(224, 100)
        Me.lblVariables.Text = "Variables: Area, Perimeter, Circularity, MGV, MGVp90, MGVbg, VolF, VolZ;  e.g.  Area > 6 AND MGV < 200"
        Me.lblVariables.Name = "lblVariables"
        '
        'grpCF
        '
        Me.grpCF.Location = New System.Drawing.Point(224, 124)
        Me.grpCF.Size = New System.Drawing.Size(560, 62)
        Me.grpCF.TabIndex = 3
        Me.grpCF.TabStop = False
        Me.grpCF.Text = "Counting frame: offsets from the image borders (px)"
        Me.grpCF.Controls.Add(Me.lblCFLeft)
        Me.grpCF.Controls.Add(Me.nudCFLeft)
        Me.grpCF.Controls.Add(Me.lblCFRight)
        Me.grpCF.Controls.Add(Me.nudCFRight)
        Me.grpCF.Controls.Add(Me.lblCFTop)
        Me.grpCF.Controls.Add(Me.nudCFTop)
        Me.grpCF.Controls.Add(Me.lblCFBottom)
        Me.grpCF.Controls.Add(Me.nudCFBottom)
        Me.grpCF.Name = "grpCF"
        '
        'lblCFLeft
        '
        Me.lblCFLeft.AutoSize = True
        Me.lblCFLeft.Location = New System.Drawing.Point(10, 28)
        Me.lblCFLeft.Text = "left"
        Me.lblCFLeft.Name = "lblCFLeft"
        '
        'nudCFLeft
        '
        Me.nudCFLeft.Location = New System.Drawing.Point(58, 25)
        Me.nudCFLeft.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudCFLeft.Size = New System.Drawing.Size(64, 20)
        Me.nudCFLeft.TabIndex = 0
        Me.nudCFLeft.Name = "nudCFLeft"
        '
        'lblCFRight
        '
        Me.lblCFRight.AutoSize = True
        Me.lblCFRight.Location = New System.Drawing.Point(146, 28)
        Me.lblCFRight.Text = "right"
        Me.lblCFRight.Name = "lblCFRight"
        '
        'nudCFRight
        '
        Me.nudCFRight.Location = New System.Drawing.Point(194, 25)
        Me.nudCFRight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudCFRight.Size = New System.Drawing.Size(64, 20)
        Me.nudCFRight.TabIndex = 1
        Me.nudCFRight.Name = "nudCFRight"
        '
        'lblCFTop
        '
        Me.lblCFTop.AutoSize = True
        Me.lblCFTop.Location = New System.Drawing.Point(282, 28)
        Me.lblCFTop.Text = "top"
        Me.lblCFTop.Name = "lblCFTop"
        '
        'nudCFTop
        '
        Me.nudCFTop.Location = New System.Drawing.Point(330, 25)
        Me.nudCFTop.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudCFTop.Size = New System.Drawing.Size(64, 20)
        Me.nudCFTop.TabIndex = 2
        Me.nudCFTop.Name = "nudCFTop"
        '
        'lblCFBottom
        '
        Me.lblCFBottom.AutoSize = True
        Me.lblCFBottom.Location = New System.Drawing.Point(418, 28)
        Me.lblCFBottom.Text = "bottom"
        Me.lblCFBottom.Name = "lblCFBottom"
        '
        'nudCFBottom
        '
        Me.nudCFBottom.Location = New System.Drawing.Point(466, 25)
        Me.nudCFBottom.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudCFBottom.Size = New System.Drawing.Size(64, 20)
        Me.nudCFBottom.TabIndex = 3
        Me.nudCFBottom.Name = "nudCFBottom"
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(800, 24)
        Me.cmdApply.Size = New System.Drawing.Size(150, 48)
        Me.cmdApply.TabIndex = 4
        Me.cmdApply.Text = "Apply definitions"
        Me.cmdApply.UseVisualStyleBackColor = True
        Me.cmdApply.Name = "cmdApply"
        '
        'txtResult
        '
        Me.txtResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtResult.Location = New System.Drawing.Point(8, 200)
        Me.txtResult.Multiline = True
        Me.txtResult.ReadOnly = True
        Me.txtResult.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResult.Size = New System.Drawing.Size(976, 466)
        Me.txtResult.TabIndex = 5
        Me.txtResult.Name = "txtResult"
        '
        'pnlSMPOptions
        '
        Me.pnlSMPOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSMPOptions.Location = New System.Drawing.Point(769, 3)
        Me.pnlSMPOptions.Size = New System.Drawing.Size(220, 668)
        Me.pnlSMPOptions.TabIndex = 0
        Me.pnlSMPOptions.Controls.Add(Me.chkFOVReport)
        Me.pnlSMPOptions.Controls.Add(Me.chkShowMarks)
        Me.pnlSMPOptions.Controls.Add(Me.chkShowCF)
        Me.pnlSMPOptions.Controls.Add(Me.chkShowET)
        Me.pnlSMPOptions.Controls.Add(Me.cmdSMPReport)
        Me.pnlSMPOptions.Name = "pnlSMPOptions"
        '
        'chkFOVReport
        '
        Me.chkFOVReport.Location = New System.Drawing.Point(8, 8)
        Me.chkFOVReport.Size = New System.Drawing.Size(208, 20)
        Me.chkFOVReport.TabIndex = 0
        Me.chkFOVReport.Text = "FOV report (one row per FOV)"
        Me.chkFOVReport.UseVisualStyleBackColor = True
        Me.chkFOVReport.Name = "chkFOVReport"
        '
        'chkShowMarks
        '
        Me.chkShowMarks.Location = New System.Drawing.Point(8, 32)
        Me.chkShowMarks.Size = New System.Drawing.Size(208, 20)
        Me.chkShowMarks.TabIndex = 1
        Me.chkShowMarks.Text = "show marks"
        Me.chkShowMarks.UseVisualStyleBackColor = True
        Me.chkShowMarks.Name = "chkShowMarks"
        '
        'chkShowCF
        '
        Me.chkShowCF.Location = New System.Drawing.Point(8, 56)
        Me.chkShowCF.Size = New System.Drawing.Size(208, 20)
        Me.chkShowCF.TabIndex = 2
        Me.chkShowCF.Text = "show counting frame (FOV report)"
        Me.chkShowCF.UseVisualStyleBackColor = True
        Me.chkShowCF.Name = "chkShowCF"
        '
        'chkShowET
        '
        Me.chkShowET.Location = New System.Drawing.Point(8, 80)
        Me.chkShowET.Size = New System.Drawing.Size(208, 20)
        Me.chkShowET.TabIndex = 3
        Me.chkShowET.Text = "show exposure times (FOV report)"
        Me.chkShowET.UseVisualStyleBackColor = True
        Me.chkShowET.Name = "chkShowET"
        '
        'cmdSMPReport
        '
        Me.cmdSMPReport.Location = New System.Drawing.Point(8, 110)
        Me.cmdSMPReport.Size = New System.Drawing.Size(200, 36)
        Me.cmdSMPReport.TabIndex = 4
        Me.cmdSMPReport.Text = "Create sample / FOV report"
        Me.cmdSMPReport.UseVisualStyleBackColor = True
        Me.cmdSMPReport.Name = "cmdSMPReport"
        '
        'lblCellRepCHN
        '
        Me.lblCellRepCHN.AutoSize = True
        Me.lblCellRepCHN.Location = New System.Drawing.Point(8, 8)
        Me.lblCellRepCHN.Text = "Channel"
        Me.lblCellRepCHN.Name = "lblCellRepCHN"
        '
        'lbCellRepCHN
        '
        Me.lbCellRepCHN.FormattingEnabled = True
        Me.lbCellRepCHN.Location = New System.Drawing.Point(8, 26)
        Me.lbCellRepCHN.Size = New System.Drawing.Size(180, 160)
        Me.lbCellRepCHN.TabIndex = 0
        Me.lbCellRepCHN.Name = "lbCellRepCHN"
        '
        'lblCellRepSet
        '
        Me.lblCellRepSet.AutoSize = True
        Me.lblCellRepSet.Location = New System.Drawing.Point(200, 8)
        Me.lblCellRepSet.Text = "Objects"
        Me.lblCellRepSet.Name = "lblCellRepSet"
        '
        'lbCellRepSet
        '
        Me.lbCellRepSet.FormattingEnabled = True
        Me.lbCellRepSet.Location = New System.Drawing.Point(200, 26)
        Me.lbCellRepSet.Size = New System.Drawing.Size(180, 160)
        Me.lbCellRepSet.TabIndex = 1
        Me.lbCellRepSet.Name = "lbCellRepSet"
        '
        'lblCellRepSMP
        '
        Me.lblCellRepSMP.AutoSize = True
        Me.lblCellRepSMP.Location = New System.Drawing.Point(392, 8)
        Me.lblCellRepSMP.Text = "Samples (Ctrl/Shift: several)"
        Me.lblCellRepSMP.Name = "lblCellRepSMP"
        '
        'lbCellRepSMP
        '
        Me.lbCellRepSMP.FormattingEnabled = True
        Me.lbCellRepSMP.Location = New System.Drawing.Point(392, 26)
        Me.lbCellRepSMP.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbCellRepSMP.Size = New System.Drawing.Size(240, 300)
        Me.lbCellRepSMP.TabIndex = 2
        Me.lbCellRepSMP.Name = "lbCellRepSMP"
        '
        'lbCellRepFEAT
        '
        Me.lbCellRepFEAT.FormattingEnabled = True
        Me.lbCellRepFEAT.Location = New System.Drawing.Point(644, 26)
        Me.lbCellRepFEAT.Size = New System.Drawing.Size(120, 160)
        Me.lbCellRepFEAT.TabIndex = 3
        Me.lbCellRepFEAT.Visible = False
        Me.lbCellRepFEAT.Name = "lbCellRepFEAT"
        '
        'cmdCellReport
        '
        Me.cmdCellReport.Location = New System.Drawing.Point(8, 200)
        Me.cmdCellReport.Size = New System.Drawing.Size(180, 36)
        Me.cmdCellReport.TabIndex = 4
        Me.cmdCellReport.Text = "Create cell report"
        Me.cmdCellReport.UseVisualStyleBackColor = True
        Me.cmdCellReport.Name = "cmdCellReport"
        '
        'frmAnalyzeIM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.TabControl)
        Me.Name = "frmAnalyzeIM"
        Me.Text = "Analyze metadata"
        CType(Me.nudCFLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCFRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCFTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCFBottom, System.ComponentModel.ISupportInitialize).EndInit()
        '
        ' FOV view (tabFOV): image with cells, ROIs and marks; ROI and marker controls
        '
        Me.picFOV = New System.Windows.Forms.PictureBox()
        Me.pnlFOVLeft = New System.Windows.Forms.Panel()
        Me.lblFOVPick = New System.Windows.Forms.Label()
        Me.cboFOV = New System.Windows.Forms.ComboBox()
        Me.lblFOVChn = New System.Windows.Forms.Label()
        Me.cboFOVChn = New System.Windows.Forms.ComboBox()
        Me.optDrawROI = New System.Windows.Forms.RadioButton()
        Me.optPlaceMark = New System.Windows.Forms.RadioButton()
        Me.cmdCloseROI = New System.Windows.Forms.Button()
        Me.cmdDiscardPoints = New System.Windows.Forms.Button()
        Me.lblROIs = New System.Windows.Forms.Label()
        Me.lbROI = New System.Windows.Forms.ListBox()
        Me.cmdDeleteROI = New System.Windows.Forms.Button()
        Me.lblMarkers = New System.Windows.Forms.Label()
        Me.cboMarkerShape = New System.Windows.Forms.ComboBox()
        Me.cmdAddMarker = New System.Windows.Forms.Button()
        Me.lbMarker = New System.Windows.Forms.ListBox()
        Me.lblFOVStatus = New System.Windows.Forms.Label()
        Me.pnlROIReport = New System.Windows.Forms.Panel()
        Me.cmdROIReport = New System.Windows.Forms.Button()
        Me.lblROIReport = New System.Windows.Forms.Label()
        '
        'picFOV
        '
        Me.picFOV.BackColor = System.Drawing.Color.Black
        Me.picFOV.Cursor = System.Windows.Forms.Cursors.Cross
        Me.picFOV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picFOV.Name = "picFOV"
        Me.picFOV.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picFOV.TabStop = False
        '
        'pnlFOVLeft
        '
        Me.pnlFOVLeft.AutoScroll = True
        Me.pnlFOVLeft.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblFOVPick, Me.cboFOV, Me.lblFOVChn, Me.cboFOVChn, Me.optDrawROI, Me.optPlaceMark, Me.cmdCloseROI, Me.cmdDiscardPoints, Me.lblROIs, Me.lbROI, Me.cmdDeleteROI, Me.lblMarkers, Me.cboMarkerShape, Me.cmdAddMarker, Me.lbMarker, Me.lblFOVStatus})
        Me.pnlFOVLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlFOVLeft.Name = "pnlFOVLeft"
        Me.pnlFOVLeft.Size = New System.Drawing.Size(240, 500)
        '
        'lblFOVPick
        '
        Me.lblFOVPick.AutoSize = True
        Me.lblFOVPick.Location = New System.Drawing.Point(6, 6)
        Me.lblFOVPick.Name = "lblFOVPick"
        Me.lblFOVPick.Text = "FOV (sample, FOV: name):"
        '
        'cboFOV
        '
        Me.cboFOV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFOV.Location = New System.Drawing.Point(6, 22)
        Me.cboFOV.Name = "cboFOV"
        Me.cboFOV.Size = New System.Drawing.Size(226, 21)
        '
        'lblFOVChn
        '
        Me.lblFOVChn.AutoSize = True
        Me.lblFOVChn.Location = New System.Drawing.Point(6, 50)
        Me.lblFOVChn.Name = "lblFOVChn"
        Me.lblFOVChn.Text = "Channel (image and cells):"
        '
        'cboFOVChn
        '
        Me.cboFOVChn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFOVChn.Location = New System.Drawing.Point(6, 66)
        Me.cboFOVChn.Name = "cboFOVChn"
        Me.cboFOVChn.Size = New System.Drawing.Size(226, 21)
        '
        'optDrawROI
        '
        Me.optDrawROI.Checked = True
        Me.optDrawROI.Location = New System.Drawing.Point(6, 96)
        Me.optDrawROI.Name = "optDrawROI"
        Me.optDrawROI.Size = New System.Drawing.Size(226, 20)
        Me.optDrawROI.Text = "Clicks draw a ROI"
        '
        'optPlaceMark
        '
        Me.optPlaceMark.Location = New System.Drawing.Point(6, 118)
        Me.optPlaceMark.Name = "optPlaceMark"
        Me.optPlaceMark.Size = New System.Drawing.Size(226, 20)
        Me.optPlaceMark.Text = "Clicks place marks"
        '
        'cmdCloseROI
        '
        Me.cmdCloseROI.Location = New System.Drawing.Point(6, 144)
        Me.cmdCloseROI.Name = "cmdCloseROI"
        Me.cmdCloseROI.Size = New System.Drawing.Size(110, 24)
        Me.cmdCloseROI.Text = "Close ROI"
        '
        'cmdDiscardPoints
        '
        Me.cmdDiscardPoints.Location = New System.Drawing.Point(122, 144)
        Me.cmdDiscardPoints.Name = "cmdDiscardPoints"
        Me.cmdDiscardPoints.Size = New System.Drawing.Size(110, 24)
        Me.cmdDiscardPoints.Text = "Discard points"
        '
        'lblROIs
        '
        Me.lblROIs.AutoSize = True
        Me.lblROIs.Location = New System.Drawing.Point(6, 176)
        Me.lblROIs.Name = "lblROIs"
        Me.lblROIs.Text = "ROIs (all FOVs):"
        '
        'lbROI
        '
        Me.lbROI.Location = New System.Drawing.Point(6, 192)
        Me.lbROI.Name = "lbROI"
        Me.lbROI.Size = New System.Drawing.Size(226, 108)
        '
        'cmdDeleteROI
        '
        Me.cmdDeleteROI.Location = New System.Drawing.Point(6, 304)
        Me.cmdDeleteROI.Name = "cmdDeleteROI"
        Me.cmdDeleteROI.Size = New System.Drawing.Size(110, 24)
        Me.cmdDeleteROI.Text = "Delete ROI"
        '
        'lblMarkers
        '
        Me.lblMarkers.AutoSize = True
        Me.lblMarkers.Location = New System.Drawing.Point(6, 338)
        Me.lblMarkers.Name = "lblMarkers"
        Me.lblMarkers.Text = "Markers (shape of a new one):"
        '
        'cboMarkerShape
        '
        Me.cboMarkerShape.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMarkerShape.Items.AddRange(New Object() {"Square", "Circle", "Triangle"})
        Me.cboMarkerShape.Location = New System.Drawing.Point(6, 355)
        Me.cboMarkerShape.Name = "cboMarkerShape"
        Me.cboMarkerShape.Size = New System.Drawing.Size(110, 21)
        '
        'cmdAddMarker
        '
        Me.cmdAddMarker.Location = New System.Drawing.Point(122, 354)
        Me.cmdAddMarker.Name = "cmdAddMarker"
        Me.cmdAddMarker.Size = New System.Drawing.Size(110, 24)
        Me.cmdAddMarker.Text = "Add marker..."
        '
        'lbMarker
        '
        Me.lbMarker.Location = New System.Drawing.Point(6, 382)
        Me.lbMarker.Name = "lbMarker"
        Me.lbMarker.Size = New System.Drawing.Size(226, 82)
        '
        'lblFOVStatus
        '
        Me.lblFOVStatus.Location = New System.Drawing.Point(6, 470)
        Me.lblFOVStatus.Name = "lblFOVStatus"
        Me.lblFOVStatus.Size = New System.Drawing.Size(226, 60)
        '
        'tabFOV
        '
        Me.tabFOV.Controls.Add(Me.picFOV)
        Me.tabFOV.Controls.Add(Me.pnlFOVLeft)
        '
        'pnlROIReport
        '
        Me.pnlROIReport.Controls.Add(Me.cmdROIReport)
        Me.pnlROIReport.Controls.Add(Me.lblROIReport)
        Me.pnlROIReport.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlROIReport.Name = "pnlROIReport"
        Me.pnlROIReport.Size = New System.Drawing.Size(184, 400)
        '
        'cmdROIReport
        '
        Me.cmdROIReport.Location = New System.Drawing.Point(8, 8)
        Me.cmdROIReport.Name = "cmdROIReport"
        Me.cmdROIReport.Size = New System.Drawing.Size(168, 28)
        Me.cmdROIReport.Text = "Create ROI report"
        '
        'lblROIReport
        '
        Me.lblROIReport.Location = New System.Drawing.Point(8, 44)
        Me.lblROIReport.Name = "lblROIReport"
        Me.lblROIReport.Size = New System.Drawing.Size(168, 120)
        Me.lblROIReport.Text = "One row per ROI that is not deleted, on a selected FOV of a selected sample: the cells of each channel and the marks inside it. The options marks and ET of the sample report tab apply."
        '
        'tabROIReport
        '
        Me.tabROIReport.AutoScroll = True
        Me.tabROIReport.Controls.Add(Me.pnlROIReport)
        Me.TabControl.ResumeLayout(False)
        Me.tabDefinitions.ResumeLayout(False)
        Me.tabDefinitions.PerformLayout()
        Me.tabFOV.ResumeLayout(False)
        Me.tabSMPReport.ResumeLayout(False)
        Me.tabROIReport.ResumeLayout(False)
        Me.tabCellReport.ResumeLayout(False)
        Me.tabCellReport.PerformLayout()
        Me.grpCF.ResumeLayout(False)
        Me.grpCF.PerformLayout()
        Me.pnlSMPOptions.ResumeLayout(False)
        Me.pnlSMPOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabDefinitions As System.Windows.Forms.TabPage
    Friend WithEvents tabFOV As System.Windows.Forms.TabPage
    Friend WithEvents tabSMPReport As System.Windows.Forms.TabPage
    Friend WithEvents tabROIReport As System.Windows.Forms.TabPage
    Friend WithEvents tabCellReport As System.Windows.Forms.TabPage
    Friend WithEvents lblCHN As System.Windows.Forms.Label
    Friend WithEvents lbCHN As System.Windows.Forms.ListBox
    Friend WithEvents lblDefSet As System.Windows.Forms.Label
    Friend WithEvents txtDefSet As System.Windows.Forms.TextBox
    Friend WithEvents lblDefSubSet As System.Windows.Forms.Label
    Friend WithEvents txtDefSubSet As System.Windows.Forms.TextBox
    Friend WithEvents lblVariables As System.Windows.Forms.Label
    Friend WithEvents grpCF As System.Windows.Forms.GroupBox
    Friend WithEvents lblCFLeft As System.Windows.Forms.Label
    Friend WithEvents nudCFLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCFRight As System.Windows.Forms.Label
    Friend WithEvents nudCFRight As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCFTop As System.Windows.Forms.Label
    Friend WithEvents nudCFTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCFBottom As System.Windows.Forms.Label
    Friend WithEvents nudCFBottom As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents pnlSMPOptions As System.Windows.Forms.Panel
    Friend WithEvents chkFOVReport As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowMarks As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCF As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowET As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSMPReport As System.Windows.Forms.Button
    Friend WithEvents lblCellRepCHN As System.Windows.Forms.Label
    Friend WithEvents lbCellRepCHN As System.Windows.Forms.ListBox
    Friend WithEvents lblCellRepSet As System.Windows.Forms.Label
    Friend WithEvents lbCellRepSet As System.Windows.Forms.ListBox
    Friend WithEvents lblCellRepSMP As System.Windows.Forms.Label
    Friend WithEvents lbCellRepSMP As System.Windows.Forms.ListBox
    Friend WithEvents lbCellRepFEAT As System.Windows.Forms.ListBox
    Friend WithEvents cmdCellReport As System.Windows.Forms.Button
    Friend WithEvents picFOV As System.Windows.Forms.PictureBox
    Friend WithEvents pnlFOVLeft As System.Windows.Forms.Panel
    Friend WithEvents lblFOVPick As System.Windows.Forms.Label
    Friend WithEvents cboFOV As System.Windows.Forms.ComboBox
    Friend WithEvents lblFOVChn As System.Windows.Forms.Label
    Friend WithEvents cboFOVChn As System.Windows.Forms.ComboBox
    Friend WithEvents optDrawROI As System.Windows.Forms.RadioButton
    Friend WithEvents optPlaceMark As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCloseROI As System.Windows.Forms.Button
    Friend WithEvents cmdDiscardPoints As System.Windows.Forms.Button
    Friend WithEvents lblROIs As System.Windows.Forms.Label
    Friend WithEvents lbROI As System.Windows.Forms.ListBox
    Friend WithEvents cmdDeleteROI As System.Windows.Forms.Button
    Friend WithEvents lblMarkers As System.Windows.Forms.Label
    Friend WithEvents cboMarkerShape As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAddMarker As System.Windows.Forms.Button
    Friend WithEvents lbMarker As System.Windows.Forms.ListBox
    Friend WithEvents lblFOVStatus As System.Windows.Forms.Label
    Friend WithEvents cmdROIReport As System.Windows.Forms.Button
    Friend WithEvents pnlROIReport As System.Windows.Forms.Panel
    Friend WithEvents lblROIReport As System.Windows.Forms.Label
End Class
