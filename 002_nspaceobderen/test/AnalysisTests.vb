''' <summary>
''' What the analysis window does, on a small in-memory data set: two samples (alpha: FOVs 0 and
''' 1, beta: FOV 2) of 40x40 px, channel 0 "DAPI" with an added image and channel 1 "GFP", and a
''' counting frame of 5 px on every side (centres 5 &lt;= X, Y &lt; 35 count).
''' </summary>
Public Class AnalysisTests

    ' Expected ValSet / ValSubSet of the ten cells built by MakeData.
    Private ReadOnly ExpSet() As Boolean = {False, True, True, True, False, False, False, True, True, False}
    Private ReadOnly ExpSubSet() As Boolean = {False, False, True, True, False, False, False, False, False, False}

    Private Function MakeData() As Data
        Dim d As New Data With {.CF_offset_Left = 5, .CF_offset_Right = 5, .CF_offset_Top = 5, .CF_offset_Bottom = 5}
        d.lCHN.Add(New CHN With {.ID = 0, .UsrName = "DAPI", .DefSet = "Area > 6", .DefSubSet = "MGV >= 100"})
        d.lCHN(0).ImgAddName.Add("GFP")
        ' Every variable but Area and MGV, so a measure bound to the wrong variable shows.
        d.lCHN.Add(New CHN With {.ID = 1, .UsrName = "GFP",
                   .DefSet = "Perimeter = 11 AND Circularity = 12 AND MGVp90 = 13 AND MGVbg = 14 AND VolF = 15 AND VolZ = 16"})
        d.lSMP.Add(New SMP With {.ID = 0, .Name = "alpha", .strSMPNr = "001"})
        d.lSMP.Add(New SMP With {.ID = 1, .Name = "beta", .strSMPNr = "002"})
        For Each f In {({0, 1, 100, 200}), ({1, 2, 100, 200}), ({2, 1, 300, 400})}
            d.lFOV.Add(New FOV With {.ID = f(0), .SMPID_fk = If(f(0) = 2, 1, 0), .strFOVNr = "00" + CStr(f(1)),
                       .ImgWidth = 40, .ImgHeight = 40, .ET = New List(Of Single) From {f(2), f(3)}})
        Next
        ' ID, FOV, X, Y, Area, MGV, added-image MGV (channel 0)
        For Each line In {"0 0 5 5 6 300 0", "1 0 5 34.9 7 50 10", "2 0 20 20 9 150 20", "3 1 34.9 5 11 250 30",
                          "4 1 35 20 20 150 0", "5 1 20 35 20 150 0", "6 2 4.9 20 20 150 0", "7 2 20 20 13 10 40"}
            Dim c() As Single = line.Split(" "c).Select(Function(x) CSng(Val(x))).ToArray
            Dim o As New CELL With {.ID = CInt(c(0)), .CHNID_fk = 0, .FOVID_fk = CInt(c(1)), .SMPID_fk = If(c(1) = 2, 1, 0),
                                    .X = c(2), .Y = c(3), .AreaOC = c(4), .MGV = c(5)}
            o.lAddMGV.Add(c(6))
            o.lAddMGV10max.Add(c(6) + 1)
            d.lCELL.Add(o)
        Next
        For Each volZ As Single In {16, 17}
            d.lCELL.Add(New CELL With {.ID = d.lCELL.Count, .CHNID_fk = 1, .FOVID_fk = 2, .SMPID_fk = 1, .X = 20, .Y = 20,
                        .AreaOC = 1, .MGV = 1, .PerimeterOC = 11, .Circularity = 12, .MGV10max = 13, .MGVbg = 14,
                        .VolFpx = 15, .VolZpx = volZ})
        Next
        Return d
    End Function

    Private Sub AssertFlags(ByVal d As Data)
        Assert.Equal(ExpSet, d.lCELL.Select(Function(o) o.ValSet).ToArray)
        Assert.Equal(ExpSubSet, d.lCELL.Select(Function(o) o.ValSubSet).ToArray)
    End Sub

    <Fact>
    Public Sub DefinitionsAndCountingFrameDecideSetAndSubSet()
        Dim d As Data = MakeData()
        Assert.Equal("", d.ApplyDefinitions())
        ' Cell 0 fails only the Set definition (6 is not > 6) and so is no SubSet member either;
        ' cells 1 and 3 sit on the inner frame border, cells 4-6 on or over the outer one.
        AssertFlags(d)

        ' Empty definitions: every object in the frame is in the Set, none in the SubSet.
        d.lCHN(0).DefSet = " "
        d.lCHN(0).DefSubSet = ""
        d.ApplyDefinitions()
        Assert.Equal({True, True, True, True, False, False, False, True}, d.lCELL.Take(8).Select(Function(o) o.ValSet).ToArray)
        Assert.DoesNotContain(d.lCELL, Function(o) o.CHNID_fk = 0 AndAlso o.ValSubSet)

        ' A rejected expression, in a later channel, gives Flee's message and changes no cell.
        d = MakeData()
        d.ApplyDefinitions()
        d.lCHN(0).DefSet = "Area > 100"
        For Each bad In {"Area + 1", "Area >", "Size > 1"}
            d.lCHN(1).DefSubSet = bad
            Dim msg As String = d.ApplyDefinitions()
            Assert.StartsWith("GFP: ", msg)
            Assert.True(msg.Length > 5)
            AssertFlags(d)
        Next
    End Sub

    ''' <summary>
    ''' The value in the report row starting with RowKey under the column whose two header lines
    ''' read Group and Feature; Nothing when there is no such column.
    ''' </summary>
    Private Function Column(ByVal rep As String, ByVal RowKey As String, ByVal Group As String, ByVal Feature As String) As String
        Dim lines() As String = rep.Split({vbCrLf}, StringSplitOptions.None)
        Dim h As Integer = Array.FindIndex(lines, Function(l) l.StartsWith("SAMPLE" + vbTab))
        Dim h1() As String = lines(h).Split(vbTab(0)), h2() As String = lines(h + 1).Split(vbTab(0))
        Dim row() As String = lines.Skip(h + 2).First(Function(l) l.StartsWith(RowKey + vbTab)).Split(vbTab(0))
        For k As Integer = 0 To h1.Length - 1
            If h1(k) = Group AndAlso h2(k) = Feature Then Return row(k)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets a check box of a report option control as a user click does.
    ''' </summary>
    Private Sub Tick(ByVal tab As TabPage, ByVal CtrlName As String, ByVal Flag As String, ByVal value As Boolean)
        Dim chk = tab.Controls(CtrlName).Controls.OfType(Of CheckBox).First(Function(c) CStr(c.Tag) = Flag)
        chk.Checked = value
    End Sub

    <Fact>
    Public Sub SampleAndFOVReportGiveHandCountedFigures()
        Dim d As Data = MakeData()
        d.ApplyDefinitions()
        Dim lMarker As New List(Of Marker) From {New Marker With {.ID = 4, .Name = "M"}}
        Dim lMark As New List(Of Mark)
        For Each f In {0, 0, 1}
            lMark.Add(New Mark With {.FOVID_fk = f, .SMPID_fk = 0, .MarkerID_fk = 4})
        Next
        Dim w As New frmAnalyzeIM
        Dim r As New Report
        r.CreateListsOfControlsSMP(d.lCHN, w.tabSMPReport)
        Tick(w.tabSMPReport, "0Area", "S_SD", True)

        r.CreateSMPReport(d, d.lCHN, d.lCELL, d.lSMP, d.lFOV, lMark, lMarker, False)
        Dim s As String = r.strSampleReport
        Assert.Contains("Def.   S:" + vbTab + "DAPI" + vbTab + "Area > 6", s)
        Assert.Contains("Counting frame widht  (px):" + vbTab + "30", s)
        ' alpha: Set cells 1, 2, 3 (areas 7, 9, 11; MGV 50, 150, 250; added 10, 20, 30); SubSet 2, 3.
        For Each spec In {"Nr of|FOV|2", "DAPI|Nr_Set|3", "DAPI|Nr_SubSet|2", "DAPI|Area_S_AV|9",
                          "DAPI|Area_S_SD|2", "DAPI|Area_SS_AV|10", "DAPI|MGV_S_AV|150",
                          "DAPI|MGV_SS_AV|200", "DAPI|MGV_AV_S_on_GFP|20", "DAPI|MGV_AV_SS_on_GFP|25",
                          "GFP|Nr_Set|0", "Marker|M|3"}
            Dim e() As String = spec.Split("|"c)
            Assert.Equal(e(2), Column(s, "alpha", e(0), e(1)))
        Next
        For Each spec In {"DAPI|Nr_Set|1", "DAPI|Nr_SubSet|0", "DAPI|Area_S_AV|13", "DAPI|Area_S_SD|0",
                          "DAPI|Area_SS_AV|0", "GFP|Nr_Set|1", "GFP|Area_S_AV|1", "Marker|M|0"}
            Dim e() As String = spec.Split("|"c)
            Assert.Equal(e(2), Column(s, "beta", e(0), e(1)))
        Next
        Assert.Null(Column(s, "alpha", "DAPI", "Percentage"))
        Assert.Null(Column(s, "alpha", "DAPI", "VolF_S_SUM"))

        ' FOV report with FOV 1 deselected: its cells and marks drop out of the sample row and
        ' it has no row of its own. The option flags add and drop columns; a cleared "show" box
        ' drops a feature's or a channel's columns.
        d.lFOV(1).SelUSR = False
        Tick(w.tabSMPReport, "0MGV", "doShow", False)
        Tick(w.tabSMPReport, "CHN1", "doShow", False)
        r.flgReportShowMarks = False
        r.flgShowCF = True
        r.flgReportShowET = True
        r.CreateSMPReport(d, d.lCHN, d.lCELL, d.lSMP, d.lFOV, lMark, lMarker, True)
        s = r.strSampleReport
        Dim f0 As String = "alpha" + vbTab + "001" + vbTab + "001"
        For Each spec In {"DAPI|Nr_Set|2", "DAPI|Nr_SubSet|1", "DAPI|Area_S_AV|8", "DAPI|Area_SS_AV|9",
                          "Counting Frame|Width (px)|30", "Counting Frame|Height (px)|30",
                          "DAPI|ET (ms)|100", "GFP|ET (ms)|200"}
            Dim e() As String = spec.Split("|"c)
            Assert.Equal(e(2), Column(s, f0, e(0), e(1)))
        Next
        Assert.Equal("13", Column(s, "beta" + vbTab + "002" + vbTab + "001", "DAPI", "Area_S_AV"))
        Assert.DoesNotContain("alpha" + vbTab + "001" + vbTab + "002", s)
        Assert.Null(Column(s, f0, "DAPI", "MGV_S_AV"))
        Assert.Null(Column(s, f0, "GFP", "Nr_Set"))
        Assert.Null(Column(s, f0, "Marker", "M"))

        r.flgReportShowMarks = True
        r.CreateSMPReport(d, d.lCHN, d.lCELL, d.lSMP, d.lFOV, lMark, lMarker, False)
        Assert.Equal("2", Column(r.strSampleReport, "alpha", "Marker", "M"))
        Assert.Equal("1", Column(r.strSampleReport, "alpha", "Nr of", "FOV"))
    End Sub

    <Fact>
    Public Sub CellReportListsTheChosenObjects()
        Dim d As Data = MakeData()
        d.ApplyDefinitions()
        Dim w As New frmAnalyzeIM
        Dim r As New Report
        r.CreateListsOfControlsCELL(d.lCHN, d.lSMP, w.tabCellReport)

        ' "Set without Subset" of DAPI in both samples: cells 1 and 7.
        w.lbCellRepSet.SelectedIndex = 2
        w.lbCellRepSMP.SetSelected(1, True)
        r.CreateCELLReport(d, d.lCELL, d.lSMP, d.lCHN, w.tabCellReport)
        Dim s As String = r.strCellReport
        Assert.Contains("Cell Report for CHN: DAPI; Cells: 2; Selection: Set without SubSet", s)
        Assert.Contains(vbCrLf + "1" + vbTab + "alpha" + vbTab + "0" + vbTab + "True" + vbTab + "False" + vbTab + "7" + vbTab, s)
        Assert.Contains(vbCrLf + "7" + vbTab + "beta" + vbTab + "2" + vbTab, s)

        ' SubSet of GFP in beta: none; every object of GFP: cells 8 and 9.
        w.lbCellRepSMP.SetSelected(0, False)
        w.lbCellRepCHN.SelectedIndex = 1
        w.lbCellRepSet.SelectedIndex = 1
        r.CreateCELLReport(d, d.lCELL, d.lSMP, d.lCHN, w.tabCellReport)
        Assert.Contains("CHN: GFP; Cells: 0; Selection: SubSet", r.strCellReport)
        w.lbCellRepSet.SelectedIndex = 3
        r.CreateCELLReport(d, d.lCELL, d.lSMP, d.lCHN, w.tabCellReport)
        Assert.Contains("CHN: GFP; Cells: 2; Selection: All detected objects", r.strCellReport)
        Assert.Contains(vbCrLf + "9" + vbTab + "beta", r.strCellReport)
    End Sub

    <Fact>
    Public Sub WindowLoadsIM3AppliesDefinitionsAndOpensReports()
        Dim d As Data = MakeData()
        For Each c In d.lCHN
            c.Method = New ImageProcessingMethod
            c.ImgRefID = c.ID
            c.ImgAddID.AddRange(c.ImgAddName.Select(Function(x) 1))
        Next
        For Each f In d.lFOV
            f.Ext.AddRange({".png", ".png"})
        Next
        d.lCHNip = d.lCHN
        Dim fn As String = Path.Combine(Path.GetTempPath(), "anatest_" + Guid.NewGuid.ToString("N") + ".IM3")
        d.WriteIM3(fn)
        StartFFN = fn
        Dim w As New frmAnalyzeIM
        Try
            w.Show()
            ' The file holds no definitions: every object inside the frame is in the Set.
            Assert.Equal({"DAPI", "GFP"}, w.lbCHN.Items.Cast(Of String))
            Assert.Equal(5D, w.nudCFBottom.Value)
            Assert.Contains("DAPI: Set 5, SubSet 0 of 8 objects", w.txtResult.Text)

            w.txtDefSet.Text = "Area > 6"
            w.txtDefSubSet.Text = "MGV >= 100"
            w.cmdApply.PerformClick()
            Assert.Contains("DAPI: Set 4, SubSet 2 of 8 objects" + vbNewLine + "GFP: Set 2, SubSet 0 of 2 objects", w.txtResult.Text)

            ' Rejected: Flee's message, and definitions, frame and cells stay as they were.
            w.txtDefSet.Text = "Area >"
            w.nudCFLeft.Value = 0
            w.cmdApply.PerformClick()
            Assert.Contains("DAPI: SyntaxError", w.txtResult.Text)
            Assert.Equal("Area > 6", w.myData.lCHN(0).DefSet)
            Assert.Equal(5, w.myData.CF_offset_Left)
            Assert.Equal(ExpSet.Take(8), w.myData.lCELL.Take(8).Select(Function(o) o.ValSet))

            w.TabControl.SelectedTab = w.tabSMPReport
            w.cmdSMPReport.PerformClick()
            Dim t As frmText = Application.OpenForms.OfType(Of frmText).Last
            Assert.Equal("3", Column(t.Message, "alpha", "DAPI", "Nr_Set"))
            t.Close()
            w.TabControl.SelectedTab = w.tabCellReport
            w.cmdCellReport.PerformClick()
            t = Application.OpenForms.OfType(Of frmText).Last
            Assert.Contains("Cell Report for CHN: DAPI; Cells: 3; Selection: Set", t.Message)
            t.Close()
        Finally
            w.Close()
            File.Delete(fn)
        End Try
    End Sub

End Class
