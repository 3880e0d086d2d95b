<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStart
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStart))
        Me.cmdAnalyzeDirAndSort = New System.Windows.Forms.Button()
        Me.cmdLoadIM = New System.Windows.Forms.Button()
        Me.txtValidation = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BatchconvertSSFFCImagesToSSSFFFstrCHNstrSMPTImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.PB_Acmetool_logo = New System.Windows.Forms.PictureBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PB_Acmetool_logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnalyzeDirAndSort
        '
        Me.cmdAnalyzeDirAndSort.Image = CType(resources.GetObject("cmdAnalyzeDirAndSort.Image"), System.Drawing.Image)
        Me.cmdAnalyzeDirAndSort.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnalyzeDirAndSort.Location = New System.Drawing.Point(12, 504)
        Me.cmdAnalyzeDirAndSort.Name = "cmdAnalyzeDirAndSort"
        Me.cmdAnalyzeDirAndSort.Size = New System.Drawing.Size(191, 58)
        Me.cmdAnalyzeDirAndSort.TabIndex = 0
        Me.cmdAnalyzeDirAndSort.Text = "Analyze Directory " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and Create Metadata"
        Me.ToolTip.SetToolTip(Me.cmdAnalyzeDirAndSort, "These are the first steps, start here!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Check your image directory for consistency." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Sort out bad quality images." &
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Define channels for object (cell) detection. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Create the metadata file.")
        Me.cmdAnalyzeDirAndSort.UseVisualStyleBackColor = True
        '
        'cmdLoadIM
        '
        Me.cmdLoadIM.Image = CType(resources.GetObject("cmdLoadIM.Image"), System.Drawing.Image)
        Me.cmdLoadIM.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdLoadIM.Location = New System.Drawing.Point(232, 504)
        Me.cmdLoadIM.Name = "cmdLoadIM"
        Me.cmdLoadIM.Size = New System.Drawing.Size(191, 58)
        Me.cmdLoadIM.TabIndex = 2
        Me.cmdLoadIM.Text = "Load Metadata (*.IM3)"
        Me.ToolTip.SetToolTip(Me.cmdLoadIM, "This is the second step! " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(You need a metadata file and the corresponding image directory)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Define the properties o" &
        "f objects (cells) to count." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Create a reaport." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.cmdLoadIM.UseVisualStyleBackColor = True
        '
        'txtValidation
        '
        Me.txtValidation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtValidation.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValidation.Location = New System.Drawing.Point(12, 203)
        Me.txtValidation.Multiline = True
        Me.txtValidation.Name = "txtValidation"
        Me.txtValidation.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtValidation.Size = New System.Drawing.Size(411, 295)
        Me.txtValidation.TabIndex = 3
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(435, 24)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MenuToolStripMenuItem
        '
        Me.MenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem, Me.BatchconvertSSFFCImagesToSSSFFFstrCHNstrSMPTImagesToolStripMenuItem})
        Me.MenuToolStripMenuItem.Name = "MenuToolStripMenuItem"
        Me.MenuToolStripMenuItem.Size = New System.Drawing.Size(45, 20)
        Me.MenuToolStripMenuItem.Text = "Menu"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ExitToolStripMenuItem.Text = "exit"
        '
        'BatchconvertSSFFCImagesToSSSFFFstrCHNstrSMPTImagesToolStripMenuItem
        '
        Me.BatchconvertSSFFCImagesToSSSFFFstrCHNstrSMPTImagesToolStripMenuItem.Name = "BatchconvertSSFFCImagesToSSSFFFstrCHNstrSMPTImagesToolStripMenuItem"
        Me.BatchconvertSSFFCImagesToSSSFFFstrCHNstrSMPTImagesToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.BatchconvertSSFFCImagesToSSSFFFstrCHNstrSMPTImagesToolStripMenuItem.Text = "batch convert image filenames"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(12, 34)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(71, 13)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = "V.13.07.2014"
        '
        'PB_Acmetool_logo
        '
        Me.PB_Acmetool_logo.Image = My.Resources.Resources.AT3Logo64x64
        Me.PB_Acmetool_logo.InitialImage = My.Resources.Resources.AT3Logo64x64
        Me.PB_Acmetool_logo.Location = New System.Drawing.Point(353, 27)
        Me.PB_Acmetool_logo.Name = "PB_Acmetool_logo"
        Me.PB_Acmetool_logo.Size = New System.Drawing.Size(70, 71)
        Me.PB_Acmetool_logo.TabIndex = 6
        Me.PB_Acmetool_logo.TabStop = False
        '
        'frmStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 571)
        Me.Controls.Add(Me.PB_Acmetool_logo)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.txtValidation)
        Me.Controls.Add(Me.cmdLoadIM)
        Me.Controls.Add(Me.cmdAnalyzeDirAndSort)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmStart"
        Me.Text = "ACMEtool3 - www.labware.example - J. Doe - 2014"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PB_Acmetool_logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdAnalyzeDirAndSort As System.Windows.Forms.Button
    Friend WithEvents cmdLoadIM As System.Windows.Forms.Button
    Friend WithEvents txtValidation As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchconvertSSFFCImagesToSSSFFFstrCHNstrSMPTImagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents PB_Acmetool_logo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip

End Class
