''' <summary>
''' The image processing part of Data: the default methods, the processing run and the
''' metadata file (.IM3).
''' </summary>
Partial Public Class Data

    ''' <summary>
    ''' Fills lIPM with the preset methods that tab C of frmCreateIM lists. All parameters lie
    ''' inside the ranges of the form's NumericUpDown controls.
    ''' </summary>
    Public Sub CreateDefaultIPMs()
        lIPM.Clear()
        lIPM.Add(New ImageProcessingMethod With {
            .IPM_Name = "Fixed threshold", .IPM_color = Color.Cyan, .Preset = True,
            .IPM_Description = "Bright objects on a dark background: smoothed, grey value above a fixed level, holes filled.",
            .Pre_Lowpass = True, .Seg_ThresholdFixedOffset = 50,
            .Post_FillHoles = True,
            .Post_RemoveRegions = True, .Post_RemoveRegionsMin = 10, .Post_RemoveRegionsMax = 100000})
        lIPM.Add(New ImageProcessingMethod With {
            .IPM_Name = "Dynamic threshold", .IPM_color = Color.Lime, .Preset = True,
            .IPM_Description = "Objects on an uneven background: grey value above the local mean (51 px) plus an offset.",
            .Pre_Lowpass = True, .Seg_ThresholdFixed = False, .Seg_ThresholdDynamic = True,
            .Seg_ThresholdDynamicKernelSize = 51, .Seg_ThresholdDynamicOffset = 10,
            .Post_FillHoles = True,
            .Post_RemoveRegions = True, .Post_RemoveRegionsMin = 10, .Post_RemoveRegionsMax = 100000})
        lIPM.Add(New ImageProcessingMethod With {
            .IPM_Name = "Dark objects", .IPM_color = Color.Orange, .Preset = True,
            .IPM_Description = "Dark objects on a bright background: inverted, then grey value above a fixed level.",
            .Pre_Invert = True, .Pre_Lowpass = True, .Seg_ThresholdFixedOffset = 128,
            .Post_FillHoles = True,
            .Post_RemoveRegions = True, .Post_RemoveRegionsMin = 10, .Post_RemoveRegionsMax = 100000})
        lIPM.Add(New ImageProcessingMethod With {
            .IPM_Name = "Binary image", .IPM_color = Color.Yellow, .Preset = True,
            .IPM_Description = "Objects taken from the chosen binary image (bright = object), measured on the reference image.",
            .Seg_UseBinaryMaskImage = True})
    End Sub

    ''' <summary>
    ''' Applies every processing channel of lCHNip to every selected FOV of a selected sample and
    ''' fills lCELL (CHNID_fk = position in lCHNip). Returns False when cancelled between FOVs or
    ''' when an image cannot be read; on success writes the .IM3 into DirImages and returns True.
    ''' </summary>
    Public Function DoImageProcessing() As Boolean
        lCELL = New List(Of CELL)
        If lCHNip.Count = 0 Then
            RaiseEvent UpdateReport("No processing channel defined: add a channel first.")
            Return False
        End If
        Dim lSel As List(Of FOV) = lFOV.Where(Function(o) o.SelUSR And lSMP(o.SMPID_fk).SelUSR).ToList
        RaiseEvent UpdateReport("Image processing of " & lSel.Count & " FOVs with " & lCHNip.Count & " channel(s) started.")
        RaiseEvent UpdateProgres(0)

        For i As Integer = 0 To lSel.Count - 1
            Application.DoEvents()
            If CancelImageProcessing Then
                RaiseEvent UpdateReport("Image processing cancelled by the user.")
                RaiseEvent UpdateTitle("Image processing cancelled")
                Return False
            End If
            Dim oFOV As FOV = lSel(i)
            Dim oSMP As SMP = lSMP(oFOV.SMPID_fk)
            RaiseEvent UpdateTitle("Processing sample " & oSMP.strSMPNr & ", FOV " & oFOV.strFOVNr & " (" & (i + 1) & " of " & lSel.Count & ")")

            ' Grey values of the image channels this FOV needs, by image channel position.
            Dim img As New Dictionary(Of Integer, Single(,))
            Dim line As String = "Sample " & oSMP.strSMPNr & " (" & oSMP.Name & "), FOV " & oFOV.strFOVNr & ":"
            For c As Integer = 0 To lCHNip.Count - 1
                Dim ch As CHN = lCHNip(c)
                Dim useBin As Boolean = ch.Method.Seg_UseBinaryMaskImage And ch.ImgBinID >= 0
                Dim ids As New List(Of Integer) From {ch.ImgRefID}
                ids.AddRange(ch.ImgAddID)
                If useBin Then ids.Add(ch.ImgBinID)
                For Each id As Integer In ids
                    If img.ContainsKey(id) Then Continue For
                    Dim fn As String = Path.Combine(DirImages, GetImageFN(oSMP, oFOV, lCHN(id)))
                    Try
                        img(id) = GetGreyValues(fn)
                    Catch ex As Exception
                        RaiseEvent UpdateReport("ERROR: cannot read the image " & fn & " (" & ex.Message & ")")
                        RaiseEvent UpdateTitle("Image processing stopped")
                        Return False
                    End Try
                Next
                Dim mask As Boolean(,) = Segment(img(ch.ImgRefID), If(useBin, img(ch.ImgBinID), Nothing), ch.Method)
                Dim lAdd As List(Of Single(,)) = ch.ImgAddID.Select(Function(id) img(id)).ToList
                Dim n As Integer = AddCells(c, oFOV, mask, img(ch.ImgRefID), lAdd, ch.Method)
                line &= " " & ch.UsrName & " = " & n & " cells;"
            Next
            RaiseEvent UpdateReport(line)
            RaiseEvent UpdateProgres(100.0 * (i + 1) / lSel.Count)
        Next

        Dim fnIM3 As String = Path.Combine(DirImages, "Metadata_" & Now.ToString("yyyyMMdd_HHmmss") & ".IM3")
        WriteIM3(fnIM3)
        RaiseEvent UpdateReport(lCELL.Count & " cells found. Metadata file written: " & fnIM3)
        RaiseEvent UpdateTitle("Image processing done")
        Return True
    End Function

    ''' <summary>
    ''' The object mask of a reference image: invert, low-pass, then fixed or dynamic threshold
    ''' (or the binary image when bin is given: grey value above 127 is object), then closing,
    ''' opening, dilate and fill holes as the method says.
    ''' </summary>
    Private Shared Function Segment(ByVal ref As Single(,), ByVal bin As Single(,), ByVal m As ImageProcessingMethod) As Boolean(,)
        Dim w As Integer = ref.GetLength(0), h As Integer = ref.GetLength(1)
        Dim g As Single(,) = CType(ref.Clone, Single(,))
        If m.Pre_Invert Then
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    g(x, y) = 255 - g(x, y)
                Next
            Next
        End If
        If m.Pre_Lowpass Then
            For k As Integer = 1 To m.Pre_LowpassIterations
                g = MeanFilter(g, m.Pre_LowpassKernelSize)
            Next
        End If
        Dim loc As Single(,) = Nothing
        If m.Seg_ThresholdDynamic Then loc = MeanFilter(g, m.Seg_ThresholdDynamicKernelSize)

        Dim mask(w - 1, h - 1) As Boolean
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                If bin IsNot Nothing Then
                    mask(x, y) = bin(x, y) > 127
                ElseIf m.Seg_ThresholdDynamic Then
                    mask(x, y) = g(x, y) > loc(x, y) + m.Seg_ThresholdDynamicOffset
                Else
                    mask(x, y) = g(x, y) > m.Seg_ThresholdFixedOffset
                End If
            Next
        Next

        If m.Post_Closing Then mask = Morph(Morph(mask, True, m.Post_ClosingIterations), False, m.Post_ClosingIterations)
        If m.Post_Open Then mask = Morph(Morph(mask, False, m.Post_OpenIterations), True, m.Post_OpenIterations)
        If m.Post_Dilate Then mask = Morph(mask, True, m.Post_DilateIterations)
        If m.Post_FillHoles Then FillHoles(mask)
        Return mask
    End Function

    ''' <summary>
    ''' Mean over a square window of size k (odd: k, even: k + 1) around each pixel; at the
    ''' borders over the part of the window inside the image.
    ''' </summary>
    Private Shared Function MeanFilter(ByVal g As Single(,), ByVal k As Integer) As Single(,)
        Dim w As Integer = g.GetLength(0), h As Integer = g.GetLength(1), r As Integer = k \ 2
        Dim s(w, h) As Double
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                s(x + 1, y + 1) = g(x, y) + s(x, y + 1) + s(x + 1, y) - s(x, y)
            Next
        Next
        Dim o(w - 1, h - 1) As Single
        For y As Integer = 0 To h - 1
            Dim y0 As Integer = Math.Max(0, y - r), y1 As Integer = Math.Min(h - 1, y + r)
            For x As Integer = 0 To w - 1
                Dim x0 As Integer = Math.Max(0, x - r), x1 As Integer = Math.Min(w - 1, x + r)
                o(x, y) = (s(x1 + 1, y1 + 1) - s(x0, y1 + 1) - s(x1 + 1, y0) + s(x0, y0)) / ((x1 - x0 + 1) * (y1 - y0 + 1))
            Next
        Next
        Return o
    End Function

    ''' <summary>
    ''' Dilates (or erodes) the mask n times with a 3x3 square; pixels outside the image are
    ''' ignored.
    ''' </summary>
    Private Shared Function Morph(ByVal mask As Boolean(,), ByVal Dilate As Boolean, ByVal n As Integer) As Boolean(,)
        Dim w As Integer = mask.GetLength(0), h As Integer = mask.GetLength(1)
        For k As Integer = 1 To n
            Dim o(w - 1, h - 1) As Boolean
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim v As Boolean = Not Dilate
                    For yy As Integer = Math.Max(0, y - 1) To Math.Min(h - 1, y + 1)
                        For xx As Integer = Math.Max(0, x - 1) To Math.Min(w - 1, x + 1)
                            If mask(xx, yy) = Dilate Then v = Dilate
                        Next
                    Next
                    o(x, y) = v
                Next
            Next
            mask = o
        Next
        Return mask
    End Function

    ''' <summary>
    ''' Sets every background pixel that is not 4-connected to the image border.
    ''' </summary>
    Private Shared Sub FillHoles(ByVal mask As Boolean(,))
        Dim w As Integer = mask.GetLength(0), h As Integer = mask.GetLength(1)
        Dim outside(w - 1, h - 1) As Boolean
        Dim st As New Stack(Of Integer)
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                If (x = 0 Or y = 0 Or x = w - 1 Or y = h - 1) And Not mask(x, y) Then outside(x, y) = True : st.Push(y * w + x)
            Next
        Next
        Dim dx() As Integer = {1, -1, 0, 0}, dy() As Integer = {0, 0, 1, -1}
        While st.Count > 0
            Dim p As Integer = st.Pop
            For d As Integer = 0 To 3
                Dim nx As Integer = p Mod w + dx(d), ny As Integer = p \ w + dy(d)
                If nx >= 0 AndAlso ny >= 0 AndAlso nx < w AndAlso ny < h AndAlso Not mask(nx, ny) AndAlso Not outside(nx, ny) Then
                    outside(nx, ny) = True
                    st.Push(ny * w + nx)
                End If
            Next
        End While
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                If Not outside(x, y) Then mask(x, y) = True
            Next
        Next
    End Sub

    ''' <summary>
    ''' Turns each 8-connected region of the mask into a CELL of processing channel c in oFOV
    ''' (regions outside Post_RemoveRegionsMin..Max dropped when Post_RemoveRegions), measured on
    ''' the reference image ref and the additional images lAdd. Returns the number of cells.
    ''' </summary>
    Private Function AddCells(ByVal c As Integer, ByVal oFOV As FOV, ByVal mask As Boolean(,), ByVal ref As Single(,),
                              ByVal lAdd As List(Of Single(,)), ByVal m As ImageProcessingMethod) As Integer
        Dim w As Integer = mask.GetLength(0), h As Integer = mask.GetLength(1)
        Dim done(w - 1, h - 1) As Boolean
        Dim regions As New List(Of List(Of Integer))
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                If Not mask(x, y) Or done(x, y) Then Continue For
                Dim reg As New List(Of Integer)
                Dim st As New Stack(Of Integer)
                done(x, y) = True
                st.Push(y * w + x)
                While st.Count > 0
                    Dim p As Integer = st.Pop
                    reg.Add(p)
                    Dim px As Integer = p Mod w, py As Integer = p \ w
                    For ny As Integer = Math.Max(0, py - 1) To Math.Min(h - 1, py + 1)
                        For nx As Integer = Math.Max(0, px - 1) To Math.Min(w - 1, px + 1)
                            If mask(nx, ny) And Not done(nx, ny) Then done(nx, ny) = True : st.Push(ny * w + nx)
                        Next
                    Next
                End While
                If Not m.Post_RemoveRegions OrElse (reg.Count >= m.Post_RemoveRegionsMin And reg.Count <= m.Post_RemoveRegionsMax) Then regions.Add(reg)
            Next
        Next

        ' The final objects (numbered from 1), and the mean grey value of the rest (the background).
        Dim obj(w - 1, h - 1) As Integer
        For i As Integer = 0 To regions.Count - 1
            For Each p In regions(i)
                obj(p Mod w, p \ w) = i + 1
            Next
        Next
        Dim bgSum As Double, bgN As Integer
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                If obj(x, y) = 0 Then bgSum += ref(x, y) : bgN += 1
            Next
        Next

        ' Each object's perimeter: the length of its outline through the midpoints of its pixel
        ' edges (marching squares: every 2x2 window holds a part of the outline of at most one
        ' object, as the objects are 8-connected regions).
        Dim per(regions.Count) As Double
        Dim at As Func(Of Integer, Integer, Integer) = Function(px, py) If(px < 0 OrElse py < 0 OrElse px >= w OrElse py >= h, 0, obj(px, py))
        For y As Integer = -1 To h - 1
            For x As Integer = -1 To w - 1
                Dim q() As Integer = {at(x, y), at(x + 1, y), at(x, y + 1), at(x + 1, y + 1)}
                Dim k As Integer = q.Count(Function(v) v > 0)
                If k = 0 Or k = 4 Then Continue For
                per(q.Max) += If(k <> 2, Math.Sqrt(2) / 2, If((q(0) > 0) = (q(3) > 0), Math.Sqrt(2), 1))
            Next
        Next

        For i As Integer = 0 To regions.Count - 1
            Dim reg As List(Of Integer) = regions(i)
            Dim cl As New CELL With {.ID = lCELL.Count, .CHNID_fk = c, .SMPID_fk = oFOV.SMPID_fk, .FOVID_fk = oFOV.ID}
            Dim sx As Double = 0, sy As Double = 0
            For Each p In reg
                sx += p Mod w : sy += p \ w
            Next
            cl.X = sx / reg.Count
            cl.Y = sy / reg.Count
            cl.AreaOC = reg.Count
            cl.PerimeterOC = per(i + 1)
            cl.Circularity = 4 * Math.PI * reg.Count / (per(i + 1) * per(i + 1))
            cl.VolFpx = 4 / 3 * Math.PI * Math.Pow(reg.Count / Math.PI, 1.5)
            cl.MGVbg = If(bgN > 0, bgSum / bgN, 0)
            MeasureGrey(reg, w, ref, cl.MGV, cl.MGV10max, cl.VolZpx)
            For Each a In lAdd
                Dim mgv, mgv10, sum As Single
                MeasureGrey(reg, w, a, mgv, mgv10, sum)
                cl.lAddMGV.Add(mgv)
                cl.lAddMGV10max.Add(mgv10)
            Next
            lCELL.Add(cl)
        Next
        Return regions.Count
    End Function

    ''' <summary>
    ''' Mean grey value of the region's pixels, mean of their brightest tenth (at least one
    ''' pixel) and their sum.
    ''' </summary>
    Private Shared Sub MeasureGrey(ByVal reg As List(Of Integer), ByVal w As Integer, ByVal g As Single(,),
                                   ByRef MGV As Single, ByRef MGV10max As Single, ByRef Sum As Single)
        Dim v As List(Of Single) = reg.Select(Function(p) g(p Mod w, p \ w)).OrderByDescending(Function(s) s).ToList
        Sum = v.Sum
        MGV = Sum / v.Count
        MGV10max = v.Take(Math.Max(1, v.Count \ 10)).Average
    End Sub

    ' ---- the metadata file ---------------------------------------------------------------------

    ''' <summary>
    ''' Writes the metadata file (.IM3): UTF-8 text, one record per line, fields separated by
    ''' tabs, the first field the record tag; numbers in invariant culture, booleans 1/0. Records
    ''' of one kind follow in list order, so their IDs are their positions.
    ''' <code>
    ''' IM3   version (1)
    ''' DIR   image folder when written (the reader takes the folder of the .IM3 file)
    ''' CF    CF_offset_Left  Right  Top  Bottom
    ''' CHN   UsrName  ImgRefName  ImgRefID  ImgBinName  ImgBinID  Color(ARGB)  [ImgAddName  ImgAddID]...
    ''' IPM   method of the CHN above: IPM_Name  IPM_UserName  IPM_Description  IPM_color  Preset  Pre_*  Seg_*  Post_*
    ''' SMP   Name  strSMPNr  SelUSR  NrFOVs
    ''' FOV   SMPID_fk  strFOVNr  SelUSR  SelectionByUser  ImgWidth  ImgHeight  [ET  Ext]... (one pair per CHN record)
    ''' CELL  CHNID_fk  SMPID_fk  FOVID_fk  X  Y  AreaOC  PerimeterOC  Circularity  MGV  MGV10max  MGVbg  VolFpx  VolZpx  [lAddMGV  lAddMGV10max]...
    ''' </code>
    ''' The CHN records are the processing channels lCHNip; each FOV's ET and Ext are those of
    ''' the channel's reference image, so GetImageFN finds it after ReadIM3.
    ''' </summary>
    Public Sub WriteIM3(ByVal FileName As String)
        Using sw As New StreamWriter(FileName)
            sw.WriteLine("IM3" & vbTab & "1")
            sw.WriteLine("DIR" & vbTab & DirImages)
            sw.WriteLine(Rec("CF", CF_offset_Left, CF_offset_Right, CF_offset_Top, CF_offset_Bottom))
            For Each ch In lCHNip
                Dim r As String = Rec("CHN", ch.UsrName, ch.ImgRefName, ch.ImgRefID, ch.ImgBinName, ch.ImgBinID, ch.Color.ToArgb)
                For k As Integer = 0 To ch.ImgAddName.Count - 1
                    r &= vbTab & Rec(ch.ImgAddName(k), ch.ImgAddID(k))
                Next
                sw.WriteLine(r)
                With ch.Method
                    sw.WriteLine(Rec("IPM", .IPM_Name, .IPM_UserName, .IPM_Description, .IPM_color.ToArgb, .Preset,
                                     .Pre_Invert, .Pre_Lowpass, .Pre_LowpassIterations, .Pre_LowpassKernelSize,
                                     .Seg_ThresholdFixed, .Seg_ThresholdFixedOffset, .Seg_ThresholdDynamic,
                                     .Seg_ThresholdDynamicKernelSize, .Seg_ThresholdDynamicOffset, .Seg_UseBinaryMaskImage,
                                     .Post_Closing, .Post_ClosingIterations, .Post_Open, .Post_OpenIterations,
                                     .Post_Dilate, .Post_DilateIterations, .Post_FillHoles,
                                     .Post_RemoveRegions, .Post_RemoveRegionsMin, .Post_RemoveRegionsMax))
                End With
            Next
            For Each s In lSMP
                sw.WriteLine(Rec("SMP", s.Name, s.strSMPNr, s.SelUSR, s.NrFOVs))
            Next
            For Each f In lFOV
                Dim r As String = Rec("FOV", f.SMPID_fk, f.strFOVNr, f.SelUSR, f.SelectionByUser, f.ImgWidth, f.ImgHeight)
                For Each ch In lCHNip
                    r &= vbTab & Rec(f.ET(ch.ImgRefID), f.Ext(ch.ImgRefID))
                Next
                sw.WriteLine(r)
            Next
            For Each cl In lCELL
                Dim r As String = Rec("CELL", cl.CHNID_fk, cl.SMPID_fk, cl.FOVID_fk, cl.X, cl.Y, cl.AreaOC, cl.PerimeterOC,
                                      cl.Circularity, cl.MGV, cl.MGV10max, cl.MGVbg, cl.VolFpx, cl.VolZpx)
                For k As Integer = 0 To cl.lAddMGV.Count - 1
                    r &= vbTab & Rec(cl.lAddMGV(k), cl.lAddMGV10max(k))
                Next
                sw.WriteLine(r)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Reads a metadata file written by WriteIM3: lCHN becomes its processing channels (lCHNip
    ''' is emptied), with lSMP, lFOV, lCELL, the counting frame offsets, and DirImages = the
    ''' folder of the file. Returns False for a file it cannot read.
    ''' </summary>
    Public Function ReadIM3(ByVal FileName As String) As Boolean
        Dim nCHN As New List(Of CHN), nSMP As New List(Of SMP), nFOV As New List(Of FOV), nCELL As New List(Of CELL)
        Dim cf() As Integer = {0, 0, 0, 0}
        Try
            Dim lines() As String = File.ReadAllLines(FileName)
            If lines.Length = 0 OrElse Not lines(0).StartsWith("IM3" & vbTab) Then Return False
            For Each ln In lines
                Dim v() As String = ln.Split(CChar(vbTab))
                Select Case v(0)
                    Case "CF"
                        cf = {CInt(v(1)), CInt(v(2)), CInt(v(3)), CInt(v(4))}
                    Case "CHN"
                        Dim ch As New CHN With {.ID = nCHN.Count, .UsrName = v(1), .ImgRefName = v(2), .FileName = v(2),
                            .ImgRefID = CInt(v(3)), .IDold = CInt(v(3)), .ImgBinName = v(4), .ImgBinID = CInt(v(5)),
                            .Color = Color.FromArgb(CInt(v(6))), .Method = New ImageProcessingMethod}
                        For k As Integer = 7 To v.Length - 2 Step 2
                            ch.ImgAddName.Add(v(k))
                            ch.ImgAddID.Add(CInt(v(k + 1)))
                        Next
                        nCHN.Add(ch)
                    Case "IPM"
                        With nCHN.Last.Method
                            .IPM_Name = v(1) : .IPM_UserName = v(2) : .IPM_Description = v(3) : .IPM_color = Color.FromArgb(CInt(v(4)))
                            .Preset = v(5) = "1" : .Pre_Invert = v(6) = "1" : .Pre_Lowpass = v(7) = "1"
                            .Pre_LowpassIterations = CInt(v(8)) : .Pre_LowpassKernelSize = CInt(v(9))
                            .Seg_ThresholdFixed = v(10) = "1" : .Seg_ThresholdFixedOffset = CInt(v(11))
                            .Seg_ThresholdDynamic = v(12) = "1" : .Seg_ThresholdDynamicKernelSize = CInt(v(13))
                            .Seg_ThresholdDynamicOffset = CInt(v(14)) : .Seg_UseBinaryMaskImage = v(15) = "1"
                            .Post_Closing = v(16) = "1" : .Post_ClosingIterations = CInt(v(17))
                            .Post_Open = v(18) = "1" : .Post_OpenIterations = CInt(v(19))
                            .Post_Dilate = v(20) = "1" : .Post_DilateIterations = CInt(v(21)) : .Post_FillHoles = v(22) = "1"
                            .Post_RemoveRegions = v(23) = "1" : .Post_RemoveRegionsMin = CInt(v(24)) : .Post_RemoveRegionsMax = CInt(v(25))
                        End With
                    Case "SMP"
                        nSMP.Add(New SMP With {.ID = nSMP.Count, .Name = v(1), .strSMPNr = v(2), .SelUSR = v(3) = "1", .NrFOVs = CInt(v(4))})
                    Case "FOV"
                        Dim f As New FOV With {.ID = nFOV.Count, .SMPID_fk = CInt(v(1)), .strFOVNr = v(2), .SelUSR = v(3) = "1",
                            .SelectionByUser = v(4) = "1", .ImgWidth = CInt(v(5)), .ImgHeight = CInt(v(6))}
                        For k As Integer = 7 To v.Length - 2 Step 2
                            f.ET.Add(Num(v(k)))
                            f.Ext.Add(v(k + 1))
                        Next
                        nFOV.Add(f)
                    Case "CELL"
                        Dim cl As New CELL With {.ID = nCELL.Count, .CHNID_fk = CInt(v(1)), .SMPID_fk = CInt(v(2)), .FOVID_fk = CInt(v(3)),
                            .X = Num(v(4)), .Y = Num(v(5)), .AreaOC = Num(v(6)), .PerimeterOC = Num(v(7)), .Circularity = Num(v(8)),
                            .MGV = Num(v(9)), .MGV10max = Num(v(10)), .MGVbg = Num(v(11)), .VolFpx = Num(v(12)), .VolZpx = Num(v(13))}
                        For k As Integer = 14 To v.Length - 2 Step 2
                            cl.lAddMGV.Add(Num(v(k)))
                            cl.lAddMGV10max.Add(Num(v(k + 1)))
                        Next
                        nCELL.Add(cl)
                End Select
            Next
        Catch
            Return False
        End Try
        lCHN = nCHN : lSMP = nSMP : lFOV = nFOV : lCELL = nCELL
        lCHNip = New List(Of CHN)
        CF_offset_Left = cf(0) : CF_offset_Right = cf(1) : CF_offset_Top = cf(2) : CF_offset_Bottom = cf(3)
        DirImages = Path.GetDirectoryName(Path.GetFullPath(FileName))
        Return True
    End Function

    ''' <summary>
    ''' Joins the values with tabs: numbers in invariant culture (Single round-trip), booleans as 1/0.
    ''' </summary>
    Private Shared Function Rec(ParamArray v() As Object) As String
        Return String.Join(vbTab, v.Select(Function(o) If(TypeOf o Is Boolean, If(CBool(o), "1", "0"),
                                                       If(TypeOf o Is Single, CSng(o).ToString("R", Globalization.CultureInfo.InvariantCulture),
                                                          Convert.ToString(o, Globalization.CultureInfo.InvariantCulture)))))
    End Function

    Private Shared Function Num(ByVal s As String) As Single
        Return Single.Parse(s, Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
