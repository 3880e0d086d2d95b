''' <summary>
''' The data of one image folder: its samples, FOVs and image channels, the processing channels
''' and methods, and the cells found. Report lines, progress and a status title go out through
''' the events while it works.
''' </summary>
Partial Public Class Data

    Public Event UpdateReport(ByVal s As String)
    Public Event UpdateProgres(ByVal d As Double)
    Public Event UpdateTitle(ByVal s As String)

    Public lCHN As New List(Of CHN)
    Public lSMP As New List(Of SMP)
    Public lFOV As New List(Of FOV)
    Public lIPM As New List(Of ImageProcessingMethod)
    Public lCHNip As New List(Of CHN)
    Public lCELL As New List(Of CELL)

    Public DirImages As String = ""
    Public DirectoryStatus As String = ""
    Public DirectoryIsOk As Boolean

    ''' <summary>
    ''' One entry per image channel: True once AIQC_image_analysis has filled QCpara for it.
    ''' </summary>
    Public AIQCdone() As Boolean

    Public CancelImageProcessing As Boolean

    ''' <summary>
    ''' The counting frame: pixels cut off at each image border. A cell counts in the Set only
    ''' when its centre lies inside the frame.
    ''' </summary>
    Public CF_offset_Left As Integer
    Public CF_offset_Right As Integer
    Public CF_offset_Top As Integer
    Public CF_offset_Bottom As Integer

    ''' <summary>
    ''' Reads an image file as grey values, indexed (x, y). A pixel's grey value is the
    ''' brightest of its colour components, so a single-colour fluorescence image keeps its
    ''' full range of 0 to 255.
    ''' </summary>
    Public Shared Function GetGreyValues(ByVal FileName As String) As Single(,)
        Using img As Image = Image.FromFile(FileName), bmp As New Bitmap(img)
            Dim w As Integer = bmp.Width
            Dim h As Integer = bmp.Height
            Dim grey(w - 1, h - 1) As Single
            Dim bd As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Dim px(bd.Stride * h - 1) As Byte
            Runtime.InteropServices.Marshal.Copy(bd.Scan0, px, 0, px.Length)
            bmp.UnlockBits(bd)
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim i As Integer = y * bd.Stride + x * 4
                    grey(x, y) = Math.Max(px(i), Math.Max(px(i + 1), px(i + 2)))
                Next
            Next
            Return grey
        End Using
    End Function

    ''' <summary>
    ''' The file name of each image found by AnalyzeDirectory, exactly as written in DirImages,
    ''' keyed "FOVID_CHNID".
    ''' </summary>
    Private dicFileNames As New Dictionary(Of String, String)

    ''' <summary>
    ''' File extensions taken as images; other files (e.g. the .IM3) are listed as ignored.
    ''' </summary>
    Private Shared ReadOnly ImageExtensions() As String = {".jpg", ".jpeg", ".tif", ".tiff", ".png", ".bmp", ".gif"}

    ''' <summary>
    ''' One image file of the naming scheme, split into its parts.
    ''' </summary>
    Private Class ImageFile
        Public SMPNr, FOVNr, CHNName, SMPName, Ext, FileName As String
        Public ET As Single
    End Class

    ''' <summary>
    ''' Reads the image folder and fills DirImages, lSMP, lFOV and lCHN from the image names
    ''' SSS_FFF_channelname_samplename_ET.ext (the channel name holds no underscore, the sample
    ''' name may; ET is read invariantly, e.g. 0.5). With AskForDirectory a folder dialog starting
    ''' at Folder picks the folder. DirectoryStatus reports the folder, samples, channels and every
    ''' problem (image outside the scheme, a FOV lacking a channel or holding one twice, a sample
    ''' number with two names, an unreadable image); DirectoryIsOk is True when images were found
    ''' and there is no problem.
    ''' </summary>
    Public Sub AnalyzeDirectory(ByVal Folder As String, ByVal AskForDirectory As Boolean)
        DirectoryIsOk = False
        If AskForDirectory Then
            Using dlg As New FolderBrowserDialog
                dlg.Description = "Select the image folder (names SSS_FFF_channelname_samplename_ET.ext)"
                dlg.SelectedPath = Folder
                If dlg.ShowDialog() <> DialogResult.OK Then
                    DirectoryStatus = "No image folder was selected."
                    Exit Sub
                End If
                Folder = dlg.SelectedPath
            End Using
        End If
        DirImages = Folder

        Dim problems As New List(Of String)
        Dim ignored As New List(Of String)
        Dim files As New List(Of ImageFile)
        For Each ffn As String In Directory.GetFiles(Folder).OrderBy(Function(s) s, StringComparer.Ordinal)
            Dim fn As String = Path.GetFileName(ffn)
            If Not ImageExtensions.Contains(Path.GetExtension(fn).ToLowerInvariant) Then
                ignored.Add(fn)
                Continue For
            End If
            Dim parts() As String = Path.GetFileNameWithoutExtension(fn).Split("_"c)
            Dim et As Single
            If parts.Length < 5 OrElse Not IsNr3(parts(0)) OrElse Not IsNr3(parts(1)) OrElse parts(2) = "" OrElse
               Not Single.TryParse(parts.Last, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, et) Then
                problems.Add("file outside the naming scheme: " & fn)
                Continue For
            End If
            files.Add(New ImageFile With {.SMPNr = parts(0), .FOVNr = parts(1), .CHNName = parts(2),
                      .SMPName = String.Join("_", parts, 3, parts.Length - 4), .ET = et,
                      .Ext = Path.GetExtension(fn), .FileName = fn})
        Next

        For Each name As String In files.Select(Function(f) f.CHNName).Distinct.OrderBy(Function(s) s, StringComparer.Ordinal)
            lCHN.Add(New CHN With {.ID = lCHN.Count, .FileName = name})
        Next

        For Each gSMP In files.GroupBy(Function(f) f.SMPNr).OrderBy(Function(g) g.Key)
            Dim names As List(Of String) = gSMP.Select(Function(f) f.SMPName).Distinct.ToList
            If names.Count > 1 Then problems.Add("sample " & gSMP.Key & " has more than one name: " & String.Join(", ", names))
            Dim oSMP As New SMP With {.ID = lSMP.Count, .strSMPNr = gSMP.Key, .Name = names(0)}
            lSMP.Add(oSMP)
            For Each gFOV In gSMP.GroupBy(Function(f) f.FOVNr).OrderBy(Function(g) g.Key)
                Dim oFOV As New FOV With {.ID = lFOV.Count, .SMPID_fk = oSMP.ID, .strFOVNr = gFOV.Key}
                For Each oCHN As CHN In lCHN
                    Dim imgs As List(Of ImageFile) = gFOV.Where(Function(f) f.CHNName = oCHN.FileName).ToList
                    If imgs.Count = 0 Then
                        problems.Add("FOV " & gSMP.Key & "_" & gFOV.Key & " lacks an image of channel " & oCHN.FileName)
                        oFOV.Ext.Add("")
                        oFOV.ET.Add(0)
                    Else
                        If imgs.Count > 1 Then problems.Add("FOV " & gSMP.Key & "_" & gFOV.Key & " has more than one image of channel " & oCHN.FileName & ": " & String.Join(", ", imgs.Select(Function(f) f.FileName)))
                        oFOV.Ext.Add(imgs(0).Ext)
                        oFOV.ET.Add(imgs(0).ET)
                        dicFileNames(oFOV.ID & "_" & oCHN.ID) = imgs(0).FileName
                    End If
                    oFOV.QCpara.Add(New FOV.QCparameter)
                Next
                Try
                    Using fs As New FileStream(Path.Combine(Folder, gFOV.First.FileName), FileMode.Open, FileAccess.Read),
                          img As Image = Image.FromStream(fs, False, False)
                        oFOV.ImgWidth = img.Width
                        oFOV.ImgHeight = img.Height
                    End Using
                Catch
                    problems.Add("not a readable image: " & gFOV.First.FileName)
                End Try
                lFOV.Add(oFOV)
            Next
            oSMP.NrFOVs = lFOV.Where(Function(o) o.SMPID_fk = oSMP.ID).Count
            oSMP.GetNrSelFOVs(lFOV)
        Next
        If files.Count = 0 Then problems.Add("no image files named SSS_FFF_channelname_samplename_ET.ext were found")

        Dim sb As New Text.StringBuilder
        sb.AppendLine("Image folder: " & Folder)
        sb.AppendLine(files.Count & " images, " & lSMP.Count & " samples, " & lFOV.Count & " FOVs, " & lCHN.Count & " channels")
        sb.AppendLine()
        sb.AppendLine("Channels:")
        For Each oCHN As CHN In lCHN
            sb.AppendLine("  " & (oCHN.ID + 1) & ": " & oCHN.FileName)
        Next
        sb.AppendLine()
        sb.AppendLine("Samples:")
        For Each oSMP As SMP In lSMP
            sb.AppendLine("  " & oSMP.strSMPNr & ": " & oSMP.Name & " (" & oSMP.NrFOVs & " FOVs)")
        Next
        sb.AppendLine()
        sb.AppendLine("Problems: " & If(problems.Count = 0, "none", CStr(problems.Count)))
        For Each p As String In problems
            sb.AppendLine("  " & p)
        Next
        If ignored.Count > 0 Then sb.AppendLine("Ignored (not images): " & String.Join(", ", ignored))
        sb.AppendLine()
        DirectoryIsOk = (problems.Count = 0)
        sb.AppendLine(If(DirectoryIsOk, "The directory is OK.", "The directory is NOT OK: rename or remove the files named above."))
        DirectoryStatus = sb.ToString
    End Sub

    Private Shared Function IsNr3(ByVal s As String) As Boolean
        Return s.Length = 3 AndAlso s.All(Function(c) Char.IsDigit(c))
    End Function

    ''' <summary>
    ''' The image file name (in DirImages) of the given sample, FOV and channel. A FOV not read by
    ''' AnalyzeDirectory (e.g. loaded from an .IM3) gets the name built from the scheme.
    ''' </summary>
    Public Function GetImageFN(ByVal oSMP As SMP, ByVal oFOV As FOV, ByVal oCHN As CHN) As String
        Dim fn As String = Nothing
        If dicFileNames.TryGetValue(oFOV.ID & "_" & oCHN.ID, fn) Then Return fn
        Return oSMP.strSMPNr & "_" & oFOV.strFOVNr & "_" & oCHN.FileName & "_" & oSMP.Name & "_" &
               oFOV.ET(oCHN.ID).ToString(Globalization.CultureInfo.InvariantCulture) & oFOV.Ext(oCHN.ID)
    End Function

    ' ---- PLACEHOLDERS, replaced by the tree/selection/move work (issue 3) and AIQC (issue 5) ---
    Public Sub GetTreeAndCHNlb_IM_Creation(ByVal tv As TreeView, ByVal lb As ListBox)
    End Sub

    Public Sub SelectMoveSamples(ByVal tv As TreeView, ByVal Move As Boolean, ByVal Samples As Boolean, ByVal [Select] As Boolean,
                                 ByVal Dir As String, ByVal Condition As String,
                                 ByVal MoveFromList As List(Of String), ByVal MoveToList As List(Of String))
    End Sub

    Public Sub AIQC_image_analysis(ByVal CHNid As Integer)
    End Sub

End Class
