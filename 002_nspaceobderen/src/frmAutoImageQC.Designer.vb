<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoImageQC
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
        Me.lblCHN = New System.Windows.Forms.Label()
        Me.cbCHN = New System.Windows.Forms.ComboBox()
        Me.cmdAnalyze = New System.Windows.Forms.Button()
        Me.lblHeadMeasure = New System.Windows.Forms.Label()
        Me.lblHeadRange = New System.Windows.Forms.Label()
        Me.lblHeadLo = New System.Windows.Forms.Label()
        Me.lblHeadUp = New System.Windows.Forms.Label()
        Me.lblCon = New System.Windows.Forms.Label()
        Me.lblConRange = New System.Windows.Forms.Label()
        Me.numConLo = New System.Windows.Forms.NumericUpDown()
        Me.numConUp = New System.Windows.Forms.NumericUpDown()
        Me.lblMGV = New System.Windows.Forms.Label()
        Me.lblMGVRange = New System.Windows.Forms.Label()
        Me.numMGVLo = New System.Windows.Forms.NumericUpDown()
        Me.numMGVUp = New System.Windows.Forms.NumericUpDown()
        Me.lblMGVmin = New System.Windows.Forms.Label()
        Me.lblMGVminRange = New System.Windows.Forms.Label()
        Me.numMGVminLo = New System.Windows.Forms.NumericUpDown()
        Me.numMGVminUp = New System.Windows.Forms.NumericUpDown()
        Me.lblMGVmax = New System.Windows.Forms.Label()
        Me.lblMGVmaxRange = New System.Windows.Forms.Label()
        Me.numMGVmaxLo = New System.Windows.Forms.NumericUpDown()
        Me.numMGVmaxUp = New System.Windows.Forms.NumericUpDown()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        CType(Me.numConLo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMGVLo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMGVUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMGVminLo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMGVminUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMGVmaxLo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMGVmaxUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCHN
        '
        Me.lblCHN.AutoSize = False
        Me.lblCHN.Location = New System.Drawing.Point(12, 15)
        Me.lblCHN.Name = "lblCHN"
        Me.lblCHN.Size = New System.Drawing.Size(95, 20)
        Me.lblCHN.TabIndex = 0
        Me.lblCHN.Text = "Image channel:"
        '
        'cbCHN
        '
        Me.cbCHN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCHN.FormattingEnabled = True
        Me.cbCHN.Location = New System.Drawing.Point(110, 12)
        Me.cbCHN.Name = "cbCHN"
        Me.cbCHN.Size = New System.Drawing.Size(180, 21)
        Me.cbCHN.TabIndex = 1
        '
        'cmdAnalyze
        '
        Me.cmdAnalyze.UseVisualStyleBackColor = True
        Me.cmdAnalyze.Location = New System.Drawing.Point(300, 10)
        Me.cmdAnalyze.Name = "cmdAnalyze"
        Me.cmdAnalyze.Size = New System.Drawing.Size(180, 25)
        Me.cmdAnalyze.TabIndex = 2
        Me.cmdAnalyze.Text = "Analyze channel"
        '
        'lblHeadMeasure
        '
        Me.lblHeadMeasure.AutoSize = False
        Me.lblHeadMeasure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblHeadMeasure.Location = New System.Drawing.Point(12, 52)
        Me.lblHeadMeasure.Name = "lblHeadMeasure"
        Me.lblHeadMeasure.Size = New System.Drawing.Size(150, 20)
        Me.lblHeadMeasure.TabIndex = 3
        Me.lblHeadMeasure.Text = "Measure"
        '
        'lblHeadRange
        '
        Me.lblHeadRange.AutoSize = False
        Me.lblHeadRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblHeadRange.Location = New System.Drawing.Point(165, 52)
        Me.lblHeadRange.Name = "lblHeadRange"
        Me.lblHeadRange.Size = New System.Drawing.Size(130, 20)
        Me.lblHeadRange.TabIndex = 4
        Me.lblHeadRange.Text = "Range over all FOVs"
        '
        'lblHeadLo
        '
        Me.lblHeadLo.AutoSize = False
        Me.lblHeadLo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblHeadLo.Location = New System.Drawing.Point(300, 52)
        Me.lblHeadLo.Name = "lblHeadLo"
        Me.lblHeadLo.Size = New System.Drawing.Size(85, 20)
        Me.lblHeadLo.TabIndex = 5
        Me.lblHeadLo.Text = "Lower bound"
        '
        'lblHeadUp
        '
        Me.lblHeadUp.AutoSize = False
        Me.lblHeadUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblHeadUp.Location = New System.Drawing.Point(395, 52)
        Me.lblHeadUp.Name = "lblHeadUp"
        Me.lblHeadUp.Size = New System.Drawing.Size(85, 20)
        Me.lblHeadUp.TabIndex = 6
        Me.lblHeadUp.Text = "Upper bound"
        '
        'lblCon
        '
        Me.lblCon.AutoSize = False
        Me.lblCon.Location = New System.Drawing.Point(12, 81)
        Me.lblCon.Name = "lblCon"
        Me.lblCon.Size = New System.Drawing.Size(150, 20)
        Me.lblCon.TabIndex = 7
        Me.lblCon.Text = "Contrast"
        '
        'lblConRange
        '
        Me.lblConRange.AutoSize = False
        Me.lblConRange.Location = New System.Drawing.Point(165, 81)
        Me.lblConRange.Name = "lblConRange"
        Me.lblConRange.Size = New System.Drawing.Size(130, 20)
        Me.lblConRange.TabIndex = 8
        Me.lblConRange.Text = "-"
        '
        'numConLo
        '
        Me.numConLo.DecimalPlaces = 1
        Me.numConLo.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numConLo.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numConLo.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numConLo.Location = New System.Drawing.Point(300, 78)
        Me.numConLo.Name = "numConLo"
        Me.numConLo.Size = New System.Drawing.Size(85, 20)
        Me.numConLo.TabIndex = 9
        '
        'numConUp
        '
        Me.numConUp.DecimalPlaces = 1
        Me.numConUp.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numConUp.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numConUp.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numConUp.Location = New System.Drawing.Point(395, 78)
        Me.numConUp.Name = "numConUp"
        Me.numConUp.Size = New System.Drawing.Size(85, 20)
        Me.numConUp.TabIndex = 10
        '
        'lblMGV
        '
        Me.lblMGV.AutoSize = False
        Me.lblMGV.Location = New System.Drawing.Point(12, 111)
        Me.lblMGV.Name = "lblMGV"
        Me.lblMGV.Size = New System.Drawing.Size(150, 20)
        Me.lblMGV.TabIndex = 11
        Me.lblMGV.Text = "MGV (mean grey value)"
        '
        'lblMGVRange
        '
        Me.lblMGVRange.AutoSize = False
        Me.lblMGVRange.Location = New System.Drawing.Point(165, 111)
        Me.lblMGVRange.Name = "lblMGVRange"
        Me.lblMGVRange.Size = New System.Drawing.Size(130, 20)
        Me.lblMGVRange.TabIndex = 12
        Me.lblMGVRange.Text = "-"
        '
        'numMGVLo
        '
        Me.numMGVLo.DecimalPlaces = 1
        Me.numMGVLo.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numMGVLo.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVLo.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVLo.Location = New System.Drawing.Point(300, 108)
        Me.numMGVLo.Name = "numMGVLo"
        Me.numMGVLo.Size = New System.Drawing.Size(85, 20)
        Me.numMGVLo.TabIndex = 13
        '
        'numMGVUp
        '
        Me.numMGVUp.DecimalPlaces = 1
        Me.numMGVUp.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numMGVUp.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVUp.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVUp.Location = New System.Drawing.Point(395, 108)
        Me.numMGVUp.Name = "numMGVUp"
        Me.numMGVUp.Size = New System.Drawing.Size(85, 20)
        Me.numMGVUp.TabIndex = 14
        '
        'lblMGVmin
        '
        Me.lblMGVmin.AutoSize = False
        Me.lblMGVmin.Location = New System.Drawing.Point(12, 141)
        Me.lblMGVmin.Name = "lblMGVmin"
        Me.lblMGVmin.Size = New System.Drawing.Size(150, 20)
        Me.lblMGVmin.TabIndex = 15
        Me.lblMGVmin.Text = "MGVmin (lowest)"
        '
        'lblMGVminRange
        '
        Me.lblMGVminRange.AutoSize = False
        Me.lblMGVminRange.Location = New System.Drawing.Point(165, 141)
        Me.lblMGVminRange.Name = "lblMGVminRange"
        Me.lblMGVminRange.Size = New System.Drawing.Size(130, 20)
        Me.lblMGVminRange.TabIndex = 16
        Me.lblMGVminRange.Text = "-"
        '
        'numMGVminLo
        '
        Me.numMGVminLo.DecimalPlaces = 1
        Me.numMGVminLo.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numMGVminLo.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVminLo.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVminLo.Location = New System.Drawing.Point(300, 138)
        Me.numMGVminLo.Name = "numMGVminLo"
        Me.numMGVminLo.Size = New System.Drawing.Size(85, 20)
        Me.numMGVminLo.TabIndex = 17
        '
        'numMGVminUp
        '
        Me.numMGVminUp.DecimalPlaces = 1
        Me.numMGVminUp.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numMGVminUp.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVminUp.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVminUp.Location = New System.Drawing.Point(395, 138)
        Me.numMGVminUp.Name = "numMGVminUp"
        Me.numMGVminUp.Size = New System.Drawing.Size(85, 20)
        Me.numMGVminUp.TabIndex = 18
        '
        'lblMGVmax
        '
        Me.lblMGVmax.AutoSize = False
        Me.lblMGVmax.Location = New System.Drawing.Point(12, 171)
        Me.lblMGVmax.Name = "lblMGVmax"
        Me.lblMGVmax.Size = New System.Drawing.Size(150, 20)
        Me.lblMGVmax.TabIndex = 19
        Me.lblMGVmax.Text = "MGVmax (highest)"
        '
        'lblMGVmaxRange
        '
        Me.lblMGVmaxRange.AutoSize = False
        Me.lblMGVmaxRange.Location = New System.Drawing.Point(165, 171)
        Me.lblMGVmaxRange.Name = "lblMGVmaxRange"
        Me.lblMGVmaxRange.Size = New System.Drawing.Size(130, 20)
        Me.lblMGVmaxRange.TabIndex = 20
        Me.lblMGVmaxRange.Text = "-"
        '
        'numMGVmaxLo
        '
        Me.numMGVmaxLo.DecimalPlaces = 1
        Me.numMGVmaxLo.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numMGVmaxLo.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVmaxLo.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVmaxLo.Location = New System.Drawing.Point(300, 168)
        Me.numMGVmaxLo.Name = "numMGVmaxLo"
        Me.numMGVmaxLo.Size = New System.Drawing.Size(85, 20)
        Me.numMGVmaxLo.TabIndex = 21
        '
        'numMGVmaxUp
        '
        Me.numMGVmaxUp.DecimalPlaces = 1
        Me.numMGVmaxUp.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numMGVmaxUp.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVmaxUp.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numMGVmaxUp.Location = New System.Drawing.Point(395, 168)
        Me.numMGVmaxUp.Name = "numMGVmaxUp"
        Me.numMGVmaxUp.Size = New System.Drawing.Size(85, 20)
        Me.numMGVmaxUp.TabIndex = 22
        '
        'lblHint
        '
        Me.lblHint.AutoSize = False
        Me.lblHint.Location = New System.Drawing.Point(12, 200)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(470, 32)
        Me.lblHint.TabIndex = 23
        Me.lblHint.Text = "-1 = not checked. Apply selects every FOV again, then deselects each FOV whose value lies outside a checked range (bounds included)."
        '
        'cmdApply
        '
        Me.cmdApply.UseVisualStyleBackColor = True
        Me.cmdApply.Location = New System.Drawing.Point(12, 240)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(130, 25)
        Me.cmdApply.TabIndex = 24
        Me.cmdApply.Text = "Apply selection"
        '
        'lblResult
        '
        Me.lblResult.AutoSize = False
        Me.lblResult.Location = New System.Drawing.Point(150, 245)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(235, 20)
        Me.lblResult.TabIndex = 25
        Me.lblResult.Text = ""
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.UseVisualStyleBackColor = True
        Me.cmdClose.Location = New System.Drawing.Point(395, 240)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(85, 25)
        Me.cmdClose.TabIndex = 26
        Me.cmdClose.Text = "Close"
        '
        'frmAutoImageQC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(494, 277)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.lblHint)
        Me.Controls.Add(Me.numMGVmaxUp)
        Me.Controls.Add(Me.numMGVmaxLo)
        Me.Controls.Add(Me.lblMGVmaxRange)
        Me.Controls.Add(Me.lblMGVmax)
        Me.Controls.Add(Me.numMGVminUp)
        Me.Controls.Add(Me.numMGVminLo)
        Me.Controls.Add(Me.lblMGVminRange)
        Me.Controls.Add(Me.lblMGVmin)
        Me.Controls.Add(Me.numMGVUp)
        Me.Controls.Add(Me.numMGVLo)
        Me.Controls.Add(Me.lblMGVRange)
        Me.Controls.Add(Me.lblMGV)
        Me.Controls.Add(Me.numConUp)
        Me.Controls.Add(Me.numConLo)
        Me.Controls.Add(Me.lblConRange)
        Me.Controls.Add(Me.lblCon)
        Me.Controls.Add(Me.lblHeadUp)
        Me.Controls.Add(Me.lblHeadLo)
        Me.Controls.Add(Me.lblHeadRange)
        Me.Controls.Add(Me.lblHeadMeasure)
        Me.Controls.Add(Me.cmdAnalyze)
        Me.Controls.Add(Me.cbCHN)
        Me.Controls.Add(Me.lblCHN)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutoImageQC"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Automated Image Quality Control"
        CType(Me.numConLo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMGVLo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMGVUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMGVminLo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMGVminUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMGVmaxLo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMGVmaxUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblCHN As System.Windows.Forms.Label
    Friend WithEvents cbCHN As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAnalyze As System.Windows.Forms.Button
    Friend WithEvents lblHeadMeasure As System.Windows.Forms.Label
    Friend WithEvents lblHeadRange As System.Windows.Forms.Label
    Friend WithEvents lblHeadLo As System.Windows.Forms.Label
    Friend WithEvents lblHeadUp As System.Windows.Forms.Label
    Friend WithEvents lblCon As System.Windows.Forms.Label
    Friend WithEvents lblConRange As System.Windows.Forms.Label
    Friend WithEvents numConLo As System.Windows.Forms.NumericUpDown
    Friend WithEvents numConUp As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMGV As System.Windows.Forms.Label
    Friend WithEvents lblMGVRange As System.Windows.Forms.Label
    Friend WithEvents numMGVLo As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMGVUp As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMGVmin As System.Windows.Forms.Label
    Friend WithEvents lblMGVminRange As System.Windows.Forms.Label
    Friend WithEvents numMGVminLo As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMGVminUp As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMGVmax As System.Windows.Forms.Label
    Friend WithEvents lblMGVmaxRange As System.Windows.Forms.Label
    Friend WithEvents numMGVmaxLo As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMGVmaxUp As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
