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

        Dim msg As String = myData.ApplyDefinitions()
        txtResult.Text = "Images: " + myData.DirImages + vbNewLine +
            CStr(myData.lSMP.Count) + " samples, " + CStr(myData.lFOV.Count) + " FOVs, " + CStr(myData.lCELL.Count) + " objects" + vbNewLine +
            If(msg = "", Counts(), "A stored definition is rejected: " + msg)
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

End Class
