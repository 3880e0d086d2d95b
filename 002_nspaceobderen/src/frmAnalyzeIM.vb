''' <summary>
''' Analysis window for one metadata file (.IM3, named by StartFFN): the Set / SubSet definitions
''' per processing channel and the counting frame, and the sample, FOV and cell reports, each shown
''' in a frmText.
''' </summary>
Public Class frmAnalyzeIM

    Public myData As Data
    Public myReport As New Report

    ''' <summary>
    ''' ROIs, marks and markers of the FOV view; the reports take them as they are.
    ''' </summary>
    Public lROI As New List(Of ROI)
    Public lMark As New List(Of Mark)
    Public lMarker As New List(Of Marker)

    Private Sub frmAnalyzeIM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        myData = New Data
        If Not myData.ReadIM3(StartFFN) Then
            MessageBox.Show("The metadata file could not be read:" + vbNewLine + StartFFN, "Load Metadata", MessageBoxButtons.OK, MessageBoxIcon.Error)
            BeginInvoke(New MethodInvoker(AddressOf Close))
            Return
        End If
        Me.Text = "Analyze metadata: " + Path.GetFileName(StartFFN)

        For Each c As CHN In myData.lCHN
            lbCHN.Items.Add(c.UsrName)
        Next
        nudCFLeft.Value = myData.CF_offset_Left
        nudCFRight.Value = myData.CF_offset_Right
        nudCFTop.Value = myData.CF_offset_Top
        nudCFBottom.Value = myData.CF_offset_Bottom
        lbCHN.SelectedIndex = 0

        chkShowMarks.Checked = myReport.flgReportShowMarks
        chkShowCF.Checked = myReport.flgShowCF
        chkShowET.Checked = myReport.flgReportShowET
        myReport.CreateListsOfControlsSMP(myData.lCHN, tabSMPReport)
        myReport.CreateListsOfControlsCELL(myData.lCHN, myData.lSMP, tabCellReport)

        myData.ApplyDefinitions()
        txtResult.Text = "Images: " + myData.DirImages + vbNewLine +
            CStr(myData.lSMP.Count) + " samples, " + CStr(myData.lFOV.Count) + " FOVs, " + CStr(myData.lCELL.Count) + " objects" + vbNewLine +
            Counts()
    End Sub

    Private Sub lbCHN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbCHN.SelectedIndexChanged
        If lbCHN.SelectedIndex < 0 Then Return
        txtDefSet.Text = myData.lCHN(lbCHN.SelectedIndex).DefSet
        txtDefSubSet.Text = myData.lCHN(lbCHN.SelectedIndex).DefSubSet
    End Sub

    ''' <summary>
    ''' Writes the definitions of the selected channel and the counting frame into the data and
    ''' applies them. When Flee rejects an expression, the old values are put back.
    ''' </summary>
    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        Dim c As CHN = myData.lCHN(lbCHN.SelectedIndex)
        Dim old() As String = {c.DefSet, c.DefSubSet}
        Dim oldCF() As Integer = {myData.CF_offset_Left, myData.CF_offset_Right, myData.CF_offset_Top, myData.CF_offset_Bottom}
        c.DefSet = txtDefSet.Text
        c.DefSubSet = txtDefSubSet.Text
        myData.CF_offset_Left = CInt(nudCFLeft.Value)
        myData.CF_offset_Right = CInt(nudCFRight.Value)
        myData.CF_offset_Top = CInt(nudCFTop.Value)
        myData.CF_offset_Bottom = CInt(nudCFBottom.Value)

        Dim msg As String = myData.ApplyDefinitions()
        If msg = "" Then
            txtResult.Text = Counts()
        Else
            c.DefSet = old(0)
            c.DefSubSet = old(1)
            myData.CF_offset_Left = oldCF(0)
            myData.CF_offset_Right = oldCF(1)
            myData.CF_offset_Top = oldCF(2)
            myData.CF_offset_Bottom = oldCF(3)
            txtResult.Text = "The definition is rejected, nothing was changed:" + vbNewLine + msg
        End If
    End Sub

    ''' <summary>
    ''' One line per channel with the numbers of objects in the Set and the SubSet.
    ''' </summary>
    Private Function Counts() As String
        Counts = ""
        For ic As Integer = 0 To myData.lCHN.Count - 1
            Dim k As Integer = ic
            Dim lc As List(Of CELL) = myData.lCELL.Where(Function(o) o.CHNID_fk = k).ToList
            Counts += myData.lCHN(ic).UsrName + ": Set " + CStr(lc.Where(Function(o) o.ValSet).Count) +
                ", SubSet " + CStr(lc.Where(Function(o) o.ValSubSet).Count) + " of " + CStr(lc.Count) + " objects" + vbNewLine
        Next
    End Function

    Private Sub cmdSMPReport_Click(sender As Object, e As EventArgs) Handles cmdSMPReport.Click
        myReport.flgReportShowMarks = chkShowMarks.Checked
        myReport.flgShowCF = chkShowCF.Checked
        myReport.flgReportShowET = chkShowET.Checked
        myReport.CreateSMPReport(myData, myData.lCHN, myData.lCELL, myData.lSMP, myData.lFOV, lMark, lMarker, chkFOVReport.Checked)
        ShowText(If(chkFOVReport.Checked, "FOV report", "Sample report"), myReport.strSampleReport)
    End Sub

    Private Sub cmdCellReport_Click(sender As Object, e As EventArgs) Handles cmdCellReport.Click
        myReport.CreateCELLReport(myData, myData.lCELL, myData.lSMP, myData.lCHN, tabCellReport)
        ShowText("Cell report", myReport.strCellReport)
    End Sub

    Private Sub ShowText(ByVal Title As String, ByVal s As String)
        Dim f As New frmText
        f.Text = Title
        f.Message = s
        f.Show()
    End Sub

    ' ---- FOV view (tabFOV): ROIs and marks drawn on a FOV image -------------------------------

    ''' <summary>
    ''' The points of the ROI being drawn, in image pixels of the FOV shown.
    ''' </summary>
    Private ROIPoints As New List(Of Point)

    ''' <summary>
    ''' Fills the FOV and channel lists from myData when they differ in count (positions = FOV
    ''' and channel positions), and shows the FOV again, with the current Set of its cells.
    ''' </summary>
    Private Sub tabFOV_Enter(sender As Object, e As EventArgs) Handles tabFOV.Enter
        ListROIs()
        If cboMarkerShape.SelectedIndex < 0 Then cboMarkerShape.SelectedIndex = enuShape.Circle - 1
        If cboFOV.Items.Count = myData.lFOV.Count And cboFOVChn.Items.Count = myData.lCHN.Count Then ShowFOV() : Return
        Dim kFOV As Integer = cboFOV.SelectedIndex, kCHN As Integer = cboFOVChn.SelectedIndex
        cboFOV.Items.Clear()
        For Each f As FOV In myData.lFOV
            cboFOV.Items.Add(myData.lSMP(f.SMPID_fk).strSMPNr + ", " + f.strFOVNr + ": " + myData.lSMP(f.SMPID_fk).Name)
        Next
        cboFOVChn.Items.Clear()
        For Each c As CHN In myData.lCHN
            cboFOVChn.Items.Add(c.UsrName)
        Next
        If cboFOVChn.Items.Count > 0 Then cboFOVChn.SelectedIndex = Math.Max(0, Math.Min(kCHN, cboFOVChn.Items.Count - 1))
        If cboFOV.Items.Count > 0 Then cboFOV.SelectedIndex = Math.Max(0, Math.Min(kFOV, cboFOV.Items.Count - 1))
    End Sub

    Private Sub cboFOV_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFOV.SelectedIndexChanged, cboFOVChn.SelectedIndexChanged
        If sender Is cboFOV Then ROIPoints.Clear()
        ShowFOV()
    End Sub

    ''' <summary>
    ''' Draws the chosen FOV and channel with Visualization.DrawFOV and updates the status line.
    ''' </summary>
    Private Sub ShowFOV()
        If cboFOV.SelectedIndex < 0 Or cboFOVChn.SelectedIndex < 0 Then Return
        Dim kFOV As Integer = cboFOV.SelectedIndex
        Dim old As Image = picFOV.Image
        picFOV.Image = frmStart.myVisualization.DrawFOV(myData, kFOV, cboFOVChn.SelectedIndex, lROI, lMark, lMarker, ROIPoints)
        If old IsNot Nothing Then old.Dispose()
        lblFOVStatus.Text = "Open ROI points: " + CStr(ROIPoints.Count) + vbCrLf +
            "ROIs on this FOV: " + CStr(lROI.Where(Function(o) o.FOVID_fk = kFOV And Not o.deleted).Count) + vbCrLf +
            "Marks on this FOV: " + CStr(lMark.Where(Function(o) o.FOVID_fk = kFOV).Count)
    End Sub

    ''' <summary>
    ''' The image pixel under a mouse position on picFOV, which shows the image zoomed to fit and
    ''' centred; Nothing outside the image.
    ''' </summary>
    Private Function FOVImagePoint(ByVal m As Point) As Point?
        Dim w As Integer = picFOV.Image.Width, h As Integer = picFOV.Image.Height
        Dim s As Double = Math.Min(picFOV.ClientSize.Width / w, picFOV.ClientSize.Height / h)
        Dim x As Integer = CInt(Math.Floor((m.X - (picFOV.ClientSize.Width - w * s) / 2) / s))
        Dim y As Integer = CInt(Math.Floor((m.Y - (picFOV.ClientSize.Height - h * s) / 2) / s))
        If x < 0 Or y < 0 Or x >= w Or y >= h Then Return Nothing
        Return New Point(x, y)
    End Function

    ''' <summary>
    ''' A left click adds a ROI point, or places a mark of the chosen marker, by the mode.
    ''' </summary>
    Private Sub picFOV_MouseClick(sender As Object, e As MouseEventArgs) Handles picFOV.MouseClick
        If picFOV.Image Is Nothing Or e.Button <> MouseButtons.Left Then Return
        Dim p As Point? = FOVImagePoint(e.Location)
        If Not p.HasValue Then Return
        If optDrawROI.Checked Then
            ROIPoints.Add(p.Value)
        ElseIf lbMarker.SelectedIndex < 0 Then
            MsgBox("Add a marker and choose it in the list before placing marks.", MsgBoxStyle.Information)
            Return
        Else
            Dim kFOV As Integer = cboFOV.SelectedIndex
            lMark.Add(New Mark With {.SMPID_fk = myData.lFOV(kFOV).SMPID_fk, .FOVID_fk = kFOV, .X = p.Value.X, .Y = p.Value.Y,
                                     .MarkerID_fk = lMarker(lbMarker.SelectedIndex).ID})
        End If
        ShowFOV()
    End Sub

    ''' <summary>
    ''' Closes the drawn polygon (three points or more) into a named ROI of the FOV shown,
    ''' measured by Visualization.NewROI. Cancel on the name keeps the points.
    ''' </summary>
    Private Sub cmdCloseROI_Click(sender As Object, e As EventArgs) Handles cmdCloseROI.Click
        If cboFOV.SelectedIndex < 0 Then Return
        If ROIPoints.Count < 3 Then
            MsgBox("A ROI needs at least three points: click them on the image first.", MsgBoxStyle.Information)
            Return
        End If
        Dim nm As String = InputBox("Name of the ROI:", "Close ROI", "ROI" + CStr(lROI.Count + 1))
        If nm = "" Then Return
        Dim cat As String = InputBox("Category of the ROI '" + nm + "':", "Close ROI", "")
        Cursor = Cursors.WaitCursor
        lROI.Add(frmStart.myVisualization.NewROI(myData, cboFOV.SelectedIndex, ROIPoints.ToArray, nm, cat))
        Cursor = Cursors.Default
        ROIPoints.Clear()
        ListROIs()
        ShowFOV()
    End Sub

    Private Sub cmdDiscardPoints_Click(sender As Object, e As EventArgs) Handles cmdDiscardPoints.Click
        ROIPoints.Clear()
        ShowFOV()
    End Sub

    ''' <summary>
    ''' Lists every ROI drawn (list position = position in lROI), deleted ones marked as such.
    ''' </summary>
    Private Sub ListROIs()
        lbROI.Items.Clear()
        For Each r As ROI In lROI
            lbROI.Items.Add(r.Name + " (" + r.Category + ") " + myData.lSMP(myData.lFOV(r.FOVID_fk).SMPID_fk).strSMPNr + "/" +
                            myData.lFOV(r.FOVID_fk).strFOVNr + ", " + CStr(r.Area) + " px" + If(r.deleted, " - deleted", ""))
        Next
    End Sub

    ''' <summary>
    ''' Shows the FOV of the ROI chosen in the list.
    ''' </summary>
    Private Sub lbROI_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbROI.SelectedIndexChanged
        If lbROI.SelectedIndex >= 0 AndAlso cboFOV.SelectedIndex <> lROI(lbROI.SelectedIndex).FOVID_fk Then cboFOV.SelectedIndex = lROI(lbROI.SelectedIndex).FOVID_fk
    End Sub

    ''' <summary>
    ''' Sets the chosen ROI deleted: it is no longer drawn nor reported, but stays in lROI.
    ''' </summary>
    Private Sub cmdDeleteROI_Click(sender As Object, e As EventArgs) Handles cmdDeleteROI.Click
        If lbROI.SelectedIndex < 0 Then Return
        lROI(lbROI.SelectedIndex).deleted = True
        ListROIs()
        ShowFOV()
    End Sub

    ''' <summary>
    ''' Adds a marker with a name, the shape chosen in the combo box and a colour (ID = its position
    ''' in lMarker), chooses it and switches to placing marks.
    ''' </summary>
    Private Sub cmdAddMarker_Click(sender As Object, e As EventArgs) Handles cmdAddMarker.Click
        Dim nm As String = InputBox("Name of the marker:", "Add marker", "Marker" + CStr(lMarker.Count + 1))
        If nm = "" Then Return
        Dim mk As New Marker With {.ID = lMarker.Count, .Name = nm, .Shape = CType(cboMarkerShape.SelectedIndex + 1, enuShape)}
        Using dlg As New ColorDialog With {.Color = mk.Color}
            If dlg.ShowDialog = DialogResult.OK Then mk.Color = dlg.Color
        End Using
        lMarker.Add(mk)
        lbMarker.Items.Add(mk.Name + " (" + mk.Shape.ToString + ")")
        lbMarker.SelectedIndex = lbMarker.Items.Count - 1
        optPlaceMark.Checked = True
    End Sub

    ' ---- ROI report (tabROIReport) -------------------------------------------------------------

    ''' <summary>
    ''' Places the ROI report's option controls once the channels are known.
    ''' </summary>
    Private Sub tabROIReport_Enter(sender As Object, e As EventArgs) Handles tabROIReport.Enter
        If myData.lCHN.Count > 0 And tabROIReport.Controls.OfType(Of RCtrlSMP_CHN).Count = 0 Then myReport.CreateListsOfControlsROI(myData.lCHN, tabROIReport)
    End Sub

    ''' <summary>
    ''' Creates the ROI report and shows it in frmText; with no ROI drawn it says so.
    ''' </summary>
    Private Sub cmdROIReport_Click(sender As Object, e As EventArgs) Handles cmdROIReport.Click
        If lROI.Count = 0 Then
            MsgBox("No ROI drawn yet: draw one on the FOV view first.", MsgBoxStyle.Information)
            Return
        End If
        tabROIReport_Enter(sender, e)
        myReport.flgReportShowMarks = chkShowMarks.Checked
        myReport.flgReportShowET = chkShowET.Checked
        myReport.CreateROIReport(myData, myData.lCHN, myData.lCELL, myData.lSMP, myData.lFOV, lROI, lMark, lMarker)
        ShowText("ROI report", myReport.strRoiReport)
    End Sub

End Class
