<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateIM
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateIM))
        Me.lbIpCHNs = New System.Windows.Forms.ListBox()
        Me.cmdAddIPCHN = New System.Windows.Forms.Button()
        Me.grpCHN = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmdStartImageProcessing = New System.Windows.Forms.Button()
        Me.cmdRemoveIPCHN = New System.Windows.Forms.Button()
        Me.cmdProcessingParameter = New System.Windows.Forms.Button()
        Me.cmdAdditionalImages = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.lblMethodDescription = New System.Windows.Forms.Label()
        Me.GroupBoxPostprocessing = New System.Windows.Forms.GroupBox()
        Me.numClosingIt = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkOpen = New System.Windows.Forms.CheckBox()
        Me.chkDilate = New System.Windows.Forms.CheckBox()
        Me.chkClosing = New System.Windows.Forms.CheckBox()
        Me.numOpenIt = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.NumDilateIt = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.numRemoveRegionMaxToKeep = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkRemoveRegions = New System.Windows.Forms.CheckBox()
        Me.numRemoveRegionMinToKeep = New System.Windows.Forms.NumericUpDown()
        Me.chkFillHoles = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBoxSegmentation = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadColRGB = New System.Windows.Forms.RadioButton()
        Me.RadColB = New System.Windows.Forms.RadioButton()
        Me.RadColG = New System.Windows.Forms.RadioButton()
        Me.RadColR = New System.Windows.Forms.RadioButton()
        Me.cbUseBinaryImage = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbBinImg = New System.Windows.Forms.ListBox()
        Me.numFixedThresholdLevel = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.numDynamicThresholdOffset = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.numDynamicThresholdKernelSize = New System.Windows.Forms.NumericUpDown()
        Me.optDynamicThreshold = New System.Windows.Forms.RadioButton()
        Me.optFixedThreshold = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBoxPreprocessing = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.numLowpassKernelSize = New System.Windows.Forms.NumericUpDown()
        Me.chkInvert = New System.Windows.Forms.CheckBox()
        Me.numLowpassIterations = New System.Windows.Forms.NumericUpDown()
        Me.chkLowpass = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbColor = New System.Windows.Forms.PictureBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtIP_CHN_NAME = New System.Windows.Forms.TextBox()
        Me.lbRefImg = New System.Windows.Forms.ListBox()
        Me.lbAddImg = New System.Windows.Forms.ListBox()
        Me.lbMethod = New System.Windows.Forms.ListBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.tabDirectoryReport = New System.Windows.Forms.TabPage()
        Me.txtReport = New System.Windows.Forms.TextBox()
        Me.tabImageBrowser = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pbSort = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.tvSMPs = New System.Windows.Forms.TreeView()
        Me.lbCHNs = New System.Windows.Forms.ListBox()
        Me.tabMetadataCreation = New System.Windows.Forms.TabPage()
        Me.tabReport = New System.Windows.Forms.TabPage()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtRep = New System.Windows.Forms.TextBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExplodeTreeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinimizeTreeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllSamplesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeselectAllSamplesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectSamplesWithNamesContainingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeselectSamplesWithNamesContainingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllFOVsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeselectAllFOVsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AIQCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SortOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveSelectedSampleswithAllFOVsToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDeselectedSampleswithAllFOVsToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveSelectedFOVsToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDeselectedFOVsToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FitToWindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtStatus = New System.Windows.Forms.ToolStripTextBox()
        Me.ColorDlg = New System.Windows.Forms.ColorDialog()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpCHN.SuspendLayout()
        Me.GroupBoxPostprocessing.SuspendLayout()
        CType(Me.numClosingIt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numOpenIt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumDilateIt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRemoveRegionMaxToKeep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRemoveRegionMinToKeep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxSegmentation.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.numFixedThresholdLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDynamicThresholdOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDynamicThresholdKernelSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxPreprocessing.SuspendLayout()
        CType(Me.numLowpassKernelSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLowpassIterations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl.SuspendLayout()
        Me.tabDirectoryReport.SuspendLayout()
        Me.tabImageBrowser.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pbSort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tabMetadataCreation.SuspendLayout()
        Me.tabReport.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbIpCHNs
        '
        Me.lbIpCHNs.FormattingEnabled = True
        Me.lbIpCHNs.Location = New System.Drawing.Point(671, 43)
        Me.lbIpCHNs.Name = "lbIpCHNs"
        Me.lbIpCHNs.Size = New System.Drawing.Size(158, 121)
        Me.lbIpCHNs.TabIndex = 0
        '
        'cmdAddIPCHN
        '
        Me.cmdAddIPCHN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddIPCHN.Location = New System.Drawing.Point(558, 82)
        Me.cmdAddIPCHN.Name = "cmdAddIPCHN"
        Me.cmdAddIPCHN.Size = New System.Drawing.Size(65, 29)
        Me.cmdAddIPCHN.TabIndex = 1
        Me.cmdAddIPCHN.Text = "Add"
        Me.cmdAddIPCHN.UseVisualStyleBackColor = True
        '
        'grpCHN
        '
        Me.grpCHN.Controls.Add(Me.Label4)
        Me.grpCHN.Controls.Add(Me.Label18)
        Me.grpCHN.Controls.Add(Me.cmdStartImageProcessing)
        Me.grpCHN.Controls.Add(Me.cmdRemoveIPCHN)
        Me.grpCHN.Controls.Add(Me.cmdProcessingParameter)
        Me.grpCHN.Controls.Add(Me.cmdAdditionalImages)
        Me.grpCHN.Controls.Add(Me.cmdUpdate)
        Me.grpCHN.Controls.Add(Me.cmdAddIPCHN)
        Me.grpCHN.Controls.Add(Me.lbIpCHNs)
        Me.grpCHN.Controls.Add(Me.lblMethodDescription)
        Me.grpCHN.Controls.Add(Me.GroupBoxPostprocessing)
        Me.grpCHN.Controls.Add(Me.GroupBoxSegmentation)
        Me.grpCHN.Controls.Add(Me.GroupBoxPreprocessing)
        Me.grpCHN.Controls.Add(Me.Label2)
        Me.grpCHN.Controls.Add(Me.Label1)
        Me.grpCHN.Controls.Add(Me.pbColor)
        Me.grpCHN.Controls.Add(Me.lblName)
        Me.grpCHN.Controls.Add(Me.txtIP_CHN_NAME)
        Me.grpCHN.Controls.Add(Me.lbRefImg)
        Me.grpCHN.Controls.Add(Me.lbAddImg)
        Me.grpCHN.Controls.Add(Me.lbMethod)
        Me.grpCHN.Controls.Add(Me.PictureBox1)
        Me.grpCHN.Location = New System.Drawing.Point(6, 6)
        Me.grpCHN.Name = "grpCHN"
        Me.grpCHN.Size = New System.Drawing.Size(1009, 716)
        Me.grpCHN.TabIndex = 2
        Me.grpCHN.TabStop = False
        Me.grpCHN.Text = "Channel ..."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(668, 296)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(167, 221)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(668, 27)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 13)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "Channel List"
        '
        'cmdStartImageProcessing
        '
        Me.cmdStartImageProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStartImageProcessing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStartImageProcessing.Location = New System.Drawing.Point(671, 198)
        Me.cmdStartImageProcessing.Name = "cmdStartImageProcessing"
        Me.cmdStartImageProcessing.Size = New System.Drawing.Size(158, 39)
        Me.cmdStartImageProcessing.TabIndex = 7
        Me.cmdStartImageProcessing.Text = "Start image processing!"
        Me.cmdStartImageProcessing.UseVisualStyleBackColor = True
        '
        'cmdRemoveIPCHN
        '
        Me.cmdRemoveIPCHN.Location = New System.Drawing.Point(764, 168)
        Me.cmdRemoveIPCHN.Name = "cmdRemoveIPCHN"
        Me.cmdRemoveIPCHN.Size = New System.Drawing.Size(65, 21)
        Me.cmdRemoveIPCHN.TabIndex = 4
        Me.cmdRemoveIPCHN.Text = "Remove"
        Me.cmdRemoveIPCHN.UseVisualStyleBackColor = True
        '
        'cmdProcessingParameter
        '
        Me.cmdProcessingParameter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdProcessingParameter.Location = New System.Drawing.Point(169, 147)
        Me.cmdProcessingParameter.Name = "cmdProcessingParameter"
        Me.cmdProcessingParameter.Size = New System.Drawing.Size(154, 20)
        Me.cmdProcessingParameter.TabIndex = 17
        Me.cmdProcessingParameter.Text = ">> Corresponding Parameter"
        Me.cmdProcessingParameter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdProcessingParameter.UseVisualStyleBackColor = True
        '
        'cmdAdditionalImages
        '
        Me.cmdAdditionalImages.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAdditionalImages.Location = New System.Drawing.Point(9, 147)
        Me.cmdAdditionalImages.Name = "cmdAdditionalImages"
        Me.cmdAdditionalImages.Size = New System.Drawing.Size(154, 20)
        Me.cmdAdditionalImages.TabIndex = 16
        Me.cmdAdditionalImages.Text = "Additional Images (?) "
        Me.cmdAdditionalImages.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdditionalImages.UseVisualStyleBackColor = True
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(671, 168)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(65, 21)
        Me.cmdUpdate.TabIndex = 5
        Me.cmdUpdate.Text = "Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'lblMethodDescription
        '
        Me.lblMethodDescription.AutoSize = True
        Me.lblMethodDescription.Location = New System.Drawing.Point(169, 179)
        Me.lblMethodDescription.Name = "lblMethodDescription"
        Me.lblMethodDescription.Size = New System.Drawing.Size(35, 13)
        Me.lblMethodDescription.TabIndex = 15
        Me.lblMethodDescription.Text = "*******"
        Me.lblMethodDescription.Visible = False
        '
        'GroupBoxPostprocessing
        '
        Me.GroupBoxPostprocessing.Controls.Add(Me.numClosingIt)
        Me.GroupBoxPostprocessing.Controls.Add(Me.Label14)
        Me.GroupBoxPostprocessing.Controls.Add(Me.chkOpen)
        Me.GroupBoxPostprocessing.Controls.Add(Me.chkDilate)
        Me.GroupBoxPostprocessing.Controls.Add(Me.chkClosing)
        Me.GroupBoxPostprocessing.Controls.Add(Me.numOpenIt)
        Me.GroupBoxPostprocessing.Controls.Add(Me.Label13)
        Me.GroupBoxPostprocessing.Controls.Add(Me.NumDilateIt)
        Me.GroupBoxPostprocessing.Controls.Add(Me.Label12)
        Me.GroupBoxPostprocessing.Controls.Add(Me.numRemoveRegionMaxToKeep)
        Me.GroupBoxPostprocessing.Controls.Add(Me.Label11)
        Me.GroupBoxPostprocessing.Controls.Add(Me.chkRemoveRegions)
        Me.GroupBoxPostprocessing.Controls.Add(Me.numRemoveRegionMinToKeep)
        Me.GroupBoxPostprocessing.Controls.Add(Me.chkFillHoles)
        Me.GroupBoxPostprocessing.Controls.Add(Me.Label16)
        Me.GroupBoxPostprocessing.Controls.Add(Me.Label17)
        Me.GroupBoxPostprocessing.Location = New System.Drawing.Point(169, 577)
        Me.GroupBoxPostprocessing.Name = "GroupBoxPostprocessing"
        Me.GroupBoxPostprocessing.Size = New System.Drawing.Size(428, 115)
        Me.GroupBoxPostprocessing.TabIndex = 14
        Me.GroupBoxPostprocessing.TabStop = False
        Me.GroupBoxPostprocessing.Text = "Postprocessing"
        Me.GroupBoxPostprocessing.Visible = False
        '
        'numClosingIt
        '
        Me.numClosingIt.Location = New System.Drawing.Point(389, 55)
        Me.numClosingIt.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numClosingIt.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numClosingIt.Name = "numClosingIt"
        Me.numClosingIt.Size = New System.Drawing.Size(54, 20)
        Me.numClosingIt.TabIndex = 16
        Me.numClosingIt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numClosingIt.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(333, 58)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(50, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Iterations"
        Me.Label14.Visible = False
        '
        'chkOpen
        '
        Me.chkOpen.AutoSize = True
        Me.chkOpen.Location = New System.Drawing.Point(275, 94)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Size = New System.Drawing.Size(52, 17)
        Me.chkOpen.TabIndex = 14
        Me.chkOpen.Text = "Open"
        Me.chkOpen.UseVisualStyleBackColor = True
        Me.chkOpen.Visible = False
        '
        'chkDilate
        '
        Me.chkDilate.AutoSize = True
        Me.chkDilate.Location = New System.Drawing.Point(26, 73)
        Me.chkDilate.Name = "chkDilate"
        Me.chkDilate.Size = New System.Drawing.Size(53, 17)
        Me.chkDilate.TabIndex = 13
        Me.chkDilate.Text = "Dilate"
        Me.ToolTip.SetToolTip(Me.chkDilate, "A Dilate filter increases bright areas in an image.")
        Me.chkDilate.UseVisualStyleBackColor = True
        '
        'chkClosing
        '
        Me.chkClosing.AutoSize = True
        Me.chkClosing.Location = New System.Drawing.Point(275, 56)
        Me.chkClosing.Name = "chkClosing"
        Me.chkClosing.Size = New System.Drawing.Size(60, 17)
        Me.chkClosing.TabIndex = 12
        Me.chkClosing.Text = "Closing"
        Me.chkClosing.UseVisualStyleBackColor = True
        Me.chkClosing.Visible = False
        '
        'numOpenIt
        '
        Me.numOpenIt.Location = New System.Drawing.Point(389, 89)
        Me.numOpenIt.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numOpenIt.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numOpenIt.Name = "numOpenIt"
        Me.numOpenIt.Size = New System.Drawing.Size(54, 20)
        Me.numOpenIt.TabIndex = 11
        Me.numOpenIt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numOpenIt.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(333, 95)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Iterations"
        Me.Label13.Visible = False
        '
        'NumDilateIt
        '
        Me.NumDilateIt.Location = New System.Drawing.Point(221, 72)
        Me.NumDilateIt.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumDilateIt.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumDilateIt.Name = "NumDilateIt"
        Me.NumDilateIt.Size = New System.Drawing.Size(54, 20)
        Me.NumDilateIt.TabIndex = 9
        Me.NumDilateIt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(157, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Iterations"
        '
        'numRemoveRegionMaxToKeep
        '
        Me.numRemoveRegionMaxToKeep.Location = New System.Drawing.Point(360, 24)
        Me.numRemoveRegionMaxToKeep.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.numRemoveRegionMaxToKeep.Name = "numRemoveRegionMaxToKeep"
        Me.numRemoveRegionMaxToKeep.Size = New System.Drawing.Size(54, 20)
        Me.numRemoveRegionMaxToKeep.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(300, 28)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "larger than"
        '
        'chkRemoveRegions
        '
        Me.chkRemoveRegions.AutoSize = True
        Me.chkRemoveRegions.Location = New System.Drawing.Point(26, 27)
        Me.chkRemoveRegions.Name = "chkRemoveRegions"
        Me.chkRemoveRegions.Size = New System.Drawing.Size(103, 17)
        Me.chkRemoveRegions.TabIndex = 5
        Me.chkRemoveRegions.Text = "Remove regions"
        Me.ToolTip.SetToolTip(Me.chkRemoveRegions, resources.GetString("chkRemoveRegions.ToolTip"))
        Me.chkRemoveRegions.UseVisualStyleBackColor = True
        '
        'numRemoveRegionMinToKeep
        '
        Me.numRemoveRegionMinToKeep.Location = New System.Drawing.Point(221, 24)
        Me.numRemoveRegionMinToKeep.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numRemoveRegionMinToKeep.Name = "numRemoveRegionMinToKeep"
        Me.numRemoveRegionMinToKeep.Size = New System.Drawing.Size(54, 20)
        Me.numRemoveRegionMinToKeep.TabIndex = 4
        '
        'chkFillHoles
        '
        Me.chkFillHoles.AutoSize = True
        Me.chkFillHoles.Location = New System.Drawing.Point(26, 50)
        Me.chkFillHoles.Name = "chkFillHoles"
        Me.chkFillHoles.Size = New System.Drawing.Size(66, 17)
        Me.chkFillHoles.TabIndex = 3
        Me.chkFillHoles.Text = "Fill holes"
        Me.chkFillHoles.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(149, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 13)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "smaller than"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(60, 31)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(0, 13)
        Me.Label17.TabIndex = 0
        '
        'GroupBoxSegmentation
        '
        Me.GroupBoxSegmentation.Controls.Add(Me.GroupBox1)
        Me.GroupBoxSegmentation.Controls.Add(Me.numFixedThresholdLevel)
        Me.GroupBoxSegmentation.Controls.Add(Me.Label8)
        Me.GroupBoxSegmentation.Controls.Add(Me.numDynamicThresholdOffset)
        Me.GroupBoxSegmentation.Controls.Add(Me.Label7)
        Me.GroupBoxSegmentation.Controls.Add(Me.Label9)
        Me.GroupBoxSegmentation.Controls.Add(Me.numDynamicThresholdKernelSize)
        Me.GroupBoxSegmentation.Controls.Add(Me.optDynamicThreshold)
        Me.GroupBoxSegmentation.Controls.Add(Me.optFixedThreshold)
        Me.GroupBoxSegmentation.Controls.Add(Me.Label10)
        Me.GroupBoxSegmentation.Location = New System.Drawing.Point(169, 296)
        Me.GroupBoxSegmentation.Name = "GroupBoxSegmentation"
        Me.GroupBoxSegmentation.Size = New System.Drawing.Size(428, 275)
        Me.GroupBoxSegmentation.TabIndex = 13
        Me.GroupBoxSegmentation.TabStop = False
        Me.GroupBoxSegmentation.Text = "Segmentation - Cell detection - Binary regions"
        Me.GroupBoxSegmentation.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadColRGB)
        Me.GroupBox1.Controls.Add(Me.RadColB)
        Me.GroupBox1.Controls.Add(Me.RadColG)
        Me.GroupBox1.Controls.Add(Me.RadColR)
        Me.GroupBox1.Controls.Add(Me.cbUseBinaryImage)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lbBinImg)
        Me.GroupBox1.Location = New System.Drawing.Point(26, 91)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(388, 170)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Color Information for Object Detection"
        '
        'RadColRGB
        '
        Me.RadColRGB.AutoSize = True
        Me.RadColRGB.Location = New System.Drawing.Point(133, 19)
        Me.RadColRGB.Name = "RadColRGB"
        Me.RadColRGB.Size = New System.Drawing.Size(48, 17)
        Me.RadColRGB.TabIndex = 4
        Me.RadColRGB.TabStop = True
        Me.RadColRGB.Text = "RGB"
        Me.RadColRGB.UseVisualStyleBackColor = True
        '
        'RadColB
        '
        Me.RadColB.AutoSize = True
        Me.RadColB.Location = New System.Drawing.Point(96, 19)
        Me.RadColB.Name = "RadColB"
        Me.RadColB.Size = New System.Drawing.Size(32, 17)
        Me.RadColB.TabIndex = 3
        Me.RadColB.TabStop = True
        Me.RadColB.Text = "B"
        Me.RadColB.UseVisualStyleBackColor = True
        '
        'RadColG
        '
        Me.RadColG.AutoSize = True
        Me.RadColG.Location = New System.Drawing.Point(57, 19)
        Me.RadColG.Name = "RadColG"
        Me.RadColG.Size = New System.Drawing.Size(33, 17)
        Me.RadColG.TabIndex = 2
        Me.RadColG.TabStop = True
        Me.RadColG.Text = "G"
        Me.RadColG.UseVisualStyleBackColor = True
        '
        'RadColR
        '
        Me.RadColR.AutoSize = True
        Me.RadColR.Checked = True
        Me.RadColR.Location = New System.Drawing.Point(18, 19)
        Me.RadColR.Name = "RadColR"
        Me.RadColR.Size = New System.Drawing.Size(33, 17)
        Me.RadColR.TabIndex = 1
        Me.RadColR.TabStop = True
        Me.RadColR.Text = "R"
        Me.RadColR.UseVisualStyleBackColor = True
        '
        'cbUseBinaryImage
        '
        Me.cbUseBinaryImage.AutoSize = True
        Me.cbUseBinaryImage.Location = New System.Drawing.Point(18, 42)
        Me.cbUseBinaryImage.Name = "cbUseBinaryImage"
        Me.cbUseBinaryImage.Size = New System.Drawing.Size(168, 30)
        Me.cbUseBinaryImage.TabIndex = 0
        Me.cbUseBinaryImage.Text = "Use binary image w/o object " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "detection instead of ref. i" & _
    "mage"
        Me.cbUseBinaryImage.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(200, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Binary Image (?)"
        '
        'lbBinImg
        '
        Me.lbBinImg.FormattingEnabled = True
        Me.lbBinImg.Location = New System.Drawing.Point(203, 60)
        Me.lbBinImg.Name = "lbBinImg"
        Me.lbBinImg.Size = New System.Drawing.Size(154, 95)
        Me.lbBinImg.TabIndex = 1
        '
        'numFixedThresholdLevel
        '
        Me.numFixedThresholdLevel.Location = New System.Drawing.Point(229, 24)
        Me.numFixedThresholdLevel.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.numFixedThresholdLevel.Name = "numFixedThresholdLevel"
        Me.numFixedThresholdLevel.Size = New System.Drawing.Size(54, 20)
        Me.numFixedThresholdLevel.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(157, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Min. intensity"
        '
        'numDynamicThresholdOffset
        '
        Me.numDynamicThresholdOffset.Location = New System.Drawing.Point(360, 44)
        Me.numDynamicThresholdOffset.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numDynamicThresholdOffset.Name = "numDynamicThresholdOffset"
        Me.numDynamicThresholdOffset.Size = New System.Drawing.Size(54, 20)
        Me.numDynamicThresholdOffset.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(300, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Offset"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(157, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Kernel Size"
        '
        'numDynamicThresholdKernelSize
        '
        Me.numDynamicThresholdKernelSize.Location = New System.Drawing.Point(229, 47)
        Me.numDynamicThresholdKernelSize.Maximum = New Decimal(New Integer() {121, 0, 0, 0})
        Me.numDynamicThresholdKernelSize.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numDynamicThresholdKernelSize.Name = "numDynamicThresholdKernelSize"
        Me.numDynamicThresholdKernelSize.Size = New System.Drawing.Size(54, 20)
        Me.numDynamicThresholdKernelSize.TabIndex = 4
        Me.numDynamicThresholdKernelSize.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'optDynamicThreshold
        '
        Me.optDynamicThreshold.AutoSize = True
        Me.optDynamicThreshold.Checked = True
        Me.optDynamicThreshold.Location = New System.Drawing.Point(26, 47)
        Me.optDynamicThreshold.Name = "optDynamicThreshold"
        Me.optDynamicThreshold.Size = New System.Drawing.Size(112, 17)
        Me.optDynamicThreshold.TabIndex = 6
        Me.optDynamicThreshold.TabStop = True
        Me.optDynamicThreshold.Text = "Dynamic threshold"
        Me.ToolTip.SetToolTip(Me.optDynamicThreshold, resources.GetString("optDynamicThreshold.ToolTip"))
        Me.optDynamicThreshold.UseVisualStyleBackColor = True
        '
        'optFixedThreshold
        '
        Me.optFixedThreshold.AutoSize = True
        Me.optFixedThreshold.Location = New System.Drawing.Point(26, 24)
        Me.optFixedThreshold.Name = "optFixedThreshold"
        Me.optFixedThreshold.Size = New System.Drawing.Size(96, 17)
        Me.optFixedThreshold.TabIndex = 5
        Me.optFixedThreshold.Text = "Fixed threshold"
        Me.ToolTip.SetToolTip(Me.optFixedThreshold, "A pixel intensity below the threshold will be considerd as background a pixel abov" & _
        "e the threshold as signal (cell).")
        Me.optFixedThreshold.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(60, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 13)
        Me.Label10.TabIndex = 0
        '
        'GroupBoxPreprocessing
        '
        Me.GroupBoxPreprocessing.Controls.Add(Me.Label15)
        Me.GroupBoxPreprocessing.Controls.Add(Me.numLowpassKernelSize)
        Me.GroupBoxPreprocessing.Controls.Add(Me.chkInvert)
        Me.GroupBoxPreprocessing.Controls.Add(Me.numLowpassIterations)
        Me.GroupBoxPreprocessing.Controls.Add(Me.chkLowpass)
        Me.GroupBoxPreprocessing.Controls.Add(Me.Label5)
        Me.GroupBoxPreprocessing.Controls.Add(Me.Label6)
        Me.GroupBoxPreprocessing.Location = New System.Drawing.Point(169, 211)
        Me.GroupBoxPreprocessing.Name = "GroupBoxPreprocessing"
        Me.GroupBoxPreprocessing.Size = New System.Drawing.Size(428, 79)
        Me.GroupBoxPreprocessing.TabIndex = 12
        Me.GroupBoxPreprocessing.TabStop = False
        Me.GroupBoxPreprocessing.Text = "Preprocessing"
        Me.GroupBoxPreprocessing.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(160, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Kernel Size"
        '
        'numLowpassKernelSize
        '
        Me.numLowpassKernelSize.Location = New System.Drawing.Point(232, 41)
        Me.numLowpassKernelSize.Maximum = New Decimal(New Integer() {121, 0, 0, 0})
        Me.numLowpassKernelSize.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numLowpassKernelSize.Name = "numLowpassKernelSize"
        Me.numLowpassKernelSize.Size = New System.Drawing.Size(54, 20)
        Me.numLowpassKernelSize.TabIndex = 13
        Me.numLowpassKernelSize.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'chkInvert
        '
        Me.chkInvert.AutoSize = True
        Me.chkInvert.Location = New System.Drawing.Point(29, 21)
        Me.chkInvert.Name = "chkInvert"
        Me.chkInvert.Size = New System.Drawing.Size(84, 17)
        Me.chkInvert.TabIndex = 5
        Me.chkInvert.Text = "Invert image"
        Me.ToolTip.SetToolTip(Me.chkInvert, resources.GetString("chkInvert.ToolTip"))
        Me.chkInvert.UseVisualStyleBackColor = True
        '
        'numLowpassIterations
        '
        Me.numLowpassIterations.Location = New System.Drawing.Point(360, 41)
        Me.numLowpassIterations.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numLowpassIterations.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numLowpassIterations.Name = "numLowpassIterations"
        Me.numLowpassIterations.Size = New System.Drawing.Size(54, 20)
        Me.numLowpassIterations.TabIndex = 4
        Me.numLowpassIterations.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkLowpass
        '
        Me.chkLowpass.AutoSize = True
        Me.chkLowpass.Location = New System.Drawing.Point(29, 44)
        Me.chkLowpass.Name = "chkLowpass"
        Me.chkLowpass.Size = New System.Drawing.Size(90, 17)
        Me.chkLowpass.TabIndex = 3
        Me.chkLowpass.Text = "Lowpass filter"
        Me.ToolTip.SetToolTip(Me.chkLowpass, resources.GetString("chkLowpass.ToolTip"))
        Me.chkLowpass.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(303, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Iterations"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(60, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.Label6.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(166, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Image Processing Method"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Reference Image"
        '
        'pbColor
        '
        Me.pbColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbColor.Location = New System.Drawing.Point(519, 87)
        Me.pbColor.Name = "pbColor"
        Me.pbColor.Size = New System.Drawing.Size(23, 20)
        Me.pbColor.TabIndex = 6
        Me.pbColor.TabStop = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(370, 71)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(77, 13)
        Me.lblName.TabIndex = 5
        Me.lblName.Text = "Channel Name"
        '
        'txtIP_CHN_NAME
        '
        Me.txtIP_CHN_NAME.Location = New System.Drawing.Point(373, 87)
        Me.txtIP_CHN_NAME.Name = "txtIP_CHN_NAME"
        Me.txtIP_CHN_NAME.Size = New System.Drawing.Size(131, 20)
        Me.txtIP_CHN_NAME.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.txtIP_CHN_NAME, "By default the Image Processing Method will be suggested as Channel Name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Double-Click on the" & _
    " Reference Image to use the Refence Image name instead." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "NOTE:" & _
    " The given Channel Name must be unique! ")
        '
        'lbRefImg
        '
        Me.lbRefImg.FormattingEnabled = True
        Me.lbRefImg.Location = New System.Drawing.Point(9, 46)
        Me.lbRefImg.Name = "lbRefImg"
        Me.lbRefImg.Size = New System.Drawing.Size(154, 95)
        Me.lbRefImg.TabIndex = 3
        '
        'lbAddImg
        '
        Me.lbAddImg.FormattingEnabled = True
        Me.lbAddImg.Location = New System.Drawing.Point(9, 168)
        Me.lbAddImg.Name = "lbAddImg"
        Me.lbAddImg.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbAddImg.Size = New System.Drawing.Size(154, 95)
        Me.lbAddImg.TabIndex = 2
        Me.lbAddImg.Visible = False
        '
        'lbMethod
        '
        Me.lbMethod.FormattingEnabled = True
        Me.lbMethod.Location = New System.Drawing.Point(169, 46)
        Me.lbMethod.Name = "lbMethod"
        Me.lbMethod.Size = New System.Drawing.Size(154, 95)
        Me.lbMethod.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(328, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(337, 152)
        Me.PictureBox1.TabIndex = 20
        Me.PictureBox1.TabStop = False
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tabDirectoryReport)
        Me.TabControl.Controls.Add(Me.tabImageBrowser)
        Me.TabControl.Controls.Add(Me.tabMetadataCreation)
        Me.TabControl.Controls.Add(Me.tabReport)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Location = New System.Drawing.Point(0, 27)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(1029, 752)
        Me.TabControl.TabIndex = 3
        '
        'tabDirectoryReport
        '
        Me.tabDirectoryReport.Controls.Add(Me.txtReport)
        Me.tabDirectoryReport.Location = New System.Drawing.Point(4, 22)
        Me.tabDirectoryReport.Name = "tabDirectoryReport"
        Me.tabDirectoryReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDirectoryReport.Size = New System.Drawing.Size(1021, 726)
        Me.tabDirectoryReport.TabIndex = 2
        Me.tabDirectoryReport.Text = "A.) Directory Report"
        Me.tabDirectoryReport.UseVisualStyleBackColor = True
        '
        'txtReport
        '
        Me.txtReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtReport.Location = New System.Drawing.Point(3, 3)
        Me.txtReport.Multiline = True
        Me.txtReport.Name = "txtReport"
        Me.txtReport.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtReport.Size = New System.Drawing.Size(1015, 720)
        Me.txtReport.TabIndex = 0
        Me.txtReport.Text = "Report"
        '
        'tabImageBrowser
        '
        Me.tabImageBrowser.Controls.Add(Me.TableLayoutPanel1)
        Me.tabImageBrowser.Location = New System.Drawing.Point(4, 22)
        Me.tabImageBrowser.Name = "tabImageBrowser"
        Me.tabImageBrowser.Padding = New System.Windows.Forms.Padding(3)
        Me.tabImageBrowser.Size = New System.Drawing.Size(1021, 726)
        Me.tabImageBrowser.TabIndex = 0
        Me.tabImageBrowser.Text = "B.) Image Browser, Quality Control, Sample/FOV Selection"
        Me.tabImageBrowser.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pbSort, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1015, 720)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'pbSort
        '
        Me.pbSort.Location = New System.Drawing.Point(253, 3)
        Me.pbSort.Name = "pbSort"
        Me.pbSort.Size = New System.Drawing.Size(728, 630)
        Me.pbSort.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbSort.TabIndex = 6
        Me.pbSort.TabStop = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.tvSMPs, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lbCHNs, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(244, 714)
        Me.TableLayoutPanel2.TabIndex = 7
        '
        'tvSMPs
        '
        Me.tvSMPs.CheckBoxes = True
        Me.tvSMPs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSMPs.Location = New System.Drawing.Point(3, 153)
        Me.tvSMPs.Name = "tvSMPs"
        Me.tvSMPs.Size = New System.Drawing.Size(238, 558)
        Me.tvSMPs.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.tvSMPs, resources.GetString("tvSMPs.ToolTip"))
        '
        'lbCHNs
        '
        Me.lbCHNs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbCHNs.FormattingEnabled = True
        Me.lbCHNs.Location = New System.Drawing.Point(3, 3)
        Me.lbCHNs.Name = "lbCHNs"
        Me.lbCHNs.Size = New System.Drawing.Size(238, 144)
        Me.lbCHNs.TabIndex = 0
        Me.ToolTip.SetToolTip(Me.lbCHNs, "Channel list " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[shortcu" & _
    "t keys]:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For direct channel selection use [1],[2],[3], ..., [9] " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or press [c] to s" & _
    "wap between channel list and tree view list and select via arrow keys.")
        '
        'tabMetadataCreation
        '
        Me.tabMetadataCreation.Controls.Add(Me.grpCHN)
        Me.tabMetadataCreation.Location = New System.Drawing.Point(4, 22)
        Me.tabMetadataCreation.Name = "tabMetadataCreation"
        Me.tabMetadataCreation.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMetadataCreation.Size = New System.Drawing.Size(1021, 726)
        Me.tabMetadataCreation.TabIndex = 1
        Me.tabMetadataCreation.Text = "C.) Image Processing and Metafile Creation of Selection"
        Me.tabMetadataCreation.UseVisualStyleBackColor = True
        '
        'tabReport
        '
        Me.tabReport.Controls.Add(Me.cmdCancel)
        Me.tabReport.Controls.Add(Me.txtRep)
        Me.tabReport.Controls.Add(Me.ProgressBar)
        Me.tabReport.Controls.Add(Me.lblStatus)
        Me.tabReport.Location = New System.Drawing.Point(4, 22)
        Me.tabReport.Name = "tabReport"
        Me.tabReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tabReport.Size = New System.Drawing.Size(1021, 728)
        Me.tabReport.TabIndex = 3
        Me.tabReport.Text = "Status Report"
        Me.tabReport.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(514, 14)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(120, 38)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtRep
        '
        Me.txtRep.Location = New System.Drawing.Point(6, 59)
        Me.txtRep.Multiline = True
        Me.txtRep.Name = "txtRep"
        Me.txtRep.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtRep.Size = New System.Drawing.Size(992, 493)
        Me.txtRep.TabIndex = 2
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(6, 30)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(379, 23)
        Me.ProgressBar.Step = 1
        Me.ProgressBar.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(6, 14)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(37, 13)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Status"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem, Me.AIQCToolStripMenuItem, Me.SortOutToolStripMenuItem, Me.DisplayToolStripMenuItem, Me.txtStatus})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1029, 27)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExplodeTreeToolStripMenuItem, Me.MinimizeTreeToolStripMenuItem, Me.ToolStripSeparator1, Me.SelectAllSamplesToolStripMenuItem, Me.DeselectAllSamplesToolStripMenuItem, Me.SelectSamplesWithNamesContainingToolStripMenuItem, Me.DeselectSamplesWithNamesContainingToolStripMenuItem, Me.SelectAllFOVsToolStripMenuItem, Me.DeselectAllFOVsToolStripMenuItem, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem1})
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(50, 23)
        Me.ExitToolStripMenuItem.Text = "Menu"
        '
        'ExplodeTreeToolStripMenuItem
        '
        Me.ExplodeTreeToolStripMenuItem.Name = "ExplodeTreeToolStripMenuItem"
        Me.ExplodeTreeToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ExplodeTreeToolStripMenuItem.Text = "Expand tree"
        '
        'MinimizeTreeToolStripMenuItem
        '
        Me.MinimizeTreeToolStripMenuItem.Name = "MinimizeTreeToolStripMenuItem"
        Me.MinimizeTreeToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.MinimizeTreeToolStripMenuItem.Text = "Minimize tree"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(297, 6)
        '
        'SelectAllSamplesToolStripMenuItem
        '
        Me.SelectAllSamplesToolStripMenuItem.Name = "SelectAllSamplesToolStripMenuItem"
        Me.SelectAllSamplesToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.SelectAllSamplesToolStripMenuItem.Text = "Select all samples"
        '
        'DeselectAllSamplesToolStripMenuItem
        '
        Me.DeselectAllSamplesToolStripMenuItem.Name = "DeselectAllSamplesToolStripMenuItem"
        Me.DeselectAllSamplesToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.DeselectAllSamplesToolStripMenuItem.Text = "Deselect all samples"
        '
        'SelectSamplesWithNamesContainingToolStripMenuItem
        '
        Me.SelectSamplesWithNamesContainingToolStripMenuItem.Name = "SelectSamplesWithNamesContainingToolStripMenuItem"
        Me.SelectSamplesWithNamesContainingToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.SelectSamplesWithNamesContainingToolStripMenuItem.Text = "Select samples with names containing ..."
        '
        'DeselectSamplesWithNamesContainingToolStripMenuItem
        '
        Me.DeselectSamplesWithNamesContainingToolStripMenuItem.Name = "DeselectSamplesWithNamesContainingToolStripMenuItem"
        Me.DeselectSamplesWithNamesContainingToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.DeselectSamplesWithNamesContainingToolStripMenuItem.Text = "Deselect samples with names containing ..."
        '
        'SelectAllFOVsToolStripMenuItem
        '
        Me.SelectAllFOVsToolStripMenuItem.Name = "SelectAllFOVsToolStripMenuItem"
        Me.SelectAllFOVsToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.SelectAllFOVsToolStripMenuItem.Text = "Select all FOVs"
        '
        'DeselectAllFOVsToolStripMenuItem
        '
        Me.DeselectAllFOVsToolStripMenuItem.Name = "DeselectAllFOVsToolStripMenuItem"
        Me.DeselectAllFOVsToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.DeselectAllFOVsToolStripMenuItem.Text = "Deselect all FOVs"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(297, 6)
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(300, 22)
        Me.ExitToolStripMenuItem1.Text = "Exit"
        '
        'AIQCToolStripMenuItem
        '
        Me.AIQCToolStripMenuItem.Name = "AIQCToolStripMenuItem"
        Me.AIQCToolStripMenuItem.Size = New System.Drawing.Size(199, 23)
        Me.AIQCToolStripMenuItem.Text = "Automated Image Quality Control"
        '
        'SortOutToolStripMenuItem
        '
        Me.SortOutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveSelectedSampleswithAllFOVsToToolStripMenuItem, Me.MoveDeselectedSampleswithAllFOVsToToolStripMenuItem, Me.MoveSelectedFOVsToToolStripMenuItem, Me.MoveDeselectedFOVsToToolStripMenuItem})
        Me.SortOutToolStripMenuItem.Name = "SortOutToolStripMenuItem"
        Me.SortOutToolStripMenuItem.Size = New System.Drawing.Size(111, 23)
        Me.SortOutToolStripMenuItem.Text = "Move Image Files"
        '
        'MoveSelectedSampleswithAllFOVsToToolStripMenuItem
        '
        Me.MoveSelectedSampleswithAllFOVsToToolStripMenuItem.Name = "MoveSelectedSampleswithAllFOVsToToolStripMenuItem"
        Me.MoveSelectedSampleswithAllFOVsToToolStripMenuItem.Size = New System.Drawing.Size(314, 22)
        Me.MoveSelectedSampleswithAllFOVsToToolStripMenuItem.Text = "Move selected samples (with all FOVs) to ..."
        '
        'MoveDeselectedSampleswithAllFOVsToToolStripMenuItem
        '
        Me.MoveDeselectedSampleswithAllFOVsToToolStripMenuItem.Name = "MoveDeselectedSampleswithAllFOVsToToolStripMenuItem"
        Me.MoveDeselectedSampleswithAllFOVsToToolStripMenuItem.Size = New System.Drawing.Size(314, 22)
        Me.MoveDeselectedSampleswithAllFOVsToToolStripMenuItem.Text = "Move deselected samples (with all FOVs) to ..."
        '
        'MoveSelectedFOVsToToolStripMenuItem
        '
        Me.MoveSelectedFOVsToToolStripMenuItem.Name = "MoveSelectedFOVsToToolStripMenuItem"
        Me.MoveSelectedFOVsToToolStripMenuItem.Size = New System.Drawing.Size(314, 22)
        Me.MoveSelectedFOVsToToolStripMenuItem.Text = "Move selected FOVs to ..."
        '
        'MoveDeselectedFOVsToToolStripMenuItem
        '
        Me.MoveDeselectedFOVsToToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MoveDeselectedFOVsToToolStripMenuItem.Name = "MoveDeselectedFOVsToToolStripMenuItem"
        Me.MoveDeselectedFOVsToToolStripMenuItem.Size = New System.Drawing.Size(314, 22)
        Me.MoveDeselectedFOVsToToolStripMenuItem.Text = "Move deselected FOVs to ..."
        '
        'DisplayToolStripMenuItem
        '
        Me.DisplayToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FullSizeToolStripMenuItem, Me.FitToWindowsToolStripMenuItem})
        Me.DisplayToolStripMenuItem.Name = "DisplayToolStripMenuItem"
        Me.DisplayToolStripMenuItem.Size = New System.Drawing.Size(57, 23)
        Me.DisplayToolStripMenuItem.Text = "Display"
        '
        'FullSizeToolStripMenuItem
        '
        Me.FullSizeToolStripMenuItem.Name = "FullSizeToolStripMenuItem"
        Me.FullSizeToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.FullSizeToolStripMenuItem.Text = "Full size"
        '
        'FitToWindowsToolStripMenuItem
        '
        Me.FitToWindowsToolStripMenuItem.Name = "FitToWindowsToolStripMenuItem"
        Me.FitToWindowsToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.FitToWindowsToolStripMenuItem.Text = "Fit window"
        '
        'txtStatus
        '
        Me.txtStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(700, 23)
        Me.txtStatus.Tag = "Here"
        Me.txtStatus.Text = "status"
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.InitialDelay = 500
        Me.ToolTip.ReshowDelay = 100
        '
        'frmCreateIM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1029, 779)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCreateIM"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.grpCHN.ResumeLayout(False)
        Me.grpCHN.PerformLayout()
        Me.GroupBoxPostprocessing.ResumeLayout(False)
        Me.GroupBoxPostprocessing.PerformLayout()
        CType(Me.numClosingIt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numOpenIt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumDilateIt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRemoveRegionMaxToKeep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRemoveRegionMinToKeep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxSegmentation.ResumeLayout(False)
        Me.GroupBoxSegmentation.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numFixedThresholdLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDynamicThresholdOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDynamicThresholdKernelSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxPreprocessing.ResumeLayout(False)
        Me.GroupBoxPreprocessing.PerformLayout()
        CType(Me.numLowpassKernelSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLowpassIterations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl.ResumeLayout(False)
        Me.tabDirectoryReport.ResumeLayout(False)
        Me.tabDirectoryReport.PerformLayout()
        Me.tabImageBrowser.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.pbSort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.tabMetadataCreation.ResumeLayout(False)
        Me.tabReport.ResumeLayout(False)
        Me.tabReport.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbIpCHNs As System.Windows.Forms.ListBox
    Friend WithEvents cmdAddIPCHN As System.Windows.Forms.Button
    Friend WithEvents grpCHN As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabImageBrowser As System.Windows.Forms.TabPage
    Friend WithEvents tabMetadataCreation As System.Windows.Forms.TabPage
    Friend WithEvents tabDirectoryReport As System.Windows.Forms.TabPage
    Friend WithEvents txtReport As System.Windows.Forms.TextBox
    Friend WithEvents tvSMPs As System.Windows.Forms.TreeView
    Friend WithEvents lbCHNs As System.Windows.Forms.ListBox
    Friend WithEvents pbSort As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SortOutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FitToWindowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtStatus As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ExplodeTreeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinimizeTreeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveSelectedSampleswithAllFOVsToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveDeselectedSampleswithAllFOVsToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveSelectedFOVsToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveDeselectedFOVsToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllSamplesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeselectAllSamplesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllFOVsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeselectAllFOVsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectSamplesWithNamesContainingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeselectSamplesWithNamesContainingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdRemoveIPCHN As System.Windows.Forms.Button
    Friend WithEvents lbMethod As System.Windows.Forms.ListBox
    Friend WithEvents ColorDlg As System.Windows.Forms.ColorDialog
    Friend WithEvents lbRefImg As System.Windows.Forms.ListBox
    Friend WithEvents lbAddImg As System.Windows.Forms.ListBox
    Friend WithEvents lbBinImg As System.Windows.Forms.ListBox
    Friend WithEvents pbColor As System.Windows.Forms.PictureBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtIP_CHN_NAME As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents GroupBoxPostprocessing As System.Windows.Forms.GroupBox
    Friend WithEvents numClosingIt As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkOpen As System.Windows.Forms.CheckBox
    Friend WithEvents chkDilate As System.Windows.Forms.CheckBox
    Friend WithEvents chkClosing As System.Windows.Forms.CheckBox
    Friend WithEvents numOpenIt As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents NumDilateIt As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents numRemoveRegionMaxToKeep As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkRemoveRegions As System.Windows.Forms.CheckBox
    Friend WithEvents numRemoveRegionMinToKeep As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkFillHoles As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxSegmentation As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadColRGB As System.Windows.Forms.RadioButton
    Friend WithEvents RadColB As System.Windows.Forms.RadioButton
    Friend WithEvents RadColG As System.Windows.Forms.RadioButton
    Friend WithEvents RadColR As System.Windows.Forms.RadioButton
    Friend WithEvents cbUseBinaryImage As System.Windows.Forms.CheckBox
    Friend WithEvents numFixedThresholdLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents numDynamicThresholdOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents numDynamicThresholdKernelSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents optDynamicThreshold As System.Windows.Forms.RadioButton
    Friend WithEvents optFixedThreshold As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxPreprocessing As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents numLowpassKernelSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkInvert As System.Windows.Forms.CheckBox
    Friend WithEvents numLowpassIterations As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkLowpass As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tabReport As System.Windows.Forms.TabPage
    Friend WithEvents txtRep As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents cmdStartImageProcessing As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents AIQCToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents lblMethodDescription As Label
    Friend WithEvents cmdAdditionalImages As Button
    Friend WithEvents cmdProcessingParameter As Button
    Friend WithEvents Label18 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents cmdCancel As Button
    Friend WithEvents Label4 As Label
End Class
