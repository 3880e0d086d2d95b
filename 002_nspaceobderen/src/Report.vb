' Builds tab-separated text reports from measured cells: a per-cell list, a per-ROI table, and a
' per-sample or per-FOV table. Each report starts with a block of channel definitions and
' counting-frame size. The CreateListsOfControls methods place check-box controls on tab pages and
' keep them in private lists. CreateROIReport and CreateSMPReport later read those controls by
' list position and by the names given there, turning their state into one RepCHN per channel, so
' the list method for a tab must run first with the same channel list. Each table report fills
' value arrays through GetStats, then writes two header rows through RepHeaderAdd and one data row
' per selected item, in matching column order. Results are left in the public strings
' strCellReport, strRoiReport and strSampleReport.
Imports System.Text

''' <summary>
''' Keeps state between calls: the control lists from the list-building methods, and the RepCHN
''' lists and marker counts from the latest report run. Each table report replaces lRepROI or
''' lRepSMP and GenFeat on entry, so values from an earlier run are not carried into the next one.
''' </summary>
Public Class Report

    ''' <summary>
    ''' Sample-tab channel controls, one per channel in lCHN order; CreateSMPReport reads them by
    ''' position, so element k must belong to channel k.
    ''' </summary>
    Private lCtrlSMP_C As List(Of RCtrlSMP_CHN)
    ''' <summary>
    ''' Six feature controls per channel for the sample tab, found later by their exact Name such as
    ''' "0Area" or "1MGVp90".
    ''' </summary>
    Private lCtrlSMP_CF As List(Of RCtrlSMP_Feat)
    ''' <summary>
    ''' One control per channel and additional image on the sample tab, named like "0_1MGVadd" for
    ''' channel 0, additional image 1.
    ''' </summary>
    Private lCtrlSMP_CFA As List(Of RCtrlSMP_FeatAdd)

    ''' <summary>
    ''' Per-channel column flags and values of the latest sample or FOV report; element k matches
    ''' channel k of lCHN and the CHNID_fk value k of its cells.
    ''' </summary>
    Private lRepSMP As List(Of RepCHN)

    ''' <summary>
    ''' Marker count tables of the latest table report; recreated at the start of each one, so
    ''' counts start from zero.
    ''' </summary>
    Private GenFeat As RepGenFeat

    ''' <summary>
    ''' ROI-tab counterparts of the sample-tab lists above, filled by CreateListsOfControlsROI and
    ''' read the same way by CreateROIReport.
    ''' </summary>
    Private lCtrlROI_C As List(Of RCtrlSMP_CHN)
    Private lCtrlROI_CF As List(Of RCtrlSMP_Feat)
    Private lCtrlROI_CFA As List(Of RCtrlSMP_FeatAdd)

    ''' <summary>
    ''' Per-channel flags and values of the latest ROI report, one RepCHN per channel in lCHN order.
    ''' </summary>
    Private lRepROI As List(Of RepCHN)

    ''' <summary>
    ''' Output strings; each report method overwrites its own string completely and leaves the other
    ''' two untouched.
    ''' </summary>
    Public strSampleReport As String = ""
    Public strRoiReport As String = ""
    Public strCellReport As String = ""

    ''' <summary>
    ''' When set, both table reports add one marker-count column per marker; CreateROIReport also
    ''' skips the polygon tests when it is clear.
    ''' </summary>
    Public flgReportShowMarks As Boolean = True
    ''' <summary>
    ''' Adds counting-frame width and height columns, used only in the FOV variant of
    ''' CreateSMPReport.
    ''' </summary>
    Public flgShowCF As Boolean = False
    ''' <summary>
    ''' Adds one ET column per channel, read from FOV.ET: before the ROI area in the ROI report, at
    ''' the row end in the FOV report, and not at all in the per-sample report.
    ''' </summary>
    Public flgReportShowET As Boolean = False

    ''' <summary>
    ''' Report-wide marker count tables, indexed by row position and by marker position in lMarker.
    ''' </summary>
    Private Class RepGenFeat
        Public ImgWidth() As Integer                                                                               'ONLY per FOV
        Public ImgHeight() As Integer                                                                              'ONLY per FOV
        Public CFWidth() As Integer                                                                                'ONLY per FOV
        Public CFHeight() As Integer                                                                               'ONLY per FOV
        ''' <summary>
        ''' Counts per row and marker: rows are ROI positions in CreateROIReport and sample
        ''' positions in CreateSMPReport.
        ''' </summary>
        Public vMarkersSMP(,) As Integer
        ''' <summary>
        ''' Counts per FOV position and marker, filled only in the FOV variant of CreateSMPReport.
        ''' </summary>
        Public vMarkersFOV(,) As Integer
    End Class

    ''' <summary>
    ''' Column selection and computed values for one channel. Each Boolean is set by the report
    ''' methods to the check-box value And the control's doShow, and decides whether a column is
    ''' printed. The v arrays are indexed by row position (ROI, FOV or sample). Their second index
    ''' runs 0 to 5: Set mean, Set SD, Set sum, SubSet mean, SubSet SD, SubSet sum, the order in
    ''' which GetStats results are stored.
    ''' </summary>
    Private Class RepCHN
        ''' <summary>
        ''' Count columns: number of Set cells, number of SubSet cells, and SubSet as a percentage
        ''' of Set.
        ''' </summary>
        Public NrSet As Boolean = False
        Public NrSubSet As Boolean = False
        Public Percentage As Boolean = False

        ''' <summary>
        ''' Feature flags come in groups of six: S_ for the Set cells and SS_ for the SubSet cells,
        ''' each with AV, SD and SUM, matching slots 0-2 and 3-5 of the feature's value array.
        ''' </summary>
        Public AreaS_AV As Boolean = False
        Public AreaS_SD As Boolean = False
        Public AreaS_SUM As Boolean = False

        Public AreaSS_AV As Boolean = False
        Public AreaSS_SD As Boolean = False
        Public AreaSS_SUM As Boolean = False

        Public VolZS_AV As Boolean = False
        Public VolZS_SD As Boolean = False
        Public VolZS_SUM As Boolean = False

        Public VolZSS_AV As Boolean = False
        Public VolZSS_SD As Boolean = False
        Public VolZSS_SUM As Boolean = False

        Public VolFS_AV As Boolean = False
        Public VolFS_SD As Boolean = False
        Public VolFS_SUM As Boolean = False

        Public VolFSS_AV As Boolean = False
        Public VolFSS_SD As Boolean = False
        Public VolFSS_SUM As Boolean = False

        Public MGVS_AV As Boolean = False
        Public MGVS_SD As Boolean = False
        Public MGVS_SUM As Boolean = False

        Public MGVSS_AV As Boolean = False
        Public MGVSS_SD As Boolean = False
        Public MGVSS_SUM As Boolean = False

        Public MGVbS_AV As Boolean = False
        Public MGVbS_SD As Boolean = False
        Public MGVbS_SUM As Boolean = False

        Public MGVbSS_AV As Boolean = False
        Public MGVbSS_SD As Boolean = False
        Public MGVbSS_SUM As Boolean = False

        Public MGVp90S_AV As Boolean = False
        Public MGVp90S_SD As Boolean = False
        Public MGVp90S_SUM As Boolean = False

        Public MGVp90SS_AV As Boolean = False
        Public MGVp90SS_SD As Boolean = False
        Public MGVp90SS_SUM As Boolean = False

        ''' <summary>
        ''' Flags for additional images, one element per entry of the channel's ImgAddName; they are
        ''' sized per channel, and these features have no SUM flag.
        ''' </summary>
        Public MGVaddS_AV() As Boolean
        Public MGVaddS_SD() As Boolean

        ''' <summary>
        ''' SubSet versions of the additional-image flags above, indexed the same way.
        ''' </summary>
        Public MGVaddSS_AV() As Boolean
        Public MGVaddSS_SD() As Boolean

        Public MGVaddp90S_AV() As Boolean
        Public MGVaddp90S_SD() As Boolean

        Public MGVaddp90SS_AV() As Boolean
        Public MGVaddp90SS_SD() As Boolean

        ''' <summary>
        ''' Indexed by row position; the report methods ReDim them with the row count as upper
        ''' bound.
        ''' </summary>
        Public vNrSet() As Double
        Public vNrSubSet() As Double
        Public vPercentage() As Double

        ''' <summary>
        ''' Layout [row, slot]: slots 0-2 hold Set mean, SD and sum; slots 3-5 hold the same for
        ''' SubSet.
        ''' </summary>
        Public vArea(,) As Double
        Public vVolZ(,) As Double
        Public vVolF(,) As Double
        Public vMGV(,) As Double
        Public vMGVb(,) As Double
        Public vMGVp90(,) As Double
        ''' <summary>
        ''' Layout [row, slot, additional image]; the third dimension is sized from the largest
        ''' ImgAddName count across all channels, so a channel with fewer extra images leaves the
        ''' higher indices at 0.
        ''' </summary>
        Public vMGVadd(,,) As Double
        Public vMGVaddp90(,,) As Double
    End Class

    ''' <summary>
    ''' Does nothing; the control lists stay Nothing until a CreateListsOfControls method runs, so
    ''' the matching report method cannot be called first.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Column delimiter shared by all reports; it is also passed to RepHeaderAdd, so header rows
    ''' and data rows split at the same character.
    ''' </summary>
    Dim DL As String = vbTab
    ''' <summary>
    ''' Returns the block placed above every report. For each channel it lists the Set and SubSet
    ''' definition strings and each overlap definition with its two channel names. It then adds the
    ''' first FOV's image size and the counting-frame size, which is the image size minus both
    ''' offsets: width 1024 with left and right offsets 50 and 30 gives 944. Only the first FOV's
    ''' size is reported, and lfov must hold at least one FOV.
    ''' </summary>
    Private Function CreateTopHeader(ByRef IMD As Data, ByVal lfov As List(Of FOV), ByVal lchn As List(Of CHN)) As String

        ' Starts as Nothing; VB concatenation of strings treats Nothing as empty, so the first +
        ' yields just the appended text.
        CreateTopHeader = Nothing


        For ic As Integer = 0 To lchn.Count - 1
            ' Set and SubSet definition lines per channel, labelled with the channel's UsrName.
            CreateTopHeader = CreateTopHeader + "Def.   S:" + DL + lchn(ic).UsrName + DL + lchn(ic).DefSet + vbCrLf
            CreateTopHeader = CreateTopHeader + "Def.  SS: " + DL + lchn(ic).UsrName + DL + lchn(ic).DefSubSet + vbCrLf
            ' Overlap definitions, one line each, labelled by the two channel names joined with a
            ' hyphen.
            For iovl As Integer = 0 To lchn(ic).DefOvl.Count - 1
                CreateTopHeader = CreateTopHeader + "Def. OVL:" + DL + lchn(ic).DefOvl(iovl).CHN_A_Name + "-" + lchn(ic).DefOvl(iovl).CHN_B_Name + DL + lchn(ic).DefOvl(iovl).Definition + vbCrLf
            Next
        Next

        CreateTopHeader = CreateTopHeader + "Img width (px):" + DL + CStr(lfov(0).ImgWidth) + DL + "Counting frame widht  (px):" + DL + CStr(lfov(0).ImgWidth - IMD.CF_offset_Left - IMD.CF_offset_Right) + vbCrLf
        CreateTopHeader = CreateTopHeader + "Img height (px):" + DL + CStr(lfov(0).ImgHeight) + DL + "Counting frame height (px):" + DL + CStr(lfov(0).ImgHeight - IMD.CF_offset_Top - IMD.CF_offset_Bottom) + vbCrLf

    End Function

    ''' <summary>
    ''' Writes one tab-separated row per detected cell of the selected channel in the selected
    ''' samples, filtered by the chosen Set mode. The selections come from the list boxes on
    ''' TabCell, filled by CreateListsOfControlsCELL. Their indices are compared directly with the
    ''' cells' CHNID_fk and SMPID_fk, so list positions must equal those ids. A title line with cell
    ''' count and mode, and CreateTopHeader before it, are prepended to the rows in strCellReport.
    ''' </summary>
    Public Sub CreateCELLReport(ByRef IMD As Data, ByVal lCELL As List(Of CELL), ByVal lSMP As List(Of SMP), ByVal lCHN As List(Of CHN), TabCell As TabPage)

        ' Controls.Find searches only the tab's direct children (second argument False); First
        ' throws if no list box with that name exists.
        Dim lbCellRepSet As ListBox = TabCell.Controls.Find("lbCellRepSet", False).First
        Dim lbCellRepSMP As ListBox = TabCell.Controls.Find("lbCellRepSMP", False).First
        Dim lbCellRepFEAT As ListBox = TabCell.Controls.Find("lbCellRepFEAT", False).First
        Dim lbCellRepCHN As ListBox = TabCell.Controls.Find("lbCellRepCHN", False).First

        Dim chkSel As Integer
        ' Positions of all selected samples; with none selected no cell passes the filter and only
        ' the headers remain.
        Dim lSelSMP As New List(Of Integer)
        For chkSel = 0 To lbCellRepSMP.SelectedIndices.Count - 1
            lSelSMP.Add(lbCellRepSMP.SelectedIndices(chkSel))
        Next

        ' Maps the Set list index to a mode: 0 Set, 1 SubSet, 2 Set without SubSet, 3 everything,
        ' in the order CreateListsOfControlsCELL adds the items. With no selection (index -1) no
        ' case matches and the mode stays 0.
        Dim selSMPSet As Integer = 0
        Select Case lbCellRepSet.SelectedIndex
            Case 0
                selSMPSet = 0
            Case 1
                selSMPSet = 1
            Case 2
                selSMPSet = 2
            Case 3
                selSMPSet = 3
        End Select

        ' Position in the channel list, compared with CHNID_fk below; -1 when nothing is selected,
        ' which matches no cell.
        Dim selCHN As Integer = lbCellRepCHN.SelectedIndex
        Dim sb As New StringBuilder

        ' Eleven column names, in the same order as the values appended for each cell below.
        sb.Append("ID" + DL)
        sb.Append("Sample" + DL)
        sb.Append("FOV" + DL)
        sb.Append("Set" + DL)
        sb.Append("SubSet" + DL)
        sb.Append("Area" + DL)
        sb.Append("Perimeter" + DL)
        sb.Append("Circularity" + DL)
        sb.Append("MGV" + DL)
        sb.Append("MGVp90" + DL)
        sb.Append("MGVbg" + DL)
        sb.Append(DL + vbCrLf)
        Dim SumCellS As Integer = 0
        Dim chc As Integer
        Dim curCell As CELL
        For chc = 0 To lCELL.Count - 1
            curCell = lCELL(chc)
            ' Three nested tests: channel first, then sample selection, then the Set mode.
            If curCell.CHNID_fk = selCHN Then
                If lSelSMP.Contains(curCell.SMPID_fk) Then
                    ' Mode filter: mode 0 keeps cells with ValSet, 1 those with ValSubSet, 2 those
                    ' with ValSet but not ValSubSet, and 3 keeps every cell. For example a cell
                    ' with ValSet True and ValSubSet True appears under modes 0, 1 and 3 but not
                    ' under 2.
                    If (selSMPSet = 0 And curCell.ValSet) OrElse (selSMPSet = 1 And curCell.ValSubSet) OrElse selSMPSet = 3 OrElse (selSMPSet = 2 And curCell.ValSet And Not curCell.ValSubSet) Then
                        sb.Append(CStr(curCell.ID) + DL)
                        ' SMPID_fk is used as a position in lSMP to get the sample name.
                        sb.Append(lSMP(curCell.SMPID_fk).Name + DL)
                        sb.Append(CStr(curCell.FOVID_fk) + DL)
                        sb.Append(CStr(curCell.ValSet) + DL)
                        sb.Append(CStr(curCell.ValSubSet) + DL)
                        sb.Append(CStr(curCell.AreaOC) + DL)
                        sb.Append(CStr(curCell.PerimeterOC) + DL)
                        sb.Append(CStr(curCell.Circularity) + DL)
                        sb.Append(CStr(curCell.MGV) + DL)
                        ' The MGVp90 column is filled from MGV10max.
                        sb.Append(CStr(curCell.MGV10max) + DL)
                        sb.Append(CStr(curCell.MGVbg) + DL)
                        sb.Append(vbCrLf)
                        ' Counts printed rows for the title line.
                        SumCellS = SumCellS + 1
                    End If
                End If
            End If
        Next
        ' Title line; SelectedItem must not be Nothing here, so a channel has to be selected.
        strCellReport = "Cell Report for CHN: " + lbCellRepCHN.SelectedItem.ToString + "; Cells: " + CStr(SumCellS) + "; Selection: "
        If selSMPSet = 0 Then strCellReport += "Set"
        If selSMPSet = 1 Then strCellReport += "SubSet"
        If selSMPSet = 2 Then strCellReport += "Set without SubSet"
        If selSMPSet = 3 Then strCellReport += "All detected objects"

        strCellReport += vbCrLf + sb.ToString

        ' Final order: top header, blank line, title, column header, rows; the top header takes
        ' the FOV list held by IMD rather than a parameter.
        strCellReport = CreateTopHeader(IMD, IMD.lFOV, lCHN) + vbCrLf + strCellReport

        sb = Nothing

    End Sub

    ''' <summary>
    ''' Builds strRoiReport with one row per active ROI: valid, not deleted, and with both its FOV
    ''' and that FOV's sample selected by the user. It works in three passes. First it turns the
    ''' ROI-tab controls into one RepCHN per channel. Then it computes counts and statistics of the
    ''' cells listed in each active ROI. Last it writes two header rows and the data rows in
    ''' matching column order. CreateListsOfControlsROI must have run with the same lCHN, because
    ''' controls are read by position and by name.
    ''' </summary>
    Public Sub CreateROIReport(ByRef IMD As Data, ByVal lCHN As List(Of CHN), lCell As List(Of CELL), ByVal lSMP As List(Of SMP), ByVal lFOV As List(Of FOV), ByVal lROI As List(Of ROI), ByVal lMark As List(Of Mark), ByVal lMarker As List(Of Marker))

        lRepROI = New List(Of RepCHN)

        Dim kROI As Integer
        Dim kMarker As Integer

        ' Counts every ROI, active or not, so the value arrays cover all ROI positions.
        Dim _NrROI As Integer = lROI.Count
        Dim kCHN As Integer
        Dim kMark As Integer
        Dim kMGVel As Integer
        ' Largest number of additional images of any channel; it sizes the third dimension of
        ' vMGVadd for every channel. Channels with 2, 0 and 3 extra images give 3.
        Dim kMaxAddChn As Integer = 0

        For ic As Integer = 0 To lCHN.Count - 1
            If lCHN(ic).ImgAddName.Count > kMaxAddChn Then kMaxAddChn = lCHN(ic).ImgAddName.Count
        Next

        GenFeat = New RepGenFeat

        ' Marker ids and names by position in lMarker; these positions become the marker column
        ' order. Using lMarker.Count as upper bound leaves one spare element.
        Dim MarkerID() As Integer
        Dim MarkerName() As String
        Dim k As Integer
        ReDim MarkerID(lMarker.Count)
        ReDim MarkerName(lMarker.Count)
        ' The id copy lets the counting loop match each mark's MarkerID_fk to a marker column by
        ' position.
        For k = 0 To lMarker.Count - 1
            MarkerID(k) = lMarker(k).ID
            MarkerName(k) = lMarker(k).Name
        Next

        ' Marker counts per ROI position; with no ROIs the first dimension is empty.
        ReDim GenFeat.vMarkersSMP(lROI.Count - 1, lMarker.Count - 1)
        For kCHN = 0 To lCHN.Count - 1


            Dim _repCHN As New RepCHN
            With _repCHN

                ' Channel control taken by position: lCtrlROI_C(k) must belong to lCHN(k).
                Dim _rCtrlSMP_C As RCtrlSMP_CHN = lCtrlROI_C(kCHN)
                Dim _rCtrlSMP_CF As RCtrlSMP_Feat
                Dim _rCtrlSMP_CFA As RCtrlSMP_FeatAdd
                ' The channel control's UpdateUIfromVar runs before its NrSet, NrSubSet and Perc
                ' values are read; CreateSMPReport reads them without this call.
                _rCtrlSMP_C.UpdateUIfromVar()

                ' Each column flag is the check-box value And doShow, so a column appears only
                ' when both are True.
                .NrSet = _rCtrlSMP_C.NrSet And _rCtrlSMP_C.doShow
                ' Value arrays get upper bound _NrROI, one slot per ROI position plus one.
                ReDim .vNrSet(_NrROI)
                .NrSubSet = _rCtrlSMP_C.NrSubSet And _rCtrlSMP_C.doShow
                ReDim .vNrSubSet(_NrROI)
                .Percentage = _rCtrlSMP_C.Perc And _rCtrlSMP_C.doShow
                ReDim .vPercentage(_NrROI)


                ' Find compares the whole Name, so "0MGV" does not pick up "0MGVb"; a name that is
                ' not found gives Nothing, and the property reads below then throw.
                _rCtrlSMP_CF = lCtrlROI_CF.Find(Function(o) o.Name = CStr(kCHN) + "Area")
                ' Slots 0-5 hold Set mean, SD and sum, then SubSet mean, SD and sum.
                ReDim .vArea(_NrROI, 5)
                .AreaS_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .AreaS_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .AreaS_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .AreaSS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .AreaSS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .AreaSS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                ' VolF, VolZ, MGV, MGVb and MGVp90 follow the Area pattern, each with its own
                ' control name.
                _rCtrlSMP_CF = lCtrlROI_CF.Find(Function(o) o.Name = CStr(kCHN) + "VolF")
                ReDim .vVolF(_NrROI, 5)
                .VolFS_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .VolFS_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .VolFS_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .VolFSS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .VolFSS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .VolFSS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                _rCtrlSMP_CF = lCtrlROI_CF.Find(Function(o) o.Name = CStr(kCHN) + "VolZ")
                ReDim .vVolZ(_NrROI, 5)
                .VolZS_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .VolZS_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .VolZS_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .VolZSS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .VolZSS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .VolZSS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                _rCtrlSMP_CF = lCtrlROI_CF.Find(Function(o) o.Name = CStr(kCHN) + "MGV")
                ReDim .vMGV(_NrROI, 5)
                .MGVS_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .MGVS_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .MGVS_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .MGVSS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .MGVSS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .MGVSS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                _rCtrlSMP_CF = lCtrlROI_CF.Find(Function(o) o.Name = CStr(kCHN) + "MGVb")
                ReDim .vMGVb(_NrROI, 5)
                .MGVbS_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .MGVbS_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .MGVbS_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .MGVbSS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .MGVbSS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .MGVbSS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                _rCtrlSMP_CF = lCtrlROI_CF.Find(Function(o) o.Name = CStr(kCHN) + "MGVp90")
                ReDim .vMGVp90(_NrROI, 5)
                .MGVp90S_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .MGVp90S_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .MGVp90S_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .MGVp90SS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .MGVp90SS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .MGVp90SS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                ' Same shape for every channel, sized from kMaxAddChn; only the first
                ' ImgAddName.Count entries of the third index are filled for this channel.
                ReDim .vMGVadd(_NrROI, 5, kMaxAddChn)
                ReDim .vMGVaddp90(_NrROI, 5, kMaxAddChn)

                ' Flag arrays sized to this channel's own count; with no additional images ReDim
                ' with -1 makes an empty array and the loops below run zero times.
                ReDim .MGVaddS_AV(lCHN(kCHN).ImgAddName.Count - 1)
                ReDim .MGVaddS_SD(lCHN(kCHN).ImgAddName.Count - 1)

                ReDim .MGVaddp90S_AV(lCHN(kCHN).ImgAddName.Count - 1)
                ReDim .MGVaddp90S_SD(lCHN(kCHN).ImgAddName.Count - 1)

                ReDim .MGVaddSS_AV(lCHN(kCHN).ImgAddName.Count - 1)
                ReDim .MGVaddSS_SD(lCHN(kCHN).ImgAddName.Count - 1)

                ReDim .MGVaddp90SS_AV(lCHN(kCHN).ImgAddName.Count - 1)
                ReDim .MGVaddp90SS_SD(lCHN(kCHN).ImgAddName.Count - 1)

                For kMGVel = 0 To lCHN(kCHN).ImgAddName.Count - 1
                    ' Name built as in CreateListsOfControlsROI: channel position, underscore,
                    ' image position, then MGVadd, for example "1_0MGVadd".
                    _rCtrlSMP_CFA = lCtrlROI_CFA.Find(Function(o) o.Name = CStr(kCHN) + "_" + CStr(kMGVel) + "MGVadd")
                    ' Eight flags per image: mean and SD of the MGV value and of the p90 value,
                    ' each for Set and SubSet.
                    .MGVaddS_AV(kMGVel) = _rCtrlSMP_CFA.S_MGVAV And _rCtrlSMP_CFA.doShow
                    .MGVaddS_SD(kMGVel) = _rCtrlSMP_CFA.S_MGVSD And _rCtrlSMP_CFA.doShow
                    .MGVaddp90S_AV(kMGVel) = _rCtrlSMP_CFA.S_p90AV And _rCtrlSMP_CFA.doShow
                    .MGVaddp90S_SD(kMGVel) = _rCtrlSMP_CFA.S_p90SD And _rCtrlSMP_CFA.doShow
                    .MGVaddSS_AV(kMGVel) = _rCtrlSMP_CFA.SS_MGVAV And _rCtrlSMP_CFA.doShow
                    .MGVaddSS_SD(kMGVel) = _rCtrlSMP_CFA.SS_MGVSD And _rCtrlSMP_CFA.doShow
                    .MGVaddp90SS_AV(kMGVel) = _rCtrlSMP_CFA.SS_p90AV And _rCtrlSMP_CFA.doShow
                    .MGVaddp90SS_SD(kMGVel) = _rCtrlSMP_CFA.SS_p90SD And _rCtrlSMP_CFA.doShow
                Next

            End With

            ' Appended in channel order, so lRepROI(k) belongs to lCHN(k) and to cells with
            ' CHNID_fk k.
            lRepROI.Add(_repCHN)

        Next

        'Get report values
        Dim chkS As Integer = 0
        ' Statistics pass. Values are stored at the ROI's position in lROI, so slots of inactive
        ' ROIs stay 0 and are skipped when printing.
        For kROI = 0 To lROI.Count - 1

            ' Activity test; FOVID_fk and SMPID_fk serve as positions in lFOV and lSMP. The row
            ' pass below repeats this test, and both must select the same ROIs or printed rows
            ' would show values never computed.
            If Not lROI(kROI).deleted And lROI(kROI).Valid And lFOV(lROI(kROI).FOVID_fk).SelUSR And lSMP(lFOV(lROI(kROI).FOVID_fk).SMPID_fk).SelUSR Then

                ' Counts active ROIs for the closing note.
                chkS = chkS + 1

                ' Marker counts are computed only when the marker columns will be printed.
                If flgReportShowMarks Then
                    ' A GraphicsPath built from the ROI polygon tests which marks lie inside;
                    ' Using disposes it after each ROI.
                    Using gp As New System.Drawing.Drawing2D.GraphicsPath
                    gp.AddPolygon(lROI(kROI).P)
                    For kMark = 0 To lMark.Count - 1
                        ' Only marks on the ROI's own FOV are tested; IsVisible checks each mark's
                        ' point against the filled polygon.
                        If lMark(kMark).FOVID_fk = lROI(kROI).FOVID_fk AndAlso gp.IsVisible(lMark(kMark).X, lMark(kMark).Y) Then
                            For kMarker = 0 To lMarker.Count - 1
                                ' Finds the marker column by id; a mark whose MarkerID_fk matches
                                ' no marker is not counted.
                                If lMark(kMark).MarkerID_fk = MarkerID(kMarker) Then
                                    GenFeat.vMarkersSMP(kROI, kMarker) += 1
                                End If
                            Next
                        End If
                    Next
                    End Using
                End If

                ' lRepROI has one entry per channel, so kCHN is both the list position and the
                ' CHNID_fk value matched below.
                For kCHN = 0 To lRepROI.Count - 1

                    Dim _repCHN As RepCHN = lRepROI(kCHN)
                    With _repCHN

                    ' Set and SubSet lists are built independently, so a cell flagged both appears
                    ' in both.
                    Dim _CELL_set As New List(Of CELL)
                    Dim _CELL_subset As New List(Of CELL)

                    ' CellsID_fk holds positions in lCell of the cells assigned to this ROI; cells
                    ' of other channels are skipped.
                    For kCell = 0 To lROI(kROI).CellsID_fk.Count - 1
                        If lCell(lROI(kROI).CellsID_fk(kCell)).CHNID_fk = kCHN Then
                            ' ValSet and ValSubSet are tested separately, so a cell with only
                            ' ValSubSet still goes into the SubSet list.
                            If lCell(lROI(kROI).CellsID_fk(kCell)).ValSet Then _CELL_set.Add(lCell(lROI(kROI).CellsID_fk(kCell)))
                            If lCell(lROI(kROI).CellsID_fk(kCell)).ValSubSet Then _CELL_subset.Add(lCell(lROI(kROI).CellsID_fk(kCell)))
                        End If
                    Next

                    Dim _nrSet As Integer = _CELL_set.Count
                    Dim _nrSubSet As Integer = _CELL_subset.Count
                    _repCHN.vNrSet(kROI) = _nrSet
                    _repCHN.vNrSubSet(kROI) = _nrSubSet
                    ' Both counts are Integer, but / is floating-point division in VB, so 3 SubSet
                    ' cells of 12 Set cells give 25. With no Set cells the result is NaN for 0/0
                    ' or Infinity otherwise, and that value is printed.
                    _repCHN.vPercentage(kROI) = _nrSubSet / _nrSet * 100


                    ' Per-feature value lists, one for Set and one for SubSet, passed to GetStats
                    ' below.
                    Dim _Area As New List(Of Single) : _Area.Clear()
                    Dim _AreaSS As New List(Of Single) : _AreaSS.Clear()
                    Dim _VolZ As New List(Of Single) : _VolZ.Clear()
                    Dim _VolZSS As New List(Of Single) : _VolZSS.Clear()
                    Dim _VolF As New List(Of Single) : _VolF.Clear()
                    Dim _VolFSS As New List(Of Single) : _VolFSS.Clear()
                    Dim _MGV As New List(Of Single) : _MGV.Clear()
                    Dim _MGVSS As New List(Of Single) : _MGVSS.Clear()
                    Dim _MGVp90 As New List(Of Single) : _MGVp90.Clear()
                    Dim _MGVp90SS As New List(Of Single) : _MGVp90SS.Clear()
                    Dim _MGVb As New List(Of Single) : _MGVb.Clear()
                    Dim _MGVbSS As New List(Of Single) : _MGVbSS.Clear()

                    ' One list per additional image, in ImgAddName order; each cell's lAddMGV and
                    ' lAddMGV10max are read at that same index, so they must hold at least that
                    ' many entries.
                    Dim _MGVadd(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)
                    Dim _MGVaddSS(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)

                    Dim _MGVaddp90(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)
                    Dim _MGVaddp90SS(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)

                    For kf = 0 To lCHN(kCHN).ImgAddName.Count - 1
                        _MGVadd(kf) = New List(Of Single)
                        _MGVaddSS(kf) = New List(Of Single)
                        _MGVaddp90(kf) = New List(Of Single)
                        _MGVaddp90SS(kf) = New List(Of Single)
                        For kCell = 0 To _CELL_set.Count - 1
                            ' Set values for additional image kf; the SubSet loop below reads the
                            ' same index.
                            _MGVadd(kf).Add(_CELL_set(kCell).lAddMGV(kf))
                            _MGVaddp90(kf).Add(_CELL_set(kCell).lAddMGV10max(kf))
                        Next
                        For kCell = 0 To _CELL_subset.Count - 1
                            _MGVaddSS(kf).Add(_CELL_subset(kCell).lAddMGV(kf))
                            _MGVaddp90SS(kf).Add(_CELL_subset(kCell).lAddMGV10max(kf))
                        Next
                    Next

                    ' Set values of the six main features; the next loop does the same for SubSet.
                    For ic = 0 To _CELL_set.Count - 1
                        _Area.Add(_CELL_set(ic).AreaOC)
                        _VolF.Add(_CELL_set(ic).VolFpx)
                        _VolZ.Add(_CELL_set(ic).VolZpx)
                        _MGV.Add(_CELL_set(ic).MGV)
                        _MGVb.Add(_CELL_set(ic).MGVbg)
                        _MGVp90.Add(_CELL_set(ic).MGV10max)
                    Next
                    For ic = 0 To _CELL_subset.Count - 1
                        _AreaSS.Add(_CELL_subset(ic).AreaOC)
                        _VolFSS.Add(_CELL_subset(ic).VolFpx)
                        _VolZSS.Add(_CELL_subset(ic).VolZpx)
                        _MGVSS.Add(_CELL_subset(ic).MGV)
                        _MGVbSS.Add(_CELL_subset(ic).MGVbg)
                        _MGVp90SS.Add(_CELL_subset(ic).MGV10max)
                    Next

                    ' GetStats writes mean, SD and sum by reference straight into the array slots:
                    ' 0-2 for Set here, 3-5 for SubSet below.
                    GetStats(_Area, .vArea(kROI, 0), .vArea(kROI, 1), .vArea(kROI, 2))
                    GetStats(_VolF, .vVolF(kROI, 0), .vVolF(kROI, 1), .vVolF(kROI, 2))
                    GetStats(_VolZ, .vVolZ(kROI, 0), .vVolZ(kROI, 1), .vVolZ(kROI, 2))
                    GetStats(_MGV, .vMGV(kROI, 0), .vMGV(kROI, 1), .vMGV(kROI, 2))
                    GetStats(_MGVb, .vMGVb(kROI, 0), .vMGVb(kROI, 1), .vMGVb(kROI, 2))
                    GetStats(_MGVp90, .vMGVp90(kROI, 0), .vMGVp90(kROI, 1), .vMGVp90(kROI, 2))

                    GetStats(_AreaSS, .vArea(kROI, 3), .vArea(kROI, 4), .vArea(kROI, 5))
                    GetStats(_VolFSS, .vVolF(kROI, 3), .vVolF(kROI, 4), .vVolF(kROI, 5))
                    GetStats(_VolZSS, .vVolZ(kROI, 3), .vVolZ(kROI, 4), .vVolZ(kROI, 5))
                    GetStats(_MGVSS, .vMGV(kROI, 3), .vMGV(kROI, 4), .vMGV(kROI, 5))
                    GetStats(_MGVbSS, .vMGVb(kROI, 3), .vMGVb(kROI, 4), .vMGVb(kROI, 5))
                    GetStats(_MGVp90SS, .vMGVp90(kROI, 3), .vMGVp90(kROI, 4), .vMGVp90(kROI, 5))

                    ' Same slot layout for additional images, with the image position as the third
                    ' index.
                    For kf = 0 To lCHN(kCHN).ImgAddName.Count - 1
                        GetStats(_MGVadd(kf), .vMGVadd(kROI, 0, kf), .vMGVadd(kROI, 1, kf), .vMGVadd(kROI, 2, kf))
                        GetStats(_MGVaddSS(kf), .vMGVadd(kROI, 3, kf), .vMGVadd(kROI, 4, kf), .vMGVadd(kROI, 5, kf))
                        GetStats(_MGVaddp90(kf), .vMGVaddp90(kROI, 0, kf), .vMGVaddp90(kROI, 1, kf), .vMGVaddp90(kROI, 2, kf))
                        GetStats(_MGVaddp90SS(kf), .vMGVaddp90(kROI, 3, kf), .vMGVaddp90(kROI, 4, kf), .vMGVaddp90(kROI, 5, kf))
                    Next

                    End With

                Next

            End If
        Next

        ' Text pass. L1 collects the upper header row (a group such as ROI, Sample or a channel
        ' name) and L2 the lower row (the feature name).
        Dim ss As New StringBuilder
        Dim L1 As String = "", L2 As String = ""

        ' First five columns identify the ROI: name, category, sample name, sample number and FOV
        ' number.
        RepHeaderAdd(L1, L2, "ROI", "NAME", DL)
        RepHeaderAdd(L1, L2, "ROI", "Category", DL)
        RepHeaderAdd(L1, L2, "Sample", "Name", DL)
        RepHeaderAdd(L1, L2, "Sample", "NR", DL)
        RepHeaderAdd(L1, L2, "FOV", "NR", DL)
        ' ET headers come before the ROI area, matching where the row loop writes FOV.ET.
        If flgReportShowET Then
            For kCHN = 0 To lCHN.Count - 1
                RepHeaderAdd(L1, L2, "ET", lCHN(kCHN).UsrName, DL)
            Next
        End If
        ' ROI area and perimeter come from the ROI itself, not from its cells.
        RepHeaderAdd(L1, L2, "ROI", "Area", DL)
        RepHeaderAdd(L1, L2, "ROI", "Perimeter", DL)
        ' The ROI_MGV headers follow the first ROI's MGV count and are labelled through lCHN at
        ' the same position; with no ROI there are no rows and no such headers. Every printed ROI
        ' must have that same MGV count, or the header and the rows shift.
        For kx = 0 To If(lROI.Count = 0, 0, lROI(0).MGV.Count) - 1
            RepHeaderAdd(L1, L2, lCHN(kx).UsrName, "ROI_MGV", DL)
            RepHeaderAdd(L1, L2, lCHN(kx).UsrName, "ROI_GVp90", DL)
        Next

        ' Header blocks are grouped by feature, with channels inside each group. The row loop
        ' repeats this exact nesting and flag order, so any column added or moved must be changed
        ' in both places.
        For kCHN = 0 To lRepROI.Count - 1
            ' Count columns per channel, labelled with the channel's UsrName in the upper row.
            If lRepROI(kCHN).NrSet Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Nr_Set", DL)
            If lRepROI(kCHN).NrSubSet Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Nr_SubSet", DL)
            If lRepROI(kCHN).Percentage Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Percentage", DL)
        Next

        ' Area block: up to six columns per channel, Set mean, SD, sum, then SubSet mean, SD, sum.
        For kCHN = 0 To lRepROI.Count - 1
            If lRepROI(kCHN).AreaS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_S_AV", DL)
            If lRepROI(kCHN).AreaS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_S_SD", DL)
            If lRepROI(kCHN).AreaS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_S_SUM", DL)
            If lRepROI(kCHN).AreaSS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_SS_AV", DL)
            If lRepROI(kCHN).AreaSS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_SS_SD", DL)
            If lRepROI(kCHN).AreaSS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_SS_SUM", DL)
        Next

        ' VolF comes before VolZ here and in the rows, unlike the control order on the tab.
        For kCHN = 0 To lRepROI.Count - 1
            If lRepROI(kCHN).VolFS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_S_AV", DL)
            If lRepROI(kCHN).VolFS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_S_SD", DL)
            If lRepROI(kCHN).VolFS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_S_SUM", DL)
            If lRepROI(kCHN).VolFSS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_SS_AV", DL)
            If lRepROI(kCHN).VolFSS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_SS_SD", DL)
            If lRepROI(kCHN).VolFSS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_SS_SUM", DL)
        Next

        For kCHN = 0 To lRepROI.Count - 1
            If lRepROI(kCHN).VolZS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_S_AV", DL)
            If lRepROI(kCHN).VolZS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_S_SD", DL)
            If lRepROI(kCHN).VolZS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_S_SUM", DL)
            If lRepROI(kCHN).VolZSS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_SS_AV", DL)
            If lRepROI(kCHN).VolZSS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_SS_SD", DL)
            If lRepROI(kCHN).VolZSS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_SS_SUM", DL)
        Next


        For kCHN = 0 To lRepROI.Count - 1
            If lRepROI(kCHN).MGVS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_S_AV", DL)
            If lRepROI(kCHN).MGVS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_S_SD", DL)
            If lRepROI(kCHN).MGVS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_S_SUM", DL)
            If lRepROI(kCHN).MGVSS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_SS_AV", DL)
            If lRepROI(kCHN).MGVSS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_SS_SD", DL)
            If lRepROI(kCHN).MGVSS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_SS_SUM", DL)
        Next


        For kCHN = 0 To lRepROI.Count - 1
            If lRepROI(kCHN).MGVbS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_S_AV", DL)
            If lRepROI(kCHN).MGVbS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_S_SD", DL)
            If lRepROI(kCHN).MGVbS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_S_SUM", DL)
            If lRepROI(kCHN).MGVbSS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_SS_AV", DL)
            If lRepROI(kCHN).MGVbSS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_SS_SD", DL)
            If lRepROI(kCHN).MGVbSS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_SS_SUM", DL)
        Next


        For kCHN = 0 To lRepROI.Count - 1
            If lRepROI(kCHN).MGVp90S_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_S_AV", DL)
            If lRepROI(kCHN).MGVp90S_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_S_SD", DL)
            If lRepROI(kCHN).MGVp90S_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_S_SUM", DL)
            If lRepROI(kCHN).MGVp90SS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_SS_AV", DL)
            If lRepROI(kCHN).MGVp90SS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_SS_SD", DL)
            If lRepROI(kCHN).MGVp90SS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_SS_SUM", DL)
        Next

        ' Additional-image headers: for each channel and image, MGV mean and SD for Set then
        ' SubSet, then the p90 pair likewise, named with the image's ImgAddName.
        For kCHN = 0 To lRepROI.Count - 1
            For kMGVel = 0 To lCHN(kCHN).ImgAddName.Count - 1
                If lRepROI(kCHN).MGVaddS_AV(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_AV_S_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepROI(kCHN).MGVaddS_SD(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_SD_S_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepROI(kCHN).MGVaddSS_AV(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_AV_SS_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepROI(kCHN).MGVaddSS_SD(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_SD_SS_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)

                If lRepROI(kCHN).MGVaddp90S_AV(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "GVp90_AV_S_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepROI(kCHN).MGVaddp90S_SD(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "GVp90_SD_S_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepROI(kCHN).MGVaddp90SS_AV(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "GVp90_AV_SS_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepROI(kCHN).MGVaddp90SS_SD(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "GVp90_SD_SS_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)

            Next
        Next

        ' Marker columns follow lMarker order, the same positions used in vMarkersSMP.
        If flgReportShowMarks Then
            For k = 0 To lMarker.Count - 1
                RepHeaderAdd(L1, L2, "Marker", MarkerName(k), DL)
            Next
        End If

        ' Row pass; the condition must select the same ROIs as the statistics pass, whose values
        ' are read here at index kROI.
        For kROI = 0 To lROI.Count - 1
            If lROI(kROI).Valid And Not lROI(kROI).deleted And lFOV(lROI(kROI).FOVID_fk).SelUSR And lSMP(lFOV(lROI(kROI).FOVID_fk).SMPID_fk).SelUSR Then


                ' Identification columns, in header order.
                ss.Append(lROI(kROI).Name + DL)
                ss.Append(lROI(kROI).Category + DL)
                ss.Append(lROI(kROI).SampleName + DL)
                ss.Append(lSMP(lFOV(lROI(kROI).FOVID_fk).SMPID_fk).strSMPNr + DL)
                ss.Append(lFOV(lROI(kROI).FOVID_fk).strFOVNr + DL)

                If flgReportShowET Then
                    For kCHN = 0 To lCHN.Count - 1
                        ' ET is indexed by channel position within the ROI's FOV.
                        ss.Append(CStr(lFOV(lROI(kROI).FOVID_fk).ET(kCHN)) + DL)
                    Next
                End If

                ss.Append(CStr(lROI(kROI).Area) + DL)
                ss.Append(CStr(lROI(kROI).Perimeter) + DL)

                ' Values alternate MGV then MGV10max, matching the ROI_MGV and ROI_GVp90 header
                ' pair.
                For kx = 0 To lROI(kROI).MGV.Count - 1
                    ss.Append(CStr(lROI(kROI).MGV(kx)) + DL)
                    ss.Append(CStr(lROI(kROI).MGV10max(kx)) + DL)
                Next

                ' Each value is followed by a tab; a False flag skips both its header and its
                ' value, keeping the columns aligned.
                For kCHN = 0 To lRepROI.Count - 1
                    If lRepROI(kCHN).NrSet Then ss.Append(CStr(lRepROI(kCHN).vNrSet(kROI)) + DL)
                    If lRepROI(kCHN).NrSubSet Then ss.Append(CStr(lRepROI(kCHN).vNrSubSet(kROI)) + DL)
                    If lRepROI(kCHN).Percentage Then ss.Append(CStr(lRepROI(kCHN).vPercentage(kROI)) + DL)
                Next


                For kCHN = 0 To lRepROI.Count - 1
                    ' Slots read here follow the header's flag order: slot 0 for S_AV up to slot 5
                    ' for SS_SUM.
                    If lRepROI(kCHN).AreaS_AV Then ss.Append(CStr(lRepROI(kCHN).vArea(kROI, 0)) + DL)
                    If lRepROI(kCHN).AreaS_SD Then ss.Append(CStr(lRepROI(kCHN).vArea(kROI, 1)) + DL)
                    If lRepROI(kCHN).AreaS_SUM Then ss.Append(CStr(lRepROI(kCHN).vArea(kROI, 2)) + DL)
                    If lRepROI(kCHN).AreaSS_AV Then ss.Append(CStr(lRepROI(kCHN).vArea(kROI, 3)) + DL)
                    If lRepROI(kCHN).AreaSS_SD Then ss.Append(CStr(lRepROI(kCHN).vArea(kROI, 4)) + DL)
                    If lRepROI(kCHN).AreaSS_SUM Then ss.Append(CStr(lRepROI(kCHN).vArea(kROI, 5)) + DL)
                Next

                For kCHN = 0 To lRepROI.Count - 1
                    If lRepROI(kCHN).VolFS_AV Then ss.Append(CStr(lRepROI(kCHN).vVolF(kROI, 0)) + DL)
                    If lRepROI(kCHN).VolFS_SD Then ss.Append(CStr(lRepROI(kCHN).vVolF(kROI, 1)) + DL)
                    If lRepROI(kCHN).VolFS_SUM Then ss.Append(CStr(lRepROI(kCHN).vVolF(kROI, 2)) + DL)
                    If lRepROI(kCHN).VolFSS_AV Then ss.Append(CStr(lRepROI(kCHN).vVolF(kROI, 3)) + DL)
                    If lRepROI(kCHN).VolFSS_SD Then ss.Append(CStr(lRepROI(kCHN).vVolF(kROI, 4)) + DL)
                    If lRepROI(kCHN).VolFSS_SUM Then ss.Append(CStr(lRepROI(kCHN).vVolF(kROI, 5)) + DL)
                Next


                For kCHN = 0 To lRepROI.Count - 1
                    If lRepROI(kCHN).VolZS_AV Then ss.Append(CStr(lRepROI(kCHN).vVolZ(kROI, 0)) + DL)
                    If lRepROI(kCHN).VolZS_SD Then ss.Append(CStr(lRepROI(kCHN).vVolZ(kROI, 1)) + DL)
                    If lRepROI(kCHN).VolZS_SUM Then ss.Append(CStr(lRepROI(kCHN).vVolZ(kROI, 2)) + DL)
                    If lRepROI(kCHN).VolZSS_AV Then ss.Append(CStr(lRepROI(kCHN).vVolZ(kROI, 3)) + DL)
                    If lRepROI(kCHN).VolZSS_SD Then ss.Append(CStr(lRepROI(kCHN).vVolZ(kROI, 4)) + DL)
                    If lRepROI(kCHN).VolZSS_SUM Then ss.Append(CStr(lRepROI(kCHN).vVolZ(kROI, 5)) + DL)
                Next

                For kCHN = 0 To lRepROI.Count - 1
                    If lRepROI(kCHN).MGVS_AV Then ss.Append(CStr(lRepROI(kCHN).vMGV(kROI, 0)) + DL)
                    If lRepROI(kCHN).MGVS_SD Then ss.Append(CStr(lRepROI(kCHN).vMGV(kROI, 1)) + DL)
                    If lRepROI(kCHN).MGVS_SUM Then ss.Append(CStr(lRepROI(kCHN).vMGV(kROI, 2)) + DL)
                    If lRepROI(kCHN).MGVSS_AV Then ss.Append(CStr(lRepROI(kCHN).vMGV(kROI, 3)) + DL)
                    If lRepROI(kCHN).MGVSS_SD Then ss.Append(CStr(lRepROI(kCHN).vMGV(kROI, 4)) + DL)
                    If lRepROI(kCHN).MGVSS_SUM Then ss.Append(CStr(lRepROI(kCHN).vMGV(kROI, 5)) + DL)
                Next

                For kCHN = 0 To lRepROI.Count - 1
                    If lRepROI(kCHN).MGVbS_AV Then ss.Append(CStr(lRepROI(kCHN).vMGVb(kROI, 0)) + DL)
                    If lRepROI(kCHN).MGVbS_SD Then ss.Append(CStr(lRepROI(kCHN).vMGVb(kROI, 1)) + DL)
                    If lRepROI(kCHN).MGVbS_SUM Then ss.Append(CStr(lRepROI(kCHN).vMGVb(kROI, 2)) + DL)
                    If lRepROI(kCHN).MGVbSS_AV Then ss.Append(CStr(lRepROI(kCHN).vMGVb(kROI, 3)) + DL)
                    If lRepROI(kCHN).MGVbSS_SD Then ss.Append(CStr(lRepROI(kCHN).vMGVb(kROI, 4)) + DL)
                    If lRepROI(kCHN).MGVbSS_SUM Then ss.Append(CStr(lRepROI(kCHN).vMGVb(kROI, 5)) + DL)
                Next


                For kCHN = 0 To lRepROI.Count - 1
                    If lRepROI(kCHN).MGVp90S_AV Then ss.Append(CStr(lRepROI(kCHN).vMGVp90(kROI, 0)) + DL)
                    If lRepROI(kCHN).MGVp90S_SD Then ss.Append(CStr(lRepROI(kCHN).vMGVp90(kROI, 1)) + DL)
                    If lRepROI(kCHN).MGVp90S_SUM Then ss.Append(CStr(lRepROI(kCHN).vMGVp90(kROI, 2)) + DL)
                    If lRepROI(kCHN).MGVp90SS_AV Then ss.Append(CStr(lRepROI(kCHN).vMGVp90(kROI, 3)) + DL)
                    If lRepROI(kCHN).MGVp90SS_SD Then ss.Append(CStr(lRepROI(kCHN).vMGVp90(kROI, 4)) + DL)
                    If lRepROI(kCHN).MGVp90SS_SUM Then ss.Append(CStr(lRepROI(kCHN).vMGVp90(kROI, 5)) + DL)
                Next
                For kCHN = 0 To lRepROI.Count - 1
                    For kMGVel = 0 To lCHN(kCHN).ImgAddName.Count - 1
                        ' Additional images print only slots 0, 1, 3 and 4: mean and SD for Set
                        ' and SubSet.
                        If lRepROI(kCHN).MGVaddS_AV(kMGVel) Then ss.Append(CStr(lRepROI(kCHN).vMGVadd(kROI, 0, kMGVel)) + DL)
                        If lRepROI(kCHN).MGVaddS_SD(kMGVel) Then ss.Append(CStr(lRepROI(kCHN).vMGVadd(kROI, 1, kMGVel)) + DL)
                        If lRepROI(kCHN).MGVaddSS_AV(kMGVel) Then ss.Append(CStr(lRepROI(kCHN).vMGVadd(kROI, 3, kMGVel)) + DL)
                        If lRepROI(kCHN).MGVaddSS_SD(kMGVel) Then ss.Append(CStr(lRepROI(kCHN).vMGVadd(kROI, 4, kMGVel)) + DL)

                        If lRepROI(kCHN).MGVaddp90S_AV(kMGVel) Then ss.Append(CStr(lRepROI(kCHN).vMGVaddp90(kROI, 0, kMGVel)) + DL)
                        If lRepROI(kCHN).MGVaddp90S_SD(kMGVel) Then ss.Append(CStr(lRepROI(kCHN).vMGVaddp90(kROI, 1, kMGVel)) + DL)
                        If lRepROI(kCHN).MGVaddp90SS_AV(kMGVel) Then ss.Append(CStr(lRepROI(kCHN).vMGVaddp90(kROI, 3, kMGVel)) + DL)
                        If lRepROI(kCHN).MGVaddp90SS_SD(kMGVel) Then ss.Append(CStr(lRepROI(kCHN).vMGVaddp90(kROI, 4, kMGVel)) + DL)
                    Next
                Next

                If flgReportShowMarks Then
                    For k = 0 To lMarker.Count - 1
                        ' Rows of vMarkersSMP here are ROI positions, filled in the statistics
                        ' pass.
                        ss.Append(CStr(GenFeat.vMarkersSMP(kROI, k)) + DL)
                    Next
                End If

                ss.Append(vbCrLf)

            End If

        Next

        ' Layout: the two header rows, then the data rows; the top header and the note are added
        ' around them next.
        strRoiReport = L1 + vbCrLf + L2 + vbCrLf + ss.ToString
        strRoiReport = CreateTopHeader(IMD, lFOV, lCHN) + vbCrLf + strRoiReport
        ' Compares all ROIs with those that passed the activity test, for example 5 drawn and 3
        ' active.
        strRoiReport = strRoiReport + vbCrLf + "Note: You have drawn " + CStr(lROI.Count) + " ROIs. " + CStr(chkS) + " of them are active. Only active ROIs are shown at this report!"

    End Sub

    ''' <summary>
    ''' Builds strSampleReport with one row per selected sample or, when Create_FOV_Report is True,
    ''' one row per selected FOV whose sample is selected. Like the ROI report, it turns the
    ''' sample-tab controls into a RepCHN per channel, fills value arrays from cell lists, and
    ''' writes two header rows and matching data rows. Cells are grouped by FOV position or by
    ''' sample position. In sample mode only cells and marks from selected FOVs count.
    ''' CreateListsOfControlsSMP must run first with the same lCHN.
    ''' </summary>
    Public Sub CreateSMPReport(ByRef imd As Data, ByVal lCHN As List(Of CHN), ByVal lCell As List(Of CELL), ByVal lSMP As List(Of SMP), ByVal lFOV As List(Of FOV), ByVal lMark As List(Of Mark), ByVal lMarker As List(Of Marker), ByVal Create_FOV_Report As Boolean)

        lRepSMP = New List(Of RepCHN)

        Dim _NrSMP As Integer
        ' Row count: FOVs in FOV mode, samples otherwise; the value arrays are indexed by that
        ' position.
        If Create_FOV_Report Then
            _NrSMP = lFOV.Count
        Else
            _NrSMP = lSMP.Count
        End If

        Dim kFOV As Integer
        Dim kCHN As Integer
        Dim kMark As Integer

        ' Largest additional-image count over all channels, as in the ROI report.
        Dim kMaxAddChn As Integer = 0
        For ic As Integer = 0 To lCHN.Count - 1
            If lCHN(ic).ImgAddName.Count > kMaxAddChn Then kMaxAddChn = lCHN(ic).ImgAddName.Count
        Next

        For kCHN = 0 To lCHN.Count - 1

            Dim _repCHN As New RepCHN
            With _repCHN

                ' Read by position, so lCtrlSMP_C(k) must be channel k's control.
                Dim _rCtrlSMP_C As RCtrlSMP_CHN = lCtrlSMP_C(kCHN)
                Dim _rCtrlSMP_CF As RCtrlSMP_Feat
                Dim _rCtrlSMP_CFA As RCtrlSMP_FeatAdd

                ' As in the ROI report, a count column needs its own check box and doShow.
                .NrSet = _rCtrlSMP_C.NrSet And _rCtrlSMP_C.doShow
                ' Upper bound _NrSMP, so the arrays fit FOV or sample positions depending on the
                ' mode.
                ReDim .vNrSet(_NrSMP)
                .NrSubSet = _rCtrlSMP_C.NrSubSet And _rCtrlSMP_C.doShow
                ReDim .vNrSubSet(_NrSMP)
                .Percentage = _rCtrlSMP_C.Perc And _rCtrlSMP_C.doShow
                ReDim .vPercentage(_NrSMP)

                ' Same whole-name lookup as in the ROI report, against names from
                ' CreateListsOfControlsSMP.
                _rCtrlSMP_CF = lCtrlSMP_CF.Find(Function(o) o.Name = CStr(kCHN) + "Area")
                ReDim .vArea(_NrSMP, 5)
                .AreaS_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .AreaS_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .AreaS_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .AreaSS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .AreaSS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .AreaSS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                _rCtrlSMP_CF = lCtrlSMP_CF.Find(Function(o) o.Name = CStr(kCHN) + "VolF")
                ReDim .vVolF(_NrSMP, 5)
                .VolFS_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .VolFS_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .VolFS_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .VolFSS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .VolFSS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .VolFSS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                _rCtrlSMP_CF = lCtrlSMP_CF.Find(Function(o) o.Name = CStr(kCHN) + "VolZ")
                ReDim .vVolZ(_NrSMP, 5)
                .VolZS_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .VolZS_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .VolZS_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .VolZSS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .VolZSS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .VolZSS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                _rCtrlSMP_CF = lCtrlSMP_CF.Find(Function(o) o.Name = CStr(kCHN) + "MGV")
                ReDim .vMGV(_NrSMP, 5)
                .MGVS_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .MGVS_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .MGVS_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .MGVSS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .MGVSS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .MGVSS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                _rCtrlSMP_CF = lCtrlSMP_CF.Find(Function(o) o.Name = CStr(kCHN) + "MGVb")
                ReDim .vMGVb(_NrSMP, 5)
                .MGVbS_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .MGVbS_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .MGVbS_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .MGVbSS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .MGVbSS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .MGVbSS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                _rCtrlSMP_CF = lCtrlSMP_CF.Find(Function(o) o.Name = CStr(kCHN) + "MGVp90")
                ReDim .vMGVp90(_NrSMP, 5)
                .MGVp90S_AV = _rCtrlSMP_CF.S_AV And _rCtrlSMP_CF.doShow
                .MGVp90S_SD = _rCtrlSMP_CF.S_SD And _rCtrlSMP_CF.doShow
                .MGVp90S_SUM = _rCtrlSMP_CF.S_SUM And _rCtrlSMP_CF.doShow
                .MGVp90SS_AV = _rCtrlSMP_CF.SS_AV And _rCtrlSMP_CF.doShow
                .MGVp90SS_SD = _rCtrlSMP_CF.SS_SD And _rCtrlSMP_CF.doShow
                .MGVp90SS_SUM = _rCtrlSMP_CF.SS_SUM And _rCtrlSMP_CF.doShow

                ' Uniform third dimension from kMaxAddChn, as in the ROI report.
                ReDim .vMGVadd(_NrSMP, 5, kMaxAddChn)
                ReDim .vMGVaddp90(_NrSMP, 5, kMaxAddChn)

                ReDim .MGVaddS_AV(lCHN(kCHN).ImgAddName.Count - 1)
                ReDim .MGVaddS_SD(lCHN(kCHN).ImgAddName.Count - 1)

                ReDim .MGVaddp90S_AV(lCHN(kCHN).ImgAddName.Count - 1)
                ReDim .MGVaddp90S_SD(lCHN(kCHN).ImgAddName.Count - 1)

                ReDim .MGVaddSS_AV(lCHN(kCHN).ImgAddName.Count - 1)
                ReDim .MGVaddSS_SD(lCHN(kCHN).ImgAddName.Count - 1)

                ReDim .MGVaddp90SS_AV(lCHN(kCHN).ImgAddName.Count - 1)
                ReDim .MGVaddp90SS_SD(lCHN(kCHN).ImgAddName.Count - 1)

                For kMGVel = 0 To lCHN(kCHN).ImgAddName.Count - 1
                    ' Looked up by the channel_image name built in CreateListsOfControlsSMP.
                    _rCtrlSMP_CFA = lCtrlSMP_CFA.Find(Function(o) o.Name = CStr(kCHN) + "_" + CStr(kMGVel) + "MGVadd")
                    .MGVaddS_AV(kMGVel) = _rCtrlSMP_CFA.S_MGVAV And _rCtrlSMP_CFA.doShow
                    .MGVaddS_SD(kMGVel) = _rCtrlSMP_CFA.S_MGVSD And _rCtrlSMP_CFA.doShow
                    .MGVaddp90S_AV(kMGVel) = _rCtrlSMP_CFA.S_p90AV And _rCtrlSMP_CFA.doShow
                    .MGVaddp90S_SD(kMGVel) = _rCtrlSMP_CFA.S_p90SD And _rCtrlSMP_CFA.doShow

                    .MGVaddSS_AV(kMGVel) = _rCtrlSMP_CFA.SS_MGVAV And _rCtrlSMP_CFA.doShow
                    .MGVaddSS_SD(kMGVel) = _rCtrlSMP_CFA.SS_MGVSD And _rCtrlSMP_CFA.doShow
                    .MGVaddp90SS_AV(kMGVel) = _rCtrlSMP_CFA.SS_p90AV And _rCtrlSMP_CFA.doShow
                    .MGVaddp90SS_SD(kMGVel) = _rCtrlSMP_CFA.SS_p90SD And _rCtrlSMP_CFA.doShow

                Next

            End With

            lRepSMP.Add(_repCHN)

        Next

        ' New each call, so marker counts start at 0.
        GenFeat = New RepGenFeat

        Dim MarkerID() As Integer
        Dim MarkerName() As String
        Dim k As Integer
        ' Marker ids and names by lMarker position, with one spare element from using Count as the
        ' upper bound.
        ReDim MarkerID(lMarker.Count)
        ReDim MarkerName(lMarker.Count)
        For k = 0 To lMarker.Count - 1
            MarkerID(k) = lMarker(k).ID
            MarkerName(k) = lMarker(k).Name
        Next

        ' Both tables are sized; only the one for the current mode is filled.
        ReDim GenFeat.vMarkersSMP(lSMP.Count - 1, lMarker.Count - 1)
        ReDim GenFeat.vMarkersFOV(lFOV.Count - 1, lMarker.Count - 1)


        ' FOV mode: a FOV is reported when it and its sample are both selected.
        If Create_FOV_Report Then
            For kFOV = 0 To lFOV.Count - 1
                If lFOV(kFOV).SelUSR And lSMP(lFOV(kFOV).SMPID_fk).SelUSR Then

                    ' count markers per FOV
                    For kMarker = 0 To lMarker.Count - 1
                        GenFeat.vMarkersFOV(kFOV, kMarker) = 0
                    Next
                    For kMark = 0 To lMark.Count - 1
                        ' Marks are matched on lFOV(kFOV).ID, but cells below are matched on the
                        ' position kFOV, so the two agree only when each FOV's ID equals its
                        ' position.
                        If lMark(kMark).FOVID_fk = lFOV(kFOV).ID Then
                            For kMarker = 0 To lMarker.Count - 1
                                ' Each mark adds one to the column of its marker; marks with
                                ' unknown marker ids are not counted.
                                If MarkerID(kMarker) = lMark(kMark).MarkerID_fk Then GenFeat.vMarkersFOV(kFOV, kMarker) += 1
                            Next
                        End If
                    Next


                    ' One pass per channel; kCHN is also the CHNID_fk value matched in the cell
                    ' queries.
                    For kCHN = 0 To lRepSMP.Count - 1

                        Dim _repCHN As RepCHN = lRepSMP(kCHN)
                        With _repCHN

                        ' ToList runs the Where at once, while kCHN and kFOV still hold the
                        ' current values the lambda captures; a deferred query would see later
                        ' loop values.
                        Dim _CELL_set As List(Of CELL) = lCell.Where(Function(o) o.ValSet = True And o.CHNID_fk = kCHN And o.FOVID_fk = kFOV).ToList
                        Dim _CELL_subset As List(Of CELL) = lCell.Where(Function(o) o.ValSubSet = True And o.CHNID_fk = kCHN And o.FOVID_fk = kFOV).ToList


                        Dim _nrSet As Integer = _CELL_set.Count
                        Dim _nrSubSet As Integer = _CELL_subset.Count
                        _repCHN.vNrSet(kFOV) = _nrSet
                        _repCHN.vNrSubSet(kFOV) = _nrSubSet
                        ' Floating-point division as in the ROI report; with 0 Set cells it gives
                        ' NaN or Infinity.
                        _repCHN.vPercentage(kFOV) = _nrSubSet / _nrSet * 100

                        Dim _Area As New List(Of Single) : _Area.Clear()
                        Dim _AreaSS As New List(Of Single) : _AreaSS.Clear()
                        Dim _VolZ As New List(Of Single) : _VolZ.Clear()
                        Dim _VolZSS As New List(Of Single) : _VolZSS.Clear()
                        Dim _VolF As New List(Of Single) : _VolF.Clear()
                        Dim _VolFSS As New List(Of Single) : _VolFSS.Clear()
                        Dim _MGV As New List(Of Single) : _MGV.Clear()
                        Dim _MGVSS As New List(Of Single) : _MGVSS.Clear()
                        Dim _MGVp90 As New List(Of Single) : _MGVp90.Clear()
                        Dim _MGVp90SS As New List(Of Single) : _MGVp90SS.Clear()
                        Dim _MGVb As New List(Of Single) : _MGVb.Clear()
                        Dim _MGVbSS As New List(Of Single) : _MGVbSS.Clear()

                        Dim _MGVadd(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)
                        Dim _MGVaddSS(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)

                        Dim _MGVaddp90(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)
                        Dim _MGVaddp90SS(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)

                        ' Additional-image lists per image index, filled from lAddMGV and
                        ' lAddMGV10max of each cell.
                        For kf = 0 To lCHN(kCHN).ImgAddName.Count - 1
                            _MGVadd(kf) = New List(Of Single)
                            _MGVaddSS(kf) = New List(Of Single)
                            _MGVaddp90(kf) = New List(Of Single)
                            _MGVaddp90SS(kf) = New List(Of Single)
                            For kCell = 0 To _CELL_set.Count - 1
                                _MGVadd(kf).Add(_CELL_set(kCell).lAddMGV(kf))
                                _MGVaddp90(kf).Add(_CELL_set(kCell).lAddMGV10max(kf))
                            Next
                            For kCell = 0 To _CELL_subset.Count - 1
                                _MGVaddSS(kf).Add(_CELL_subset(kCell).lAddMGV(kf))
                                _MGVaddp90SS(kf).Add(_CELL_subset(kCell).lAddMGV10max(kf))
                            Next
                        Next

                        For ic = 0 To _CELL_set.Count - 1
                            _Area.Add(_CELL_set(ic).AreaOC)
                            _VolF.Add(_CELL_set(ic).VolFpx)
                            _VolZ.Add(_CELL_set(ic).VolZpx)
                            _MGV.Add(_CELL_set(ic).MGV)
                            _MGVb.Add(_CELL_set(ic).MGVbg)
                            _MGVp90.Add(_CELL_set(ic).MGV10max)
                        Next
                        For ic = 0 To _CELL_subset.Count - 1
                            _AreaSS.Add(_CELL_subset(ic).AreaOC)
                            _VolFSS.Add(_CELL_subset(ic).VolFpx)
                            _VolZSS.Add(_CELL_subset(ic).VolZpx)
                            _MGVSS.Add(_CELL_subset(ic).MGV)
                            _MGVbSS.Add(_CELL_subset(ic).MGVbg)
                            _MGVp90SS.Add(_CELL_subset(ic).MGV10max)
                        Next

                        ' Set statistics into slots 0-2 and SubSet statistics into 3-5, at the FOV
                        ' position.
                        GetStats(_Area, .vArea(kFOV, 0), .vArea(kFOV, 1), .vArea(kFOV, 2))
                        GetStats(_VolF, .vVolF(kFOV, 0), .vVolF(kFOV, 1), .vVolF(kFOV, 2))
                        GetStats(_VolZ, .vVolZ(kFOV, 0), .vVolZ(kFOV, 1), .vVolZ(kFOV, 2))
                        GetStats(_MGV, .vMGV(kFOV, 0), .vMGV(kFOV, 1), .vMGV(kFOV, 2))
                        GetStats(_MGVb, .vMGVb(kFOV, 0), .vMGVb(kFOV, 1), .vMGVb(kFOV, 2))
                        GetStats(_MGVp90, .vMGVp90(kFOV, 0), .vMGVp90(kFOV, 1), .vMGVp90(kFOV, 2))

                        GetStats(_AreaSS, .vArea(kFOV, 3), .vArea(kFOV, 4), .vArea(kFOV, 5))
                        GetStats(_VolFSS, .vVolF(kFOV, 3), .vVolF(kFOV, 4), .vVolF(kFOV, 5))
                        GetStats(_VolZSS, .vVolZ(kFOV, 3), .vVolZ(kFOV, 4), .vVolZ(kFOV, 5))
                        GetStats(_MGVSS, .vMGV(kFOV, 3), .vMGV(kFOV, 4), .vMGV(kFOV, 5))
                        GetStats(_MGVbSS, .vMGVb(kFOV, 3), .vMGVb(kFOV, 4), .vMGVb(kFOV, 5))
                        GetStats(_MGVp90SS, .vMGVp90(kFOV, 3), .vMGVp90(kFOV, 4), .vMGVp90(kFOV, 5))

                        For kf = 0 To lCHN(kCHN).ImgAddName.Count - 1
                            GetStats(_MGVadd(kf), .vMGVadd(kFOV, 0, kf), .vMGVadd(kFOV, 1, kf), .vMGVadd(kFOV, 2, kf))
                            GetStats(_MGVaddSS(kf), .vMGVadd(kFOV, 3, kf), .vMGVadd(kFOV, 4, kf), .vMGVadd(kFOV, 5, kf))
                            GetStats(_MGVaddp90(kf), .vMGVaddp90(kFOV, 0, kf), .vMGVaddp90(kFOV, 1, kf), .vMGVaddp90(kFOV, 2, kf))
                            GetStats(_MGVaddp90SS(kf), .vMGVaddp90(kFOV, 3, kf), .vMGVaddp90(kFOV, 4, kf), .vMGVaddp90(kFOV, 5, kf))
                        Next

                        End With

                    Next
                End If
            Next
        Else

            ' Sample mode: one row per selected sample; FOV selection still filters the marks and
            ' cells counted in it.
            For kSMP = 0 To lSMP.Count - 1
                If lSMP(kSMP).SelUSR Then

                    ' count markers per SMP
                    For kMarker = 0 To lMarker.Count - 1
                        ' Sample row cleared before counting marks.
                        GenFeat.vMarkersSMP(kSMP, kMarker) = 0
                    Next
                    For kMark = 0 To lMark.Count - 1
                        ' A mark counts when its SMPID_fk equals the sample's ID and its FOV,
                        ' taken by FOVID_fk as a position, is selected; cells below are matched on
                        ' the sample position kSMP instead.
                        If lMark(kMark).SMPID_fk = lSMP(kSMP).ID And lFOV(lMark(kMark).FOVID_fk).SelUSR Then
                            For kMarker = 0 To lMarker.Count - 1
                                If MarkerID(kMarker) = lMark(kMark).MarkerID_fk Then GenFeat.vMarkersSMP(kSMP, kMarker) += 1
                            Next
                        End If
                    Next


                    'Get the report for the current sample
                    For kCHN = 0 To lRepSMP.Count - 1

                        Dim _repCHN As RepCHN = lRepSMP(kCHN)
                        With _repCHN

                        ' Cells of this channel and sample position whose FOV is selected; cells
                        ' from an unselected FOV of a selected sample stay out of counts and
                        ' statistics.
                        Dim _CELL_set As List(Of CELL) = lCell.Where(Function(o) o.ValSet = True And o.CHNID_fk = kCHN And o.SMPID_fk = kSMP And lFOV(o.FOVID_fk).SelUSR).ToList
                        ' Same channel, sample and FOV conditions as the Set query, tested on
                        ' ValSubSet.
                        Dim _CELL_subset As List(Of CELL) = lCell.Where(Function(o) o.ValSubSet = True And o.CHNID_fk = kCHN And o.SMPID_fk = kSMP And lFOV(o.FOVID_fk).SelUSR).ToList


                        Dim _nrSet As Integer = _CELL_set.Count
                        Dim _nrSubSet As Integer = _CELL_subset.Count
                        _repCHN.vNrSet(kSMP) = _nrSet
                        _repCHN.vNrSubSet(kSMP) = _nrSubSet
                        ' Same percentage rule as in FOV mode.
                        _repCHN.vPercentage(kSMP) = _nrSubSet / _nrSet * 100

                        Dim _Area As New List(Of Single) : _Area.Clear()
                        Dim _AreaSS As New List(Of Single) : _AreaSS.Clear()
                        Dim _VolZ As New List(Of Single) : _VolZ.Clear()
                        Dim _VolZSS As New List(Of Single) : _VolZSS.Clear()
                        Dim _VolF As New List(Of Single) : _VolF.Clear()
                        Dim _VolFSS As New List(Of Single) : _VolFSS.Clear()
                        Dim _MGV As New List(Of Single) : _MGV.Clear()
                        Dim _MGVSS As New List(Of Single) : _MGVSS.Clear()
                        Dim _MGVp90 As New List(Of Single) : _MGVp90.Clear()
                        Dim _MGVp90SS As New List(Of Single) : _MGVp90SS.Clear()
                        Dim _MGVb As New List(Of Single) : _MGVb.Clear()
                        Dim _MGVbSS As New List(Of Single) : _MGVbSS.Clear()

                        Dim _MGVadd(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)
                        Dim _MGVaddSS(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)

                        Dim _MGVaddp90(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)
                        Dim _MGVaddp90SS(lCHN(kCHN).ImgAddName.Count - 1) As List(Of Single)

                        For kf = 0 To lCHN(kCHN).ImgAddName.Count - 1
                            _MGVadd(kf) = New List(Of Single)
                            _MGVaddSS(kf) = New List(Of Single)
                            _MGVaddp90(kf) = New List(Of Single)
                            _MGVaddp90SS(kf) = New List(Of Single)
                            For kCell = 0 To _CELL_set.Count - 1
                                _MGVadd(kf).Add(_CELL_set(kCell).lAddMGV(kf))
                                _MGVaddp90(kf).Add(_CELL_set(kCell).lAddMGV10max(kf))
                            Next
                            For kCell = 0 To _CELL_subset.Count - 1
                                _MGVaddSS(kf).Add(_CELL_subset(kCell).lAddMGV(kf))
                                _MGVaddp90SS(kf).Add(_CELL_subset(kCell).lAddMGV10max(kf))
                            Next
                        Next

                        For ic = 0 To _CELL_set.Count - 1
                            _Area.Add(_CELL_set(ic).AreaOC)
                            _VolF.Add(_CELL_set(ic).VolFpx)
                            _VolZ.Add(_CELL_set(ic).VolZpx)
                            _MGV.Add(_CELL_set(ic).MGV)
                            _MGVb.Add(_CELL_set(ic).MGVbg)
                            _MGVp90.Add(_CELL_set(ic).MGV10max)
                        Next
                        For ic = 0 To _CELL_subset.Count - 1
                            _AreaSS.Add(_CELL_subset(ic).AreaOC)
                            _VolFSS.Add(_CELL_subset(ic).VolFpx)
                            _VolZSS.Add(_CELL_subset(ic).VolZpx)
                            _MGVSS.Add(_CELL_subset(ic).MGV)
                            _MGVbSS.Add(_CELL_subset(ic).MGVbg)
                            _MGVp90SS.Add(_CELL_subset(ic).MGV10max)
                        Next

                        ' Results stored at the sample position kSMP.
                        GetStats(_Area, .vArea(kSMP, 0), .vArea(kSMP, 1), .vArea(kSMP, 2))
                        GetStats(_VolF, .vVolF(kSMP, 0), .vVolF(kSMP, 1), .vVolF(kSMP, 2))
                        GetStats(_VolZ, .vVolZ(kSMP, 0), .vVolZ(kSMP, 1), .vVolZ(kSMP, 2))
                        GetStats(_MGV, .vMGV(kSMP, 0), .vMGV(kSMP, 1), .vMGV(kSMP, 2))
                        GetStats(_MGVb, .vMGVb(kSMP, 0), .vMGVb(kSMP, 1), .vMGVb(kSMP, 2))
                        GetStats(_MGVp90, .vMGVp90(kSMP, 0), .vMGVp90(kSMP, 1), .vMGVp90(kSMP, 2))

                        GetStats(_AreaSS, .vArea(kSMP, 3), .vArea(kSMP, 4), .vArea(kSMP, 5))
                        GetStats(_VolFSS, .vVolF(kSMP, 3), .vVolF(kSMP, 4), .vVolF(kSMP, 5))
                        GetStats(_VolZSS, .vVolZ(kSMP, 3), .vVolZ(kSMP, 4), .vVolZ(kSMP, 5))
                        GetStats(_MGVSS, .vMGV(kSMP, 3), .vMGV(kSMP, 4), .vMGV(kSMP, 5))
                        GetStats(_MGVbSS, .vMGVb(kSMP, 3), .vMGVb(kSMP, 4), .vMGVb(kSMP, 5))
                        GetStats(_MGVp90SS, .vMGVp90(kSMP, 3), .vMGVp90(kSMP, 4), .vMGVp90(kSMP, 5))

                        For kf = 0 To lCHN(kCHN).ImgAddName.Count - 1
                            GetStats(_MGVadd(kf), .vMGVadd(kSMP, 0, kf), .vMGVadd(kSMP, 1, kf), .vMGVadd(kSMP, 2, kf))
                            GetStats(_MGVaddSS(kf), .vMGVadd(kSMP, 3, kf), .vMGVadd(kSMP, 4, kf), .vMGVadd(kSMP, 5, kf))
                            GetStats(_MGVaddp90(kf), .vMGVaddp90(kSMP, 0, kf), .vMGVaddp90(kSMP, 1, kf), .vMGVaddp90(kSMP, 2, kf))
                            GetStats(_MGVaddp90SS(kf), .vMGVaddp90(kSMP, 3, kf), .vMGVaddp90(kSMP, 4, kf), .vMGVaddp90(kSMP, 5, kf))
                        Next

                        End With

                    Next
                End If
            Next
        End If


        ' Header rows start with SAMPLE/NAME, then either SMP Nr and FOV Nr (FOV mode) or a count
        ' of FOVs (sample mode).
        Dim ss As New StringBuilder
        Dim L1 As String = "", L2 As String = ""

        RepHeaderAdd(L1, L2, "SAMPLE", "NAME", DL)
        If Create_FOV_Report Then

            ' FOV mode identifies each row by sample name, sample number and FOV number.
            RepHeaderAdd(L1, L2, "SMP", "Nr", DL)
            RepHeaderAdd(L1, L2, "FOV", "Nr", DL)
        Else
            ' Sample mode's second column is the number of selected FOVs.
            RepHeaderAdd(L1, L2, "Nr of", "FOV", DL)
        End If

        ' Feature blocks follow the ROI report's order: counts, Area, VolF, VolZ, MGV, MGVb,
        ' MGVp90, additional images, markers.
        For kCHN = 0 To lRepSMP.Count - 1
            If lRepSMP(kCHN).NrSet Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Nr_Set", DL)
            If lRepSMP(kCHN).NrSubSet Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Nr_SubSet", DL)
            If lRepSMP(kCHN).Percentage Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Percentage", DL)
        Next

        For kCHN = 0 To lRepSMP.Count - 1
            If lRepSMP(kCHN).AreaS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_S_AV", DL)
            If lRepSMP(kCHN).AreaS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_S_SD", DL)
            If lRepSMP(kCHN).AreaS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_S_SUM", DL)
            If lRepSMP(kCHN).AreaSS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_SS_AV", DL)
            If lRepSMP(kCHN).AreaSS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_SS_SD", DL)
            If lRepSMP(kCHN).AreaSS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "Area_SS_SUM", DL)
        Next

        For kCHN = 0 To lRepSMP.Count - 1
            If lRepSMP(kCHN).VolFS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_S_AV", DL)
            If lRepSMP(kCHN).VolFS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_S_SD", DL)
            If lRepSMP(kCHN).VolFS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_S_SUM", DL)
            If lRepSMP(kCHN).VolFSS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_SS_AV", DL)
            If lRepSMP(kCHN).VolFSS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_SS_SD", DL)
            If lRepSMP(kCHN).VolFSS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolF_SS_SUM", DL)
        Next

        For kCHN = 0 To lRepSMP.Count - 1
            If lRepSMP(kCHN).VolZS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_S_AV", DL)
            If lRepSMP(kCHN).VolZS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_S_SD", DL)
            If lRepSMP(kCHN).VolZS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_S_SUM", DL)
            If lRepSMP(kCHN).VolZSS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_SS_AV", DL)
            If lRepSMP(kCHN).VolZSS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_SS_SD", DL)
            If lRepSMP(kCHN).VolZSS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "VolZ_SS_SUM", DL)
        Next


        For kCHN = 0 To lRepSMP.Count - 1
            If lRepSMP(kCHN).MGVS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_S_AV", DL)
            If lRepSMP(kCHN).MGVS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_S_SD", DL)
            If lRepSMP(kCHN).MGVS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_S_SUM", DL)
            If lRepSMP(kCHN).MGVSS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_SS_AV", DL)
            If lRepSMP(kCHN).MGVSS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_SS_SD", DL)
            If lRepSMP(kCHN).MGVSS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_SS_SUM", DL)
        Next


        For kCHN = 0 To lRepSMP.Count - 1
            If lRepSMP(kCHN).MGVbS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_S_AV", DL)
            If lRepSMP(kCHN).MGVbS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_S_SD", DL)
            If lRepSMP(kCHN).MGVbS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_S_SUM", DL)
            If lRepSMP(kCHN).MGVbSS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_SS_AV", DL)
            If lRepSMP(kCHN).MGVbSS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_SS_SD", DL)
            If lRepSMP(kCHN).MGVbSS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVb_SS_SUM", DL)
        Next


        For kCHN = 0 To lRepSMP.Count - 1
            If lRepSMP(kCHN).MGVp90S_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_S_AV", DL)
            If lRepSMP(kCHN).MGVp90S_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_S_SD", DL)
            If lRepSMP(kCHN).MGVp90S_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_S_SUM", DL)
            If lRepSMP(kCHN).MGVp90SS_AV Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_SS_AV", DL)
            If lRepSMP(kCHN).MGVp90SS_SD Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_SS_SD", DL)
            If lRepSMP(kCHN).MGVp90SS_SUM Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGVp90_SS_SUM", DL)
        Next

        ' Additional-image headers: mean and SD for Set and SubSet, then the p90 pair, per image
        ' of each channel.
        For kCHN = 0 To lRepSMP.Count - 1
            For kMGVel = 0 To lCHN(kCHN).ImgAddName.Count - 1
                If lRepSMP(kCHN).MGVaddS_AV(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_AV_S_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepSMP(kCHN).MGVaddS_SD(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_SD_S_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepSMP(kCHN).MGVaddSS_AV(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_AV_SS_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepSMP(kCHN).MGVaddSS_SD(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "MGV_SD_SS_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)

                If lRepSMP(kCHN).MGVaddp90S_AV(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "GVp90_AV_S_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepSMP(kCHN).MGVaddp90S_SD(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "GVp90_SD_S_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepSMP(kCHN).MGVaddp90SS_AV(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "GVp90_AV_SS_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)
                If lRepSMP(kCHN).MGVaddp90SS_SD(kMGVel) Then RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "GVp90_SD_SS_on_" + lCHN(kCHN).ImgAddName(kMGVel).ToString, DL)

            Next
        Next

        If flgReportShowMarks Then
            For k = 0 To lMarker.Count - 1
                RepHeaderAdd(L1, L2, "Marker", MarkerName(k), DL)
            Next
        End If

        ' Counting-frame and ET columns exist only in FOV mode and come after the markers, in the
        ' same order as in the row writer.
        If flgShowCF And Create_FOV_Report Then

            RepHeaderAdd(L1, L2, "Counting Frame", "Width (px)", DL)
            RepHeaderAdd(L1, L2, "Counting Frame", "Height (px)", DL)
        End If

        ' One ET header per channel, with the same loop bound as the row writer.
        If flgReportShowET And Create_FOV_Report Then
            For kCHN = 0 To lRepSMP.Count - 1
                RepHeaderAdd(L1, L2, lCHN(kCHN).UsrName, "ET (ms)", DL)
            Next
        End If


        ' Row writer for FOV mode; its selection test gives the same result as the one used when
        ' computing the values.
        If Create_FOV_Report Then

            For kFOV = 0 To lFOV.Count - 1
                If lSMP(lFOV(kFOV).SMPID_fk).SelUSR And lFOV(kFOV).SelUSR Then

                    ' Row starts with the sample name, its number and this FOV's number.
                    ss.Append(lSMP(lFOV(kFOV).SMPID_fk).Name + DL)
                    ss.Append(lSMP(lFOV(kFOV).SMPID_fk).strSMPNr + DL)
                    ss.Append(lFOV(kFOV).strFOVNr + DL)
                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).NrSet Then ss.Append(CStr(lRepSMP(kCHN).vNrSet(kFOV)) + DL)
                        If lRepSMP(kCHN).NrSubSet Then ss.Append(CStr(lRepSMP(kCHN).vNrSubSet(kFOV)) + DL)
                        If lRepSMP(kCHN).Percentage Then ss.Append(CStr(lRepSMP(kCHN).vPercentage(kFOV)) + DL)
                    Next


                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).AreaS_AV Then ss.Append(CStr(lRepSMP(kCHN).vArea(kFOV, 0)) + DL)
                        If lRepSMP(kCHN).AreaS_SD Then ss.Append(CStr(lRepSMP(kCHN).vArea(kFOV, 1)) + DL)
                        If lRepSMP(kCHN).AreaS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vArea(kFOV, 2)) + DL)
                        If lRepSMP(kCHN).AreaSS_AV Then ss.Append(CStr(lRepSMP(kCHN).vArea(kFOV, 3)) + DL)
                        If lRepSMP(kCHN).AreaSS_SD Then ss.Append(CStr(lRepSMP(kCHN).vArea(kFOV, 4)) + DL)
                        If lRepSMP(kCHN).AreaSS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vArea(kFOV, 5)) + DL)
                    Next

                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).VolFS_AV Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kFOV, 0)) + DL)
                        If lRepSMP(kCHN).VolFS_SD Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kFOV, 1)) + DL)
                        If lRepSMP(kCHN).VolFS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kFOV, 2)) + DL)
                        If lRepSMP(kCHN).VolFSS_AV Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kFOV, 3)) + DL)
                        If lRepSMP(kCHN).VolFSS_SD Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kFOV, 4)) + DL)
                        If lRepSMP(kCHN).VolFSS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kFOV, 5)) + DL)
                    Next


                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).VolZS_AV Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kFOV, 0)) + DL)
                        If lRepSMP(kCHN).VolZS_SD Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kFOV, 1)) + DL)
                        If lRepSMP(kCHN).VolZS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kFOV, 2)) + DL)
                        If lRepSMP(kCHN).VolZSS_AV Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kFOV, 3)) + DL)
                        If lRepSMP(kCHN).VolZSS_SD Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kFOV, 4)) + DL)
                        If lRepSMP(kCHN).VolZSS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kFOV, 5)) + DL)
                    Next

                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).MGVS_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kFOV, 0)) + DL)
                        If lRepSMP(kCHN).MGVS_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kFOV, 1)) + DL)
                        If lRepSMP(kCHN).MGVS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kFOV, 2)) + DL)
                        If lRepSMP(kCHN).MGVSS_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kFOV, 3)) + DL)
                        If lRepSMP(kCHN).MGVSS_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kFOV, 4)) + DL)
                        If lRepSMP(kCHN).MGVSS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kFOV, 5)) + DL)
                    Next

                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).MGVbS_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kFOV, 0)) + DL)
                        If lRepSMP(kCHN).MGVbS_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kFOV, 1)) + DL)
                        If lRepSMP(kCHN).MGVbS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kFOV, 2)) + DL)
                        If lRepSMP(kCHN).MGVbSS_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kFOV, 3)) + DL)
                        If lRepSMP(kCHN).MGVbSS_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kFOV, 4)) + DL)
                        If lRepSMP(kCHN).MGVbSS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kFOV, 5)) + DL)
                    Next


                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).MGVp90S_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kFOV, 0)) + DL)
                        If lRepSMP(kCHN).MGVp90S_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kFOV, 1)) + DL)
                        If lRepSMP(kCHN).MGVp90S_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kFOV, 2)) + DL)
                        If lRepSMP(kCHN).MGVp90SS_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kFOV, 3)) + DL)
                        If lRepSMP(kCHN).MGVp90SS_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kFOV, 4)) + DL)
                        If lRepSMP(kCHN).MGVp90SS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kFOV, 5)) + DL)
                    Next


                    For kCHN = 0 To lRepSMP.Count - 1
                        For kMGVel = 0 To lCHN(kCHN).ImgAddName.Count - 1
                            ' Only the mean and SD slots are printed for additional images.
                            If lRepSMP(kCHN).MGVaddS_AV(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVadd(kFOV, 0, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddS_SD(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVadd(kFOV, 1, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddSS_AV(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVadd(kFOV, 3, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddSS_SD(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVadd(kFOV, 4, kMGVel)) + DL)

                            If lRepSMP(kCHN).MGVaddp90S_AV(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVaddp90(kFOV, 0, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddp90S_SD(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVaddp90(kFOV, 1, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddp90SS_AV(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVaddp90(kFOV, 3, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddp90SS_SD(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVaddp90(kFOV, 4, kMGVel)) + DL)
                        Next
                    Next

                    ' FOV marker counts at the FOV position.
                    If flgReportShowMarks Then
                        For k = 0 To lMarker.Count - 1
                            ss.Append(CStr(GenFeat.vMarkersFOV(kFOV, k)) + DL)
                        Next
                    End If

                    If flgShowCF Then
                        ' Frame size per FOV: image size minus offsets, so height 768 with top and
                        ' bottom offsets 20 and 20 gives 728.
                        ss.Append(CStr(lFOV(kFOV).ImgWidth - imd.CF_offset_Left - imd.CF_offset_Right) + DL)
                        ss.Append(CStr(lFOV(kFOV).ImgHeight - imd.CF_offset_Top - imd.CF_offset_Bottom) + DL)
                    End If


                    If flgReportShowET Then
                        For kCHN = 0 To lRepSMP.Count - 1
                            ' ET per channel position of this FOV.
                            ss.Append(CStr(lFOV(kFOV).ET(kCHN)) + DL)
                        Next
                    End If

                    ss.Append(vbCrLf)

                End If
            Next

        Else

            ' Row writer for sample mode.
            For kSMP = 0 To lSMP.Count - 1
                If lSMP(kSMP).SelUSR Then

                    ss.Append(lSMP(kSMP).Name + DL)
                    ' Number of selected FOVs whose SMPID_fk equals this sample's position.
                    ss.Append(CStr(lFOV.Where(Function(o) o.SMPID_fk = kSMP And o.SelUSR = True).Count) + DL)
                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).NrSet Then ss.Append(CStr(lRepSMP(kCHN).vNrSet(kSMP)) + DL)
                        If lRepSMP(kCHN).NrSubSet Then ss.Append(CStr(lRepSMP(kCHN).vNrSubSet(kSMP)) + DL)
                        If lRepSMP(kCHN).Percentage Then ss.Append(CStr(lRepSMP(kCHN).vPercentage(kSMP)) + DL)
                    Next


                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).AreaS_AV Then ss.Append(CStr(lRepSMP(kCHN).vArea(kSMP, 0)) + DL)
                        If lRepSMP(kCHN).AreaS_SD Then ss.Append(CStr(lRepSMP(kCHN).vArea(kSMP, 1)) + DL)
                        If lRepSMP(kCHN).AreaS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vArea(kSMP, 2)) + DL)
                        If lRepSMP(kCHN).AreaSS_AV Then ss.Append(CStr(lRepSMP(kCHN).vArea(kSMP, 3)) + DL)
                        If lRepSMP(kCHN).AreaSS_SD Then ss.Append(CStr(lRepSMP(kCHN).vArea(kSMP, 4)) + DL)
                        If lRepSMP(kCHN).AreaSS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vArea(kSMP, 5)) + DL)
                    Next

                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).VolFS_AV Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kSMP, 0)) + DL)
                        If lRepSMP(kCHN).VolFS_SD Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kSMP, 1)) + DL)
                        If lRepSMP(kCHN).VolFS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kSMP, 2)) + DL)
                        If lRepSMP(kCHN).VolFSS_AV Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kSMP, 3)) + DL)
                        If lRepSMP(kCHN).VolFSS_SD Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kSMP, 4)) + DL)
                        If lRepSMP(kCHN).VolFSS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vVolF(kSMP, 5)) + DL)
                    Next


                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).VolZS_AV Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kSMP, 0)) + DL)
                        If lRepSMP(kCHN).VolZS_SD Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kSMP, 1)) + DL)
                        If lRepSMP(kCHN).VolZS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kSMP, 2)) + DL)
                        If lRepSMP(kCHN).VolZSS_AV Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kSMP, 3)) + DL)
                        If lRepSMP(kCHN).VolZSS_SD Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kSMP, 4)) + DL)
                        If lRepSMP(kCHN).VolZSS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vVolZ(kSMP, 5)) + DL)
                    Next

                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).MGVS_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kSMP, 0)) + DL)
                        If lRepSMP(kCHN).MGVS_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kSMP, 1)) + DL)
                        If lRepSMP(kCHN).MGVS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kSMP, 2)) + DL)
                        If lRepSMP(kCHN).MGVSS_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kSMP, 3)) + DL)
                        If lRepSMP(kCHN).MGVSS_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kSMP, 4)) + DL)
                        If lRepSMP(kCHN).MGVSS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGV(kSMP, 5)) + DL)
                    Next

                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).MGVbS_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kSMP, 0)) + DL)
                        If lRepSMP(kCHN).MGVbS_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kSMP, 1)) + DL)
                        If lRepSMP(kCHN).MGVbS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kSMP, 2)) + DL)
                        If lRepSMP(kCHN).MGVbSS_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kSMP, 3)) + DL)
                        If lRepSMP(kCHN).MGVbSS_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kSMP, 4)) + DL)
                        If lRepSMP(kCHN).MGVbSS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGVb(kSMP, 5)) + DL)
                    Next


                    For kCHN = 0 To lRepSMP.Count - 1
                        If lRepSMP(kCHN).MGVp90S_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kSMP, 0)) + DL)
                        If lRepSMP(kCHN).MGVp90S_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kSMP, 1)) + DL)
                        If lRepSMP(kCHN).MGVp90S_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kSMP, 2)) + DL)
                        If lRepSMP(kCHN).MGVp90SS_AV Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kSMP, 3)) + DL)
                        If lRepSMP(kCHN).MGVp90SS_SD Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kSMP, 4)) + DL)
                        If lRepSMP(kCHN).MGVp90SS_SUM Then ss.Append(CStr(lRepSMP(kCHN).vMGVp90(kSMP, 5)) + DL)
                    Next

                    For kCHN = 0 To lRepSMP.Count - 1
                        For kMGVel = 0 To lCHN(kCHN).ImgAddName.Count - 1
                            If lRepSMP(kCHN).MGVaddS_AV(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVadd(kSMP, 0, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddS_SD(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVadd(kSMP, 1, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddSS_AV(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVadd(kSMP, 3, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddSS_SD(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVadd(kSMP, 4, kMGVel)) + DL)

                            If lRepSMP(kCHN).MGVaddp90S_AV(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVaddp90(kSMP, 0, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddp90S_SD(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVaddp90(kSMP, 1, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddp90SS_AV(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVaddp90(kSMP, 3, kMGVel)) + DL)
                            If lRepSMP(kCHN).MGVaddp90SS_SD(kMGVel) Then ss.Append(CStr(lRepSMP(kCHN).vMGVaddp90(kSMP, 4, kMGVel)) + DL)
                        Next
                    Next

                    If flgReportShowMarks Then
                        For k = 0 To lMarker.Count - 1
                            ' Sample marker counts at the sample position.
                            ss.Append(CStr(GenFeat.vMarkersSMP(kSMP, k)) + DL)
                        Next
                    End If


                    ' Every value is followed by DL, so each row ends with a tab before the line
                    ' break.
                    ss.Append(vbCrLf)

                End If
            Next
        End If

        ' Two header rows and the data rows; CreateTopHeader is then placed in front with a blank
        ' line between.
        strSampleReport = L1 + vbCrLf + L2 + vbCrLf + ss.ToString
        strSampleReport = CreateTopHeader(imd, lFOV, lCHN) + vbCrLf + strSampleReport

    End Sub

    ''' <summary>
    ''' Appends one column to both header rows at once: the group name to L1 and the feature name to
    ''' L2, each followed by the delimiter. Using it for every column keeps the two rows the same
    ''' width. Called with "ROI" and "Area" on empty rows, it leaves "ROI" plus tab and "Area" plus
    ''' tab.
    ''' </summary>
    Private Sub RepHeaderAdd(ByRef L1 As String, ByRef L2 As String, ByVal ChnName As String, ByVal FeatName As String, ByVal DL As String)

        L1 = L1 + ChnName + DL
        L2 = L2 + FeatName + DL

    End Sub

    ''' <summary>
    ''' Returns the mean, sample standard deviation and sum of L through the ByRef arguments, which
    ''' callers point at RepCHN array slots. One value gives that value as mean and sum with SD 0.
    ''' An empty list gives 0 for all three, so an empty group prints 0 rather than NaN. For 2, 4
    ''' and 6: sum 12, mean 4, sum of squares 56, (56 - 3*4*4)/2 = 4, SD 2.
    ''' </summary>
    Private Sub GetStats(ByVal L As List(Of Single), ByRef _Mean As Double, ByRef _SD As Double, ByRef _Sum As Double)

        Dim _Av As Double = 0.0
        Dim _SUM2 As Double = 0.0
        ' Loop variable is Single like the list items; the sums are kept in Double.
        Dim k As Single = 0
        Dim NR As Integer

        NR = L.Count
        ' Only two or more values reach the variance, so NR - 1 is never 0 there.
        If NR > 1 Then

            For Each k In L
                _Av = _Av + k
                _SUM2 = _SUM2 + k * k
            Next

            ' Sum is saved before _Av is divided into the mean.
            _Sum = _Av
            _Av = _Av / NR
            ' This is the one-pass form of the sample variance: (sum of squares -
            ' n*mean*mean)/(n-1), followed by the square root. Rounding can leave it just below 0 for
            ' near-equal values, so it is taken as at least 0.
            _SUM2 = Math.Sqrt(Math.Max(0, (_SUM2 - NR * _Av * _Av) / (NR - 1)))

            _Mean = _Av
            _SD = _SUM2

        ElseIf NR = 1 Then

            ' Single value: mean and sum both equal it.
            _Sum = L(0)
            _Mean = _Sum

            _SD = 0.0

        Else

            ' Empty list: all three results are 0.
            _Sum = 0.0
            _Mean = 0.0
            _SD = 0.0

        End If

    End Sub

    ''' <summary>
    ''' Fills the three selection list boxes of the cell tab that CreateCELLReport reads: samples in
    ''' lSMP order, the four Set modes, and channels in lCHN order. CreateCELLReport compares these
    ''' list positions with SMPID_fk and CHNID_fk, so the order here must follow the lists. Each box
    ''' gets index 0 selected, which needs at least one sample and one channel.
    ''' </summary>
    Public Sub CreateListsOfControlsCELL(ByVal lCHN As List(Of CHN), ByVal lSMP As List(Of SMP), TabCell As TabPage)

        Dim lbCellRepSet As ListBox = TabCell.Controls.Find("lbCellRepSet", False).First
        Dim lbCellRepSMP As ListBox = TabCell.Controls.Find("lbCellRepSMP", False).First
        Dim lbCellRepFEAT As ListBox = TabCell.Controls.Find("lbCellRepFEAT", False).First
        Dim lbCellRepCHN As ListBox = TabCell.Controls.Find("lbCellRepCHN", False).First

        Dim kSMP As Integer

        ' Clearing first means repeated calls do not stack duplicate entries.
        lbCellRepSMP.Items.Clear()
        For kSMP = 0 To lSMP.Count - 1
            lbCellRepSMP.Items.Add(lSMP(kSMP).Name)
        Next
        lbCellRepSMP.SelectedIndex = 0

        lbCellRepSet.Items.Clear()
        ' Item order defines mode numbers 0 to 3 used by CreateCELLReport.
        lbCellRepSet.Items.Add("Set")
        lbCellRepSet.Items.Add("SubSet")
        lbCellRepSet.Items.Add("Set without Subset")
        lbCellRepSet.Items.Add("Everything")
        lbCellRepSet.SelectedIndex = 0

        lbCellRepCHN.Items.Clear()
        For i = 0 To lCHN.Count - 1
            lbCellRepCHN.Items.Add(lCHN(i).UsrName)
        Next
        lbCellRepCHN.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Creates the ROI tab's check-box controls in one vertical column. Each channel gets one
    ''' channel control, six feature controls (Area, VolZ, VolF, MGV, MGVb, MGVp90) and one control
    ''' per additional image. The Name given to each feature control is the key CreateROIReport
    ''' passes to Find, and a channel control's list position is its channel index. New lists
    ''' replace the old ones, and the controls are added to TabROI after all of them exist.
    ''' </summary>
    Public Sub CreateListsOfControlsROI(ByVal lCHN As List(Of CHN), ByRef TabROI As TabPage)

        lCtrlROI_C = New List(Of RCtrlSMP_CHN)
        lCtrlROI_CF = New List(Of RCtrlSMP_Feat)
        lCtrlROI_CFA = New List(Of RCtrlSMP_FeatAdd)

        Dim cListH As Integer = 0

        'Create the list of control for each channel added
        Dim kCHN As Integer
        Dim kadd As Integer
        ' Row spacing in pixels: 16 per channel or feature row, 26 per additional-image row, plus
        ' 16 as a gap after each channel.
        Dim _rowHeight As Integer = 16
        Dim _addRowHeight As Integer = 26

        Dim _rCtrlSMP_C As RCtrlSMP_CHN
        Dim _rCtrlSMP_CF As RCtrlSMP_Feat
        Dim _rCtrlSMP_CFA As RCtrlSMP_FeatAdd

        For kCHN = 0 To lCHN.Count - 1

            _rCtrlSMP_C = New RCtrlSMP_CHN("CHN" + CStr(kCHN))
            _rCtrlSMP_C.ChannelName = lCHN(kCHN).UsrName
            ' cListH is the running top position: a channel with two additional images puts its
            ' channel control at 0, features at 16 to 96, extra rows at 112 and 138, and the next
            ' channel at 180.
            _rCtrlSMP_C.Top = cListH
            _rCtrlSMP_C.Left = 0
            cListH = cListH + _rowHeight
            lCtrlROI_C.Add(_rCtrlSMP_C)

            _rCtrlSMP_CF = New RCtrlSMP_Feat
            ' Channel position plus feature, for example "0Area"; CreateROIReport looks it up by
            ' this exact string.
            _rCtrlSMP_CF.Name = CStr(kCHN) + "Area"
            _rCtrlSMP_CF.FeatureName = "Area"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlROI_CF.Add(_rCtrlSMP_CF)

            _rCtrlSMP_CF = New RCtrlSMP_Feat
            _rCtrlSMP_CF.Name = CStr(kCHN) + "VolZ"
            _rCtrlSMP_CF.FeatureName = "VolZ"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlROI_CF.Add(_rCtrlSMP_CF)

            _rCtrlSMP_CF = New RCtrlSMP_Feat
            _rCtrlSMP_CF.Name = CStr(kCHN) + "VolF"
            _rCtrlSMP_CF.FeatureName = "VolF"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlROI_CF.Add(_rCtrlSMP_CF)

            _rCtrlSMP_CF = New RCtrlSMP_Feat
            _rCtrlSMP_CF.Name = CStr(kCHN) + "MGV"
            _rCtrlSMP_CF.FeatureName = "MGV"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlROI_CF.Add(_rCtrlSMP_CF)


            _rCtrlSMP_CF = New RCtrlSMP_Feat
            _rCtrlSMP_CF.Name = CStr(kCHN) + "MGVb"
            _rCtrlSMP_CF.FeatureName = "MGVb"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlROI_CF.Add(_rCtrlSMP_CF)

            _rCtrlSMP_CF = New RCtrlSMP_Feat
            _rCtrlSMP_CF.Name = CStr(kCHN) + "MGVp90"
            _rCtrlSMP_CF.FeatureName = "MGVp90"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlROI_CF.Add(_rCtrlSMP_CF)

            For kadd = 0 To lCHN(kCHN).ImgAddName.Count - 1
                _rCtrlSMP_CFA = New RCtrlSMP_FeatAdd
                ' For example "0_1MGVadd" for channel 0, additional image 1; the label text shows
                ' the image's name.
                _rCtrlSMP_CFA.Name = CStr(kCHN) + "_" + CStr(kadd) + "MGVadd"
                _rCtrlSMP_CFA.FeatureName = "Intensity on " + lCHN(kCHN).ImgAddName(kadd)
                _rCtrlSMP_CFA.Top = cListH
                _rCtrlSMP_CFA.Left = 0
                cListH = cListH + _addRowHeight
                lCtrlROI_CFA.Add(_rCtrlSMP_CFA)
            Next

            ' Gap after each channel's group.
            cListH = cListH + _rowHeight

        Next

        'Add to the mainform the control list
        For i = 0 To lCtrlROI_C.Count - 1
            ' Controls go onto the tab page in three batches: channel controls, feature controls,
            ' additional-image controls; positions come from the Top and Left set above.
            TabROI.Controls.Add(lCtrlROI_C(i))
        Next

        For i = 0 To lCtrlROI_CF.Count - 1
            TabROI.Controls.Add(lCtrlROI_CF(i))
        Next

        For i = 0 To lCtrlROI_CFA.Count - 1
            TabROI.Controls.Add(lCtrlROI_CFA(i))
        Next

    End Sub

    ''' <summary>
    ''' Same layout and naming as CreateListsOfControlsROI, but for the sample tab and into the
    ''' lCtrlSMP lists read by CreateSMPReport. The two tabs get separate control sets, so a column
    ''' can be chosen for one report and not the other.
    ''' </summary>
    Public Sub CreateListsOfControlsSMP(ByVal lCHN As List(Of CHN), ByRef TabSMP As TabPage)

        lCtrlSMP_C = New List(Of RCtrlSMP_CHN)
        lCtrlSMP_CF = New List(Of RCtrlSMP_Feat)
        lCtrlSMP_CFA = New List(Of RCtrlSMP_FeatAdd)

        Dim cListH As Integer = 0

        'Create the list of control for each channel added
        Dim kCHN As Integer
        Dim kadd As Integer
        Dim _rowHeight As Integer = 16
        Dim _addRowHeight As Integer = 26

        Dim _rCtrlSMP_C As RCtrlSMP_CHN
        Dim _rCtrlSMP_CF As RCtrlSMP_Feat
        Dim _rCtrlSMP_CFA As RCtrlSMP_FeatAdd

        For kCHN = 0 To lCHN.Count - 1

            _rCtrlSMP_C = New RCtrlSMP_CHN("CHN" + CStr(kCHN))
            _rCtrlSMP_C.ChannelName = lCHN(kCHN).UsrName
            _rCtrlSMP_C.Top = cListH
            _rCtrlSMP_C.Left = 0
            cListH = cListH + _rowHeight
            lCtrlSMP_C.Add(_rCtrlSMP_C)

            _rCtrlSMP_CF = New RCtrlSMP_Feat
            ' Names must match the Find strings in CreateSMPReport.
            _rCtrlSMP_CF.Name = CStr(kCHN) + "Area"
            _rCtrlSMP_CF.FeatureName = "Area"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlSMP_CF.Add(_rCtrlSMP_CF)

            _rCtrlSMP_CF = New RCtrlSMP_Feat
            _rCtrlSMP_CF.Name = CStr(kCHN) + "VolZ"
            _rCtrlSMP_CF.FeatureName = "VolZ"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlSMP_CF.Add(_rCtrlSMP_CF)

            _rCtrlSMP_CF = New RCtrlSMP_Feat
            _rCtrlSMP_CF.Name = CStr(kCHN) + "VolF"
            _rCtrlSMP_CF.FeatureName = "VolF"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlSMP_CF.Add(_rCtrlSMP_CF)

            _rCtrlSMP_CF = New RCtrlSMP_Feat
            _rCtrlSMP_CF.Name = CStr(kCHN) + "MGV"
            _rCtrlSMP_CF.FeatureName = "MGV"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlSMP_CF.Add(_rCtrlSMP_CF)


            _rCtrlSMP_CF = New RCtrlSMP_Feat
            _rCtrlSMP_CF.Name = CStr(kCHN) + "MGVb"
            _rCtrlSMP_CF.FeatureName = "MGVb"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlSMP_CF.Add(_rCtrlSMP_CF)

            _rCtrlSMP_CF = New RCtrlSMP_Feat
            _rCtrlSMP_CF.Name = CStr(kCHN) + "MGVp90"
            _rCtrlSMP_CF.FeatureName = "MGVp90"
            _rCtrlSMP_CF.Top = cListH
            _rCtrlSMP_CF.Left = 0
            cListH = cListH + _rowHeight
            lCtrlSMP_CF.Add(_rCtrlSMP_CF)

            For kadd = 0 To lCHN(kCHN).ImgAddName.Count - 1
                _rCtrlSMP_CFA = New RCtrlSMP_FeatAdd
                ' Same channel_image naming as on the ROI tab.
                _rCtrlSMP_CFA.Name = CStr(kCHN) + "_" + CStr(kadd) + "MGVadd"
                _rCtrlSMP_CFA.FeatureName = "Intensity on " + lCHN(kCHN).ImgAddName(kadd)
                _rCtrlSMP_CFA.Top = cListH
                _rCtrlSMP_CFA.Left = 0
                cListH = cListH + _addRowHeight
                lCtrlSMP_CFA.Add(_rCtrlSMP_CFA)
            Next

            cListH = cListH + _rowHeight

        Next

        'Add to the mainform the control list
        For i = 0 To lCtrlSMP_C.Count - 1
            ' Added to TabSMP in the same three batches as on the ROI tab.
            TabSMP.Controls.Add(lCtrlSMP_C(i))
        Next

        For i = 0 To lCtrlSMP_CF.Count - 1
            TabSMP.Controls.Add(lCtrlSMP_CF(i))
        Next

        For i = 0 To lCtrlSMP_CFA.Count - 1
            TabSMP.Controls.Add(lCtrlSMP_CFA(i))
        Next

    End Sub

End Class
