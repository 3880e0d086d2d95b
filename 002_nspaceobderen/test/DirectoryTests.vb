''' <summary>
''' Directory analysis, image browser tree and sample/FOV selection, through Data as frmCreateIM calls it.
''' </summary>
Public Class DirectoryTests
    Inherits TestFolder

    ''' <summary>
    ''' Writes a 40x30 image, grey 100 everywhere.
    ''' </summary>
    Private Overloads Sub WriteImage(ByVal Name As String)
        ' The width of 40 and height of 30 differ, so the checks on ImgWidth and ImgHeight would
        ' catch the two sizes being swapped.
        WriteImage(Name, Function(x, y) 100, 40, 30)
    End Sub

    Private Sub WriteConsistentFolder()
        ' Each name is sample number, FOV number, channel, sample name and exposure time joined by
        ' underscores: two samples with two FOVs each, both in channels 2 and 3, one sample as
        ' JPEG and one as PNG.
        For Each n In {"012_003_2_S12_0.jpg", "012_003_3_S12_0.jpg", "012_004_2_S12_0.jpg", "012_004_3_S12_0.jpg",
                       "013_001_2_kd_A_0.5.png", "013_001_3_kd_A_150.png", "013_002_2_kd_A_0.5.png", "013_002_3_kd_A_150.png"}
            WriteImage(n)
        Next
    End Sub

    <Fact>
    Public Sub ConsistentFolderGivesSamplesFOVsChannelsAndFileNames()
        WriteConsistentFolder()
        ' A non-image .IM3 file lies in the folder, and the folder must still be judged ok.
        File.WriteAllText(Path.Combine(Folder, "result.IM3"), "not an image")
        Dim d As New Data
        d.AnalyzeDirectory(Folder, False)

        Assert.True(d.DirectoryIsOk, d.DirectoryStatus)
        Assert.Equal(Folder, d.DirImages)
        Assert.Equal({"2", "3"}, d.lCHN.Select(Function(c) c.FileName))
        Assert.Equal({"012:S12", "013:kd_A"}, d.lSMP.Select(Function(s) s.strSMPNr & ":" & s.Name))
        ' FOVs come grouped by sample, so index 2 is 013_001, the f2 used below.
        Assert.Equal({"003", "004", "001", "002"}, d.lFOV.Select(Function(f) f.strFOVNr))
        Assert.Equal({0, 0, 1, 1}, d.lFOV.Select(Function(f) f.SMPID_fk))
        Assert.True(d.lFOV.Select(Function(f, i) f.ID = i).All(Function(b) b) And d.lSMP(1).ID = 1 And d.lCHN(1).ID = 1)
        Assert.Equal(2, d.lSMP(1).NrFOVs)
        Dim f2 As FOV = d.lFOV(2)
        ' One exposure time per channel, parsed from the last field: 0.5 from channel 2 and 150
        ' from channel 3.
        Assert.Equal({0.5F, 150.0F}, f2.ET)
        Assert.Equal({".png", ".png"}, f2.Ext)
        Assert.Equal(40, f2.ImgWidth)
        Assert.Equal(30, f2.ImgHeight)
        Assert.Contains("kd_A (2 FOVs)", d.DirectoryStatus)

        ' the exact names as written, "0.5" and "150", not rebuilt from the numbers
        Assert.Equal("013_002_2_kd_A_0.5.png", d.GetImageFN(d.lSMP(1), d.lFOV(3), d.lCHN(0)))
        Dim fn As String = d.GetImageFN(d.lSMP(1), f2, d.lCHN(1))
        Assert.Equal("013_001_3_kd_A_150.png", fn)
        Assert.True(File.Exists(Path.Combine(d.DirImages, fn)))
    End Sub

    <Fact>
    Public Sub ProblemsAreReportedAndMakeTheFolderNotOk()
        WriteConsistentFolder()
        ' Each of the next steps adds one problem: a name outside the pattern, an exposure time
        ' that is no number, a FOV without its channel 3 image, and a sample number used with a
        ' second name.
        WriteImage("overview.png")
        WriteImage("014_001_2_X_abc.png")
        File.Delete(Path.Combine(Folder, "012_004_3_S12_0.jpg"))
        WriteImage("013_003_2_other_0.png")
        WriteImage("013_003_3_other_0.png")
        Dim d As New Data
        d.AnalyzeDirectory(Folder, False)

        Assert.False(d.DirectoryIsOk)
        Assert.Contains("overview.png", d.DirectoryStatus)
        Assert.Contains("014_001_2_X_abc.png", d.DirectoryStatus)
        Assert.Contains("012_004 lacks an image of channel 3", d.DirectoryStatus)
        Assert.Contains("013 has more than one name", d.DirectoryStatus)

        Dim empty As New Data
        ' A folder with no images is not ok either.
        empty.AnalyzeDirectory(Directory.CreateDirectory(Path.Combine(Folder, "empty")).FullName, False)
        Assert.False(empty.DirectoryIsOk)
    End Sub

    <Fact>
    Public Sub TreeAndSelectionByNameQueryAndOfAllFOVs()
        WriteConsistentFolder()
        Dim d As New Data
        d.AnalyzeDirectory(Folder, False)
        Dim tv As New TreeView With {.CheckBoxes = True}
        Dim lb As New ListBox
        d.GetTreeAndCHNlb_IM_Creation(tv, lb)
        Assert.Equal({"2", "3"}, lb.Items.Cast(Of String))
        ' Sample nodes are named by sample ID and their child nodes by FOV ID, and the text counts
        ' selected over total FOVs.
        Assert.Equal({"0", "1"}, tv.Nodes.Cast(Of TreeNode).Select(Function(n) n.Name))
        Assert.Equal("013: kd_A (2/2)", tv.Nodes(1).Text)
        Assert.Equal({"2", "3"}, tv.Nodes(1).Nodes.Cast(Of TreeNode).Select(Function(n) n.Name))

        Dim mf As New List(Of String), mt As New List(Of String)
        d.SelectMoveSamples(tv, False, True, False, Folder, "", mf, mt)
        ' After the query "kd", only sample 013, named kd_A, is checked, both in the tree and in
        ' SelUSR of lSMP.
        d.SelectMoveSamples(tv, False, True, True, Folder, "kd", mf, mt)
        Assert.Equal({False, True}, tv.Nodes.Cast(Of TreeNode).Select(Function(n) n.Checked))
        Assert.Equal({False, True}, d.lSMP.Select(Function(s) s.SelUSR))

        ' With the third flag False every FOV loses its selection, the sample text drops to 0/2 on
        ' an OrangeRed background, and mf stays empty.
        d.SelectMoveSamples(tv, False, False, False, Folder, "", mf, mt)
        Assert.True(d.lFOV.All(Function(f) Not f.SelUSR) And tv.Nodes(1).Nodes.Cast(Of TreeNode).All(Function(n) Not n.Checked))
        Assert.Equal("012: S12 (0/2)", tv.Nodes(0).Text)
        Assert.Equal(Color.OrangeRed, tv.Nodes(0).BackColor)
        Assert.Empty(mf)
    End Sub

End Class
