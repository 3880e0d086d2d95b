''' <summary>
''' Processing channels, image processing and the .IM3 file, run through Data as frmCreateIM
''' calls it: AnalyzeDirectory, CreateDefaultIPMs, channels built as cmdAddIPCHN_Click builds
''' them, DoImageProcessing.
''' </summary>
Public Class ImageProcessingTests
    Inherits TestFolder

    ' Three discs of radius 5 (81 pixels each).
    Private ReadOnly discs As Integer(,) = {{9, 10, 5}, {29, 12, 5}, {18, 29, 5}}

    ''' <summary>Writes a 40x40 PNG whose grey value at (x, y) is f(x, y, inDisc).</summary>
    Private Sub Img(ByVal name As String, ByVal d As Integer(,), ByVal f As Func(Of Integer, Integer, Boolean, Integer))
        WriteImage(name, Function(x, y) f(x, y, Enumerable.Range(0, d.GetLength(0)).Any(
                                               Function(k) (x - d(k, 0)) ^ 2 + (y - d(k, 1)) ^ 2 <= d(k, 2) ^ 2)))
    End Sub

    Private Function Prepare() As Data
        Dim d As New Data
        d.AnalyzeDirectory(Folder, False)
        Assert.True(d.DirectoryIsOk, d.DirectoryStatus)
        d.CreateDefaultIPMs()
        Return d
    End Function

    ''' <summary>Adds a processing channel the way cmdAddIPCHN_Click builds it.</summary>
    Private Sub AddChannel(ByVal d As Data, ByVal name As String, ByVal ref As String, ByVal m As ImageProcessingMethod,
                           Optional ByVal add As String = Nothing, Optional ByVal bin As String = Nothing)
        Dim names As List(Of String) = d.lCHN.Select(Function(c) c.FileName).ToList
        Dim ch As New CHN With {.ID = d.lCHNip.Count, .IDold = names.IndexOf(ref), .Method = m, .Color = m.IPM_color,
                                .UsrName = name, .ImgRefName = ref, .FileName = ref, .ImgRefID = names.IndexOf(ref)}
        If bin IsNot Nothing Then ch.ImgBinName = bin : ch.ImgBinID = names.IndexOf(bin)
        If add IsNot Nothing Then ch.ImgAddName.Add(add) : ch.ImgAddID.Add(names.IndexOf(add))
        d.lCHNip.Add(ch)
    End Sub

    Private Function Fixed(ByVal level As Integer) As ImageProcessingMethod
        Return New ImageProcessingMethod With {.IPM_Name = "test", .Seg_ThresholdFixedOffset = level}
    End Function

    Private Function IM3Files() As String()
        Return Directory.GetFiles(Folder, "*.IM3")
    End Function

    <Fact>
    Public Sub DiscsGiveCellsWithTheirMeasuresAndTheIM3ReadsBack()
        For Each fov In {"001", "002"}
            Img("001_" & fov & "_DAPI_SmpA_100.png", discs, Function(x, y, inD) If(inD, 200, 20))
            Img("001_" & fov & "_GFP_SmpA_50.png", discs, Function(x, y, inD) If(inD, 120, 30))
        Next
        Dim d As Data = Prepare()
        Assert.Contains("Fixed threshold", d.lIPM.Select(Function(m) m.IPM_Name))
        Dim reports As New List(Of String), progress As New List(Of Double), titles As New List(Of String)
        AddHandler d.UpdateReport, Sub(s) reports.Add(s)
        AddHandler d.UpdateProgres, Sub(p) progress.Add(p)
        AddHandler d.UpdateTitle, Sub(s) titles.Add(s)
        ' The preset method as a user leaves it on the form, with the level between 20 and 200.
        Dim meth As ImageProcessingMethod = d.lIPM.First(Function(m) m.IPM_Name = "Fixed threshold")
        meth.Seg_ThresholdFixedOffset = 110
        AddChannel(d, "Nuclei", "DAPI", meth, add:="GFP")

        Assert.True(d.DoImageProcessing())

        Assert.Equal(100.0, progress.Last)
        Assert.Equal(2, reports.Where(Function(s) s.Contains("FOV 00") And s.Contains("Nuclei = 3 cells")).Count)
        Assert.NotEmpty(titles)
        Assert.Equal(6, d.lCELL.Count)
        For Each cl In d.lCELL
            Assert.InRange(cl.AreaOC, 75, 90)
            Assert.InRange(cl.Circularity, 0.8, 1.0)
            Assert.InRange(cl.MGV, 190, 200)
            Assert.Equal(200, cl.MGV10max)
            Assert.InRange(cl.MGVbg, 20, 23)
            Assert.InRange(cl.lAddMGV(0), 112, 120)
            Assert.InRange(cl.VolZpx, cl.AreaOC * 190, cl.AreaOC * 200)
            Assert.InRange(cl.VolFpx, 4 / 3 * Math.PI * 4.9 ^ 3, 4 / 3 * Math.PI * 5.4 ^ 3)
        Next
        Assert.Equal(New Integer() {0, 0, 0, 1, 1, 1}, d.lCELL.Select(Function(c) c.FOVID_fk).ToArray)
        For i As Integer = 0 To 5
            Assert.InRange(d.lCELL(i).X, discs(i Mod 3, 0) - 0.5, discs(i Mod 3, 0) + 0.5)
            Assert.InRange(d.lCELL(i).Y, discs(i Mod 3, 1) - 0.5, discs(i Mod 3, 1) + 0.5)
        Next

        ' The .IM3 in the image folder, named in the report, reads back as the analysis needs it.
        Dim fn As String = IM3Files.Single
        Assert.Contains(reports, Function(s) s.Contains(Path.GetFileName(fn)))
        Dim r As New Data
        Assert.True(r.ReadIM3(fn))
        Assert.Equal(Path.GetFullPath(Folder), r.DirImages)
        Assert.Equal({"Nuclei"}, r.lCHN.Select(Function(c) c.UsrName))
        Assert.Equal("DAPI", r.lCHN(0).ImgRefName)
        Assert.Equal({"GFP"}, r.lCHN(0).ImgAddName)
        Assert.Equal(110, r.lCHN(0).Method.Seg_ThresholdFixedOffset)
        Assert.Equal(meth.IPM_color.ToArgb, r.lCHN(0).Color.ToArgb)
        Assert.Equal({"001", "002"}, r.lFOV.Select(Function(f) f.strFOVNr))
        Assert.Equal({100.0F}, r.lFOV(1).ET)
        Assert.Equal("SmpA", r.lSMP.Single.Name)
        Assert.True(File.Exists(Path.Combine(r.DirImages, r.GetImageFN(r.lSMP(0), r.lFOV(1), r.lCHN(0)))))
        Assert.Equal(d.lCELL.Count, r.lCELL.Count)
        For i As Integer = 0 To d.lCELL.Count - 1
            Assert.Equal({d.lCELL(i).FOVID_fk, d.lCELL(i).AreaOC, d.lCELL(i).X, d.lCELL(i).MGV, d.lCELL(i).Circularity, d.lCELL(i).lAddMGV10max(0)},
                         {r.lCELL(i).FOVID_fk, r.lCELL(i).AreaOC, r.lCELL(i).X, r.lCELL(i).MGV, r.lCELL(i).Circularity, r.lCELL(i).lAddMGV10max(0)})
        Next
        ' A file that is no .IM3 is refused.
        Assert.False(New Data().ReadIM3(Path.Combine(Folder, "001_001_DAPI_SmpA_100.png")))
    End Sub

    <Fact>
    Public Sub DynamicThresholdInvertRemoveRegionsAndBinaryImageChangeTheResult()
        ' A: discs 80 above a background rising from 0 to 156 left to right; B: dark discs on a
        ' bright background; C: discs of 13, 81 and 197 pixels.
        Img("001_001_A_S_1.png", discs, Function(x, y, inD) 4 * x + If(inD, 80, 0))
        Img("001_001_B_S_1.png", discs, Function(x, y, inD) If(inD, 20, 200))
        Img("001_001_C_S_1.png", {{8, 8, 2}, {29, 12, 5}, {15, 28, 8}}, Function(x, y, inD) If(inD, 255, 0))
        Dim d As Data = Prepare()
        AddChannel(d, "A fixed", "A", Fixed(100))
        Dim dyn As ImageProcessingMethod = Fixed(0)
        dyn.Seg_ThresholdFixed = False : dyn.Seg_ThresholdDynamic = True
        dyn.Seg_ThresholdDynamicKernelSize = 15 : dyn.Seg_ThresholdDynamicOffset = 20
        AddChannel(d, "A dynamic", "A", dyn)
        AddChannel(d, "B", "B", Fixed(100))
        Dim inv As ImageProcessingMethod = Fixed(100)
        inv.Pre_Invert = True
        AddChannel(d, "B inverted", "B", inv)
        AddChannel(d, "C", "C", Fixed(100))
        Dim rr As ImageProcessingMethod = Fixed(100)
        rr.Post_RemoveRegions = True : rr.Post_RemoveRegionsMin = 30 : rr.Post_RemoveRegionsMax = 150
        AddChannel(d, "C removed", "C", rr)
        Dim bm As ImageProcessingMethod = Fixed(1000)
        bm.Seg_UseBinaryMaskImage = True
        AddChannel(d, "C on A", "A", bm, bin:="C")

        Assert.True(d.DoImageProcessing())

        Dim areas = Function(c As Integer) d.lCELL.Where(Function(o) o.CHNID_fk = c).Select(Function(o) CInt(o.AreaOC)).OrderBy(Function(a) a).ToArray
        ' The fixed level merges the bright right half with its disc; the dynamic one finds the discs.
        Assert.Contains(areas(0), Function(a) a > 300)
        Assert.Equal({81, 81, 81}, areas(1))
        ' Without invert the bright background is the one object; inverted, the dark discs are
        ' found and measured on the original grey values.
        Assert.Equal({1600 - 3 * 81}, areas(2))
        Assert.Equal({81, 81, 81}, areas(3))
        Assert.All(d.lCELL.Where(Function(o) o.CHNID_fk = 3), Sub(o) Assert.Equal(20, o.MGV))
        Assert.Equal({13, 81, 197}, areas(4))
        Assert.Equal({81}, areas(5))
        ' The binary image gives the objects (a level of 1000 would find none), the reference the grey values.
        Assert.Equal({13, 81, 197}, areas(6))
        Assert.Equal(4 * 29 + 80, d.lCELL.Single(Function(o) o.CHNID_fk = 6 And o.AreaOC = 81).MGV, 0)
    End Sub

    <Fact>
    Public Sub CancelUnreadableImageAndDeselectedFOV()
        For Each fov In {"001", "002"}
            Img("001_" & fov & "_DAPI_SmpA_1.png", discs, Function(x, y, inD) If(inD, 200, 20))
        Next
        Dim d As Data = Prepare()
        AddChannel(d, "Nuclei", "DAPI", Fixed(100))
        Dim reports As New List(Of String)
        AddHandler d.UpdateReport, Sub(s) reports.Add(s)

        ' Cancel pressed while the first FOV runs: stops before the second, writes no .IM3.
        AddHandler d.UpdateProgres, Sub(p) If p > 0 Then d.CancelImageProcessing = True
        Assert.False(d.DoImageProcessing())
        Assert.Equal(3, d.lCELL.Count)
        Assert.Empty(IM3Files)

        ' An image that cannot be read is reported and stops the run.
        d.CancelImageProcessing = False
        File.Delete(Path.Combine(Folder, "001_001_DAPI_SmpA_1.png"))
        Assert.False(d.DoImageProcessing())
        Assert.Contains(reports, Function(s) s.Contains("001_001_DAPI_SmpA_1.png"))
        Assert.Empty(IM3Files)

        ' A deselected FOV is not processed (its image is not even read).
        d.CancelImageProcessing = False
        d.lFOV(0).SelUSR = False
        Assert.True(d.DoImageProcessing())
        Assert.Equal({1, 1, 1}, d.lCELL.Select(Function(o) o.FOVID_fk))
    End Sub

End Class
