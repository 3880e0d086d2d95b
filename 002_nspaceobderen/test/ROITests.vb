''' <summary>
''' Tests how Visualization.NewROI measures a region of interest, and the ROI and sample reports
''' that Report builds, on a Data filled by hand rather than by AnalyzeDirectory. MakeData writes
''' the two images of FOV 0 and fills the channel, sample and FOV lists with IDs equal to their list
''' indexes. AddCell appends cells in the same way. The reports are tab-separated text whose header
''' line starts with NAME and has a group line above it, and Column reads one value by that pair of
''' headers and a key field.
''' </summary>
Public Class ROITests
    Inherits TestFolder

    Private ReadOnly vis As New Visualization

    ' An L-shaped polygon: the square 10..30 without its lower right quarter 20..30.
    Private ReadOnly L As Point() = {New Point(10, 10), New Point(30, 10), New Point(30, 20), New Point(20, 20), New Point(20, 30), New Point(10, 30)}

    ''' <summary>
    ''' One sample with FOVs 0 and 1 and two processing channels whose reference images (FOV 0)
    ''' are A: 100 with a 200 block at 15..24, and B: 60 everywhere.
    ''' </summary>
    Private Function MakeData() As Data
        ' The 200 block covers x and y from 15 to 24; the L lacks the block's 5 by 5 corner from
        ' 20 upward, which leaves 75 block pixels inside the polygon.
        WriteImage("001_001_A_mouse_100.png", Function(x, y) If(x >= 15 And x < 25 And y >= 15 And y < 25, 200, 100))
        WriteImage("001_001_B_mouse_100.png", Function(x, y) 60)
        ' Only FOV 0 has image files, named by sample number, FOV number, channel FileName, sample
        ' name and exposure time; FOV 1 only holds cells and marks that the checks expect to be
        ' left out.
        Dim d As New Data With {.DirImages = Folder}
        d.lCHN.Add(New CHN With {.ID = 0, .UsrName = "chA", .FileName = "A", .Color = Color.Red})
        d.lCHN.Add(New CHN With {.ID = 1, .UsrName = "chB", .FileName = "B", .Color = Color.Green})
        d.lSMP.Add(New SMP With {.ID = 0, .Name = "mouse", .strSMPNr = "001", .NrFOVs = 2})
        For f = 0 To 1
            d.lFOV.Add(New FOV With {.ID = f, .SMPID_fk = 0, .strFOVNr = "00" + CStr(f + 1), .ImgWidth = 40, .ImgHeight = 40,
                       .ET = New List(Of Single) From {100, 100}, .Ext = New List(Of String) From {".png", ".png"}})
        Next
        Return d
    End Function

    Private Sub AddCell(ByVal d As Data, ByVal chn As Integer, ByVal fov As Integer, ByVal x As Single, ByVal y As Single, ByVal inSet As Boolean)
        ' ValSet decides whether a cell counts in the Nr_Set columns of the ROI report.
        d.lCELL.Add(New CELL With {.ID = d.lCELL.Count, .CHNID_fk = chn, .FOVID_fk = fov, .X = x, .Y = y, .ValSet = inSet, .AreaOC = 4})
    End Sub

    ''' <summary>
    ''' The value in the column (grp, feat) of the two header lines, in the row whose field keyCol
    ''' is key; Nothing when no such row is printed.
    ''' </summary>
    Private Function Column(ByVal rep As String, ByVal keyCol As Integer, ByVal key As String, ByVal grp As String, ByVal feat As String) As String
        Dim ls As String() = rep.Split({vbCrLf}, StringSplitOptions.None)
        Dim i As Integer = Array.FindIndex(ls, Function(s) s.StartsWith("NAME" + vbTab))
        Dim h1 As String() = ls(i - 1).Split(vbTab), h2 As String() = ls(i).Split(vbTab)
        ' First throws when no column has this pair of headers, so a renamed header fails the test
        ' instead of reading a wrong column.
        Dim j As Integer = Enumerable.Range(0, h2.Length).First(Function(n) h1(n) = grp And h2(n) = feat)
        ' Lines with too few fields are passed over, and with no matching row the function returns
        ' Nothing.
        Dim row As String() = ls.Skip(i + 1).Select(Function(s) s.Split(vbTab)).FirstOrDefault(Function(f) f.Length > j AndAlso f(keyCol) = key)
        Return If(row Is Nothing, Nothing, row(j))
    End Function

    <Fact>
    Public Sub NewROIMeasuresPolygonGreyValuesAndCellsOfItsFOV()
        Dim d As Data = MakeData()
        AddCell(d, 0, 0, 25, 15, True)   ' 0: inside
        AddCell(d, 1, 0, 25, 25, True)   ' 1: in the cut-out quarter
        AddCell(d, 0, 1, 15, 15, True)   ' 2: inside, but on FOV 1
        AddCell(d, 1, 0, 12, 28, False)  ' 3: inside, other channel

        ' The L's edges are 20, 10, 10, 10, 10 and 20 pixels long, which gives the perimeter of
        ' 80; its area is 400 less the 100 of the missing quarter.
        Dim r As ROI = vis.NewROI(d, 0, L, "r1", "tumour")

        Assert.True(r.Valid)
        Assert.Equal("mouse", r.SampleName)
        Assert.Equal(300.0F, r.Area)
        Assert.Equal(80.0F, r.Perimeter)
        ' Cells 0 and 3 lie in the polygon on FOV 0, whatever their channel or ValSet; cell 1 is
        ' in the cut-out and cell 2 is on FOV 1.
        Assert.Equal({0, 3}, r.CellsID_fk)
        ' 300 pixels inside, 75 of them in the 200 block: (75*200 + 225*100)/300 = 125; the
        ' brightest 30 are all 200. Channel B reads its own image.
        Assert.Equal({125.0F, 60.0F}, r.MGV)
        Assert.Equal({200.0F, 60.0F}, r.MGV10max)

        ' Two points enclose no area, so this ROI is not valid.
        Assert.False(vis.NewROI(d, 0, {New Point(1, 1), New Point(5, 5)}, "line", "").Valid)
    End Sub

    <Fact>
    Public Sub ROIReportCountsSetCellsAndMarksInsideActiveROIsOnly()
        Dim d As Data = MakeData()
        AddCell(d, 0, 0, 25, 15, True)
        AddCell(d, 0, 0, 12, 12, True)
        AddCell(d, 0, 0, 15, 25, False)  ' inside, not in the Set
        AddCell(d, 1, 0, 12, 28, True)
        AddCell(d, 1, 0, 25, 25, True)   ' outside
        AddCell(d, 0, 1, 15, 15, True)   ' other FOV
        Dim lROI As New List(Of ROI) From {vis.NewROI(d, 0, L, "r1", "tumour"),
            vis.NewROI(d, 0, {New Point(0, 0), New Point(40, 0), New Point(40, 40), New Point(0, 40)}, "r2", "all")}
        lROI(1).deleted = True
        Dim lMarker As New List(Of Marker) From {New Marker With {.ID = 0, .Name = "Dot"}, New Marker With {.ID = 1, .Name = "Star", .Shape = enuShape.Triangle}}
        Dim lMark As New List(Of Mark)
        ' Each row is FOV, X, Y and marker ID: on FOV 0 two Dots and the Star at (28, 12) lie in
        ' the L, the Dot at (25, 25) is in the cut-out, and the other Star is on FOV 1.
        For Each m As Integer() In {({0, 15, 15, 0}), ({0, 12, 25, 0}), ({0, 25, 25, 0}), ({1, 15, 15, 1}), ({0, 28, 12, 1})}
            lMark.Add(New Mark With {.SMPID_fk = 0, .FOVID_fk = m(0), .X = m(1), .Y = m(2), .MarkerID_fk = m(3)})
        Next

        Dim rep As New Report
        Dim tab As New TabPage
        rep.CreateListsOfControlsROI(d.lCHN, tab)
        For Each c In tab.Controls.OfType(Of RCtrlSMP_CHN)
            c.NrSet = True : c.doShow = True
        Next
        rep.CreateROIReport(d, d.lCHN, d.lCELL, d.lSMP, d.lFOV, lROI, lMark, lMarker)
        Dim s As String = rep.strRoiReport

        ' chA counts the cells at (25, 15) and (12, 12) but not the unset one at (15, 25); chB
        ' counts only the one at (12, 28).
        Assert.Equal("2", Column(s, 0, "r1", "chA", "Nr_Set"))
        Assert.Equal("1", Column(s, 0, "r1", "chB", "Nr_Set"))
        Assert.Equal("2", Column(s, 0, "r1", "Marker", "Dot"))
        Assert.Equal("1", Column(s, 0, "r1", "Marker", "Star"))
        Assert.Equal("300", Column(s, 0, "r1", "ROI", "Area"))
        ' r2 is marked deleted, so it has no row and is not counted as active.
        Assert.Null(Column(s, 0, "r2", "ROI", "Area"))
        Assert.Contains("You have drawn 2 ROIs. 1 of them are active.", s)

        ' Before the first ROI is drawn, the report has its headers and no rows.
        rep.CreateROIReport(d, d.lCHN, d.lCELL, d.lSMP, d.lFOV, New List(Of ROI), lMark, lMarker)
        Assert.Contains("You have drawn 0 ROIs. 0 of them are active.", rep.strRoiReport)
    End Sub

    <Fact>
    Public Sub SampleAndFOVReportsCountMarksOfSelectedFOVsByMarker()
        Dim d As Data = MakeData()
        d.lSMP.Add(New SMP With {.ID = 1, .Name = "rat", .strSMPNr = "002", .NrFOVs = 1})
        d.lFOV.Add(New FOV With {.ID = 2, .SMPID_fk = 1, .strFOVNr = "003", .ImgWidth = 40, .ImgHeight = 40})
        Dim lMarker As New List(Of Marker) From {New Marker With {.ID = 0, .Name = "Dot"}, New Marker With {.ID = 1, .Name = "Star"}}
        Dim lMark As New List(Of Mark)
        ' Each row is sample ID, FOV ID and marker ID.
        For Each m As Integer() In {({0, 0, 0}), ({0, 0, 0}), ({0, 1, 1}), ({0, 1, 0}), ({1, 2, 0}), ({1, 2, 1}), ({1, 2, 1})}
            lMark.Add(New Mark With {.SMPID_fk = m(0), .FOVID_fk = m(1), .X = 5, .Y = 5, .MarkerID_fk = m(2)})
        Next
        d.lFOV(1).SelUSR = False

        Dim rep As New Report
        rep.CreateListsOfControlsSMP(d.lCHN, New TabPage)
        ' With True the rows are per FOV, keyed by the FOV number in field 2; with False they are
        ' per sample, keyed by its name in field 0.
        rep.CreateSMPReport(d, d.lCHN, d.lCELL, d.lSMP, d.lFOV, lMark, lMarker, True)
        Dim s As String = rep.strSampleReport
        Assert.Equal("2", Column(s, 2, "001", "Marker", "Dot"))
        Assert.Equal("0", Column(s, 2, "001", "Marker", "Star"))
        ' FOV 002 is deselected, so it gets no row, and its Dot and Star are also left out of the
        ' mouse totals below.
        Assert.Null(Column(s, 2, "002", "Marker", "Dot"))
        Assert.Equal("1", Column(s, 2, "003", "Marker", "Dot"))
        Assert.Equal("2", Column(s, 2, "003", "Marker", "Star"))

        rep.CreateSMPReport(d, d.lCHN, d.lCELL, d.lSMP, d.lFOV, lMark, lMarker, False)
        s = rep.strSampleReport
        Assert.Equal("2", Column(s, 0, "mouse", "Marker", "Dot"))
        Assert.Equal("0", Column(s, 0, "mouse", "Marker", "Star"))
        Assert.Equal("2", Column(s, 0, "rat", "Marker", "Star"))
    End Sub

End Class
