''' <summary>
''' Dialog of the automated image quality control over the folder open in frmCreateIM: analyses
''' one image channel, shows the lowest and highest value of each measure over all FOVs, and applies
''' lower and upper bounds (-1 = not checked) to the FOV selection.
''' </summary>
Public Class frmAutoImageQC

    ''' <summary>
    ''' The channels are read afresh on every showing, since frmCreateIM assigns a new Data on
    ''' every folder analysis. Analysis needs a consistent folder (every FOV has every channel).
    ''' </summary>
    Private Sub frmAutoImageQC_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Dim oData As Data = frmCreateIM.GetData()
        cbCHN.Items.Clear()
        For Each oCHN As CHN In oData.lCHN
            cbCHN.Items.Add(oCHN.FileName)
        Next
        cmdAnalyze.Enabled = oData.DirectoryIsOk
        lblResult.Text = If(oData.DirectoryIsOk, "", "The folder is not consistent (see the directory report).")
        If cbCHN.Items.Count > 0 Then cbCHN.SelectedIndex = 0 Else ShowRanges()
    End Sub

    Private Sub cbCHN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCHN.SelectedIndexChanged
        ShowRanges()
    End Sub

    Private Sub cmdAnalyze_Click(sender As Object, e As EventArgs) Handles cmdAnalyze.Click
        If cbCHN.SelectedIndex < 0 Then Exit Sub
        Cursor = Cursors.WaitCursor
        frmCreateIM.DoAIQC_analysis(cbCHN.SelectedIndex)
        Cursor = Cursors.Default
        ShowRanges()
    End Sub

    ''' <summary>
    ''' Shows the ranges of the chosen channel once it is analysed; only then can bounds be applied.
    ''' </summary>
    Private Sub ShowRanges()
        Dim oData As Data = frmCreateIM.GetData()
        Dim id As Integer = cbCHN.SelectedIndex
        Dim done As Boolean = id >= 0 AndAlso Not IsNothing(oData.AIQCdone) AndAlso oData.AIQCdone(id)
        Dim q As List(Of FOV.QCparameter) = If(done, oData.lFOV.Select(Function(f) f.QCpara(id)).ToList, Nothing)
        lblConRange.Text = Range(q, Function(p) p.Contrast)
        lblMGVRange.Text = Range(q, Function(p) p.MGV)
        lblMGVminRange.Text = Range(q, Function(p) p.MGVmin)
        lblMGVmaxRange.Text = Range(q, Function(p) p.MGVmax)
        cmdApply.Enabled = done
    End Sub

    Private Shared Function Range(ByVal q As List(Of FOV.QCparameter), ByVal m As Func(Of FOV.QCparameter, Single)) As String
        If q Is Nothing OrElse q.Count = 0 Then Return "not analysed"
        Return q.Min(m).ToString("0.0") & " to " & q.Max(m).ToString("0.0")
    End Function

    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        frmCreateIM.DoAIQC_selection(cbCHN.SelectedIndex, numConLo.Value, numConUp.Value, numMGVLo.Value, numMGVUp.Value,
                                     numMGVminLo.Value, numMGVminUp.Value, numMGVmaxLo.Value, numMGVmaxUp.Value)
        Dim lFOV As List(Of FOV) = frmCreateIM.GetData().lFOV
        lblResult.Text = lFOV.Where(Function(f) f.SelUSR).Count & " of " & lFOV.Count & " FOVs selected"
    End Sub

End Class
