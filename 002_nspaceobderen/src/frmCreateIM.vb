Imports System.IO

''' <summary>
''' Main window with directory report, image browser with sample/FOV tree and channel list,
''' processing-channel definition, and a status report during processing. It holds one Data object
''' per analysed folder.
''' </summary>
Public Class frmCreateIM

    ''' <summary>
    ''' WithEvents rebinds UpdateReport, UpdateProgres and UpdateTitle to each new Data assigned to
    ''' this field.
    ''' </summary>
    Private WithEvents myData As Data

    ''' <summary>
    ''' The channel, sample and FOV whose image is shown in pbSort and described in txtStatus.
    ''' </summary>
    Private _selCHN As CHN
    Private _selSMP As SMP
    Private _selFOV As FOV

    ''' <summary>
    ''' Paired by index: MoveFromList(i) is moved to MoveToList(i).
    ''' </summary>
    Private MoveFromList As New List(Of String)
    Private MoveToList As New List(Of String)

    Private Sub BuildUpTree()
        '  subroutine is used to create the treeview and channel list that is used to display the image views

        Try
            ' The first channel, sample and FOV are shown initially. An empty list makes Item(0)
            ' throw, and the Catch then shows the error and skips tree building and display.
            _selCHN = myData.lCHN.Item(0)
            _selSMP = myData.lSMP.Item(0)
            _selFOV = myData.lFOV.Item(0)

            ' --- create listview
            myData.GetTreeAndCHNlb_IM_Creation(tvSMPs, lbCHNs)

            ' --- display image ---------------------------------------------------------------------
            ShowSelectedImage()

            Me.Text = myData.DirImages
        Catch ex As Exception
            MsgBox("The sample tree or the first image could not be shown: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every folder analysis, including the reload after moving files, assigns a new Data, so a
    ''' reference obtained earlier no longer follows the form.
    ''' </summary>
    Public Function GetData() As Data

        ' subroutine is required if the "automated image selection system (AIQC)" is started before the "move image files" function is called!

        Return myData

    End Function


    Public Sub DoAIQC_analysis(ByVal CHNid As Integer)
        myData.AIQC_image_analysis(CHNid)
    End Sub


    ''' <summary>
    ''' Each Lo/Up pair is a closed range of values to keep; a pair with either bound at -1 is not
    ''' checked. Every FOV is first reset to selected, so earlier manual deselections are
    ''' overwritten. Example: ConLo 10 and ConUp 50 deselect a FOV with contrast 55 and keep one
    ''' with 50.
    ''' </summary>
    Public Sub DoAIQC_selection(ByVal CHNid As Integer, ByVal ConLo As Single, ByVal ConUp As Single,
                                ByVal MGVLo As Single, ByVal MGVUp As Single,
                                ByVal MGVminLo As Single, ByVal MGVminUp As Single,
                                ByVal MGVmaxLo As Single, ByVal MGVmaxUp As Single)

        ' --- return to standard selection status
        For Each FOV In myData.lFOV

            ' set FOV to selected 
            FOV.SelUSR = True

            'threshold measured parameters
            Dim Contrast As Single = FOV.QCpara(CHNid).Contrast
            Dim MGV As Single = FOV.QCpara(CHNid).MGV
            Dim MGVmin As Single = FOV.QCpara(CHNid).MGVmin
            Dim MGVmax As Single = FOV.QCpara(CHNid).MGVmax

            ' set FOV to non-selected if parameter below threshold
            If ConLo <> -1 And ConUp <> -1 Then
                If Contrast < ConLo Or Contrast > ConUp Then
                    FOV.SelUSR = False
                End If
            End If

            If MGVLo <> -1 And MGVUp <> -1 Then
                If MGV < MGVLo Or MGV > MGVUp Then
                    FOV.SelUSR = False
                End If
            End If
            If MGVminLo <> -1 And MGVminUp <> -1 Then
                If MGVmin < MGVminLo Or MGVmin > MGVminUp Then
                    FOV.SelUSR = False
                End If
            End If
            If MGVmaxLo <> -1 And MGVmaxUp <> -1 Then
                If MGVmax < MGVmaxLo Or MGVmax > MGVmaxUp Then
                    FOV.SelUSR = False
                End If
            End If

        Next

        ' --- activate selected samples and FOVs
        Dim i, j As Integer
        Dim oSMP As SMP
        Dim oFOV As FOV

        ' check all treenodes for selected samples and FOVs
        For i = 0 To tvSMPs.Nodes.Count - 1
            Dim SMPnode As TreeNode = tvSMPs.Nodes.Item(i)
            ' check if the current node's SMP ID is really page of the Sample ID objects
            oSMP = myData.lSMP.Find(Function(o As SMP)

                                        Return o.ID = SMPnode.Name

                                    End Function)

            ' find out if FOVs of the current treenode are selected
            For j = 0 To SMPnode.Nodes.Count - 1
                ' Node names carry the IDs, samples at level 0 and FOVs at level 1. Setting
                ' Checked below from code raises AfterCheck with action Unknown, which
                ' tvSMPs_AfterCheck ignores, so SelUSR stays as set above.
                Dim FOVnode As TreeNode = SMPnode.Nodes.Item(j)

                ' check if the current node's SMP ID is really page of the Sample ID objects
                oFOV = myData.lFOV.Find(Function(o As FOV)

                                            Return o.ID = FOVnode.Name

                                        End Function)

                ' select FOV in tree view
                FOVnode.Checked = oFOV.SelUSR

            Next j

            ' the sample's count and colour follow its FOVs, as after a click on a FOV
            oSMP.GetNrSelFOVs(myData.lFOV)
            SMPnode.Text = oSMP.strSMPNr & ": " & oSMP.Name & " (" & CStr(oSMP.NrSelFOVs) & "/" & CStr(oSMP.NrFOVs) & ")"
            SMPnode.BackColor = oSMP.TreeColor

        Next i

    End Sub


    Private Sub ShowSelectedImage()
        '  subroutine is used to display an image

        Dim FN As String
        Dim DirFN As String
        FN = myData.GetImageFN(_selSMP, _selFOV, _selCHN)
        DirFN = Path.Combine(myData.DirImages, FN)

        If File.Exists(DirFN) Then
            Try
                ' Image.FromFile keeps the file locked while the Image lives; this is why
                ' the previous image is disposed here and MoveFilesAndReload disposes pbSort's
                ' image before moving files.
                Dim oldImage As Image = pbSort.Image
                pbSort.Image = Image.FromFile(DirFN)
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Catch ex As Exception
                MsgBox(DirFN & " is not a valid image. get rid of it! (" & ex.ToString & ")")
                ' On a load failure the status line keeps describing the previous image.
                Exit Sub
            End Try

            ShowSelectedImageText()

        Else
            MsgBox(DirFN & " does not exist!")
        End If

    End Sub


    Private Sub ShowSelectedImageText()
        '- creates the status line for displyaed images

        txtStatus.Text = "SMP:" & _selSMP.strSMPNr & "/" & _selSMP.Name & " FOV:" &
                           _selFOV.strFOVNr & " CHN:" & _selCHN.FileName & " EXT:" & _selFOV.Ext(_selCHN.ID) &
                           " ET:" & CStr(_selFOV.ET(_selCHN.ID))

        '- adds AIQC data do status line
        If Not IsNothing(myData.AIQCdone) Then
            ' AIQCdone and QCpara are both indexed by channel ID.
            If myData.AIQCdone(_selCHN.ID) = True Then
                Dim strText As String
                ' QC values are rounded to whole numbers with Math.Round's default to-even rule,
                ' e.g. 123.6 gives 124 and 122.5 gives 122.
                strText = " --- MGV: " & Math.Round(_selFOV.QCpara(_selCHN.ID).MGV, 0).ToString
                strText = strText & " - MGVmin: " & Math.Round(_selFOV.QCpara(_selCHN.ID).MGVmin, 0).ToString
                strText = strText & " - MGVmax: " & Math.Round(_selFOV.QCpara(_selCHN.ID).MGVmax, 0).ToString
                strText = strText & " - contrast: " & Math.Round(_selFOV.QCpara(_selCHN.ID).Contrast, 0).ToString
                txtStatus.Text &= strText
            End If
        End If

        '- if the FOV is NOT selected devaite from standard 
        If _selFOV.SelUSR = True Then
            txtStatus.BackColor = Color.White
        Else
            ' Orange-red marks a FOV deselected by hand or by DoAIQC_selection.
            txtStatus.BackColor = Color.OrangeRed
        End If


    End Sub

    Private Sub frmCreateIM_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Passes True for AskForDirectory; the reload after moving files passes False.
        StartNewFolderAnalysis(Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop), True)

    End Sub

    Private Sub StartNewFolderAnalysis(ByVal Folder As String, ByVal AskForDirectory As Boolean)
        myData = New Data
        myData.AnalyzeDirectory(Folder, AskForDirectory)

        txtReport.Text = myData.DirectoryStatus

        '- open first tab ("Directory Report")
        TabControl.TabPages.Item(0).Select()

        '- check if the images exist
        If myData.DirectoryIsOk = True Then
            ' Tree and processing boxes are built only when Data reports the folder as OK;
            ' otherwise only the directory report is filled.
            BuildUpTree()

            ' --- build up listboxes for image processing
            BuildUpIPBoxes()
        End If

        ' Zoom is reapplied on every analysis, replacing a Full size choice.
        pbSort.SizeMode = PictureBoxSizeMode.Zoom

    End Sub

    Private Sub BuildUpIPBoxes()


        Try
            ' lbIpCHNs is emptied on every reload, including after moving files.
            lbIpCHNs.Items.Clear()
            lbAddImg.Items.Clear()
            lbBinImg.Items.Clear()
            lbRefImg.Items.Clear()
            lbMethod.Items.Clear()

            ' --- Populate listboxes for reference and additional images
            For i = 0 To myData.lCHN.Count - 1
                ' All three boxes are filled in lCHN order, so a SelectedIndex in any of them is
                ' the channel's position in lCHN. ImgRefID, ImgBinID and ImgAddID store these
                ' indices.
                lbAddImg.Items.Add(myData.lCHN(i).FileName)
                lbBinImg.Items.Add(myData.lCHN(i).FileName)
                lbRefImg.Items.Add(myData.lCHN(i).FileName)
            Next

            ' ---- create default image processing methods
            myData.CreateDefaultIPMs()

            ' --- populate listboxes for image processing methods
            For i = 0 To myData.lIPM.Count - 1
                ' lbMethod mirrors lIPM order; SelectMethod uses its SelectedIndex as the lIPM
                ' index.
                lbMethod.Items.Add(myData.lIPM.Item(i).IPM_Name)
            Next

            ' make default parameters visible
            pbColor.BackColor = Color.Cyan

            ' --- select default reference channel
            lbRefImg.SelectedIndex = 0

            ' --- select defaulte image processing method
            lbMethod.SelectedIndex = 0
            SelectMethod()

        Catch
            ' Any failure above ends here, e.g. an empty lCHN makes lbRefImg.SelectedIndex = 0
            ' throw; the form then closes.
            MsgBox("There are no images, images of wrong format, or images with wrong naming scheme at the selected directory!", MsgBoxStyle.OkOnly, "ERROR")
            Me.Close()
        End Try

    End Sub

    Private Sub lbCHNs_KeyUp(sender As Object, e As KeyEventArgs) Handles lbCHNs.KeyUp

        ' C moves focus to the tree. Digits 1 to 9 select channels 0 to 8 when that many exist, so
        ' later channels are reachable only through the list.
        If e.KeyCode = Keys.C Then tvSMPs.Focus()

        If e.KeyCode = Keys.D1 And lbCHNs.Items.Count > 0 Then
            lbCHNs.SelectedIndex = 0
        End If
        If e.KeyCode = Keys.D2 And lbCHNs.Items.Count > 1 Then
            lbCHNs.SelectedIndex = 1
        End If
        If e.KeyCode = Keys.D3 And lbCHNs.Items.Count > 2 Then
            lbCHNs.SelectedIndex = 2
        End If
        If e.KeyCode = Keys.D4 And lbCHNs.Items.Count > 3 Then
            lbCHNs.SelectedIndex = 3
        End If
        If e.KeyCode = Keys.D5 And lbCHNs.Items.Count > 4 Then
            lbCHNs.SelectedIndex = 4
        End If
        If e.KeyCode = Keys.D6 And lbCHNs.Items.Count > 5 Then
            lbCHNs.SelectedIndex = 5
        End If
        If e.KeyCode = Keys.D7 And lbCHNs.Items.Count > 6 Then
            lbCHNs.SelectedIndex = 6
        End If
        If e.KeyCode = Keys.D8 And lbCHNs.Items.Count > 7 Then
            lbCHNs.SelectedIndex = 7
        End If
        If e.KeyCode = Keys.D9 And lbCHNs.Items.Count > 8 Then
            lbCHNs.SelectedIndex = 8
        End If

    End Sub

    Private Sub lbCHNs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbCHNs.SelectedIndexChanged

        ' The lbCHNs index is matched against channel ID, so channel IDs must equal their position
        ' in the list; with no match _selCHN becomes Nothing.
        _selCHN = myData.lCHN.Find(Function(o As CHN)

                                       Return o.ID = lbCHNs.SelectedIndex

                                   End Function)

        ShowSelectedImage()


    End Sub

    ''' <summary>
    ''' Acts only on user clicks and key presses; changes to Checked made from code arrive with
    ''' another action and are ignored.
    ''' </summary>
    Private Sub tvSMPs_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles tvSMPs.AfterCheck

        '- if a FOV node selection is changed in the treeview
        If ((e.Action = TreeViewAction.ByKeyboard) Or (e.Action = TreeViewAction.ByMouse)) Then

            ' Level 1 nodes are FOVs whose parent is their sample; level 0 nodes are samples.
            If e.Node.Level = 1 Then
                '- check if the FOV displayed in this node is the same as the selected in the program (if the first element in the tree is selected)
                Dim SelFovNotDisplayed As Boolean

                ' True when the toggled FOV is the one already shown; then the image is not
                ' reloaded and only the status text is refreshed. FOV node names must convert with
                ' CDbl.
                If _selFOV.ID = CDbl(e.Node.Name) Then SelFovNotDisplayed = True

                '- find selected sample and FOV
                _selSMP = myData.lSMP.Find(Function(o As SMP)

                                               Return o.ID = e.Node.Parent.Name

                                           End Function)
                _selFOV = myData.lFOV.Find(Function(o As FOV)

                                               Return o.ID = CDbl(e.Node.Name)

                                           End Function)

                '- select FOV for analysis
                _selFOV.SelUSR = e.Node.Checked

                '- if manualy selection has been changed then the variable SelectionByUser is true
                _selFOV.SelectionByUser = True


                '- create total number of selected FOV
                _selSMP.GetNrSelFOVs(myData.lFOV)

                If SelFovNotDisplayed = False Then

                    '- display current image ---------------------------------------------------------------------
                    '   - the channel:      _selCHN.ID
                    '   - the sample ID:    _selSMP.ID
                    '   - the FOV ID:       _selFOV.ID

                    ShowSelectedImage()
                End If
                ShowSelectedImageText()

                '- display sample colors
                If _selFOV.SelectionByUser = True Then
                    e.Node.BackColor = Color.LightGray
                End If

                '- update listbox for sample display
                e.Node.Parent.Text = _selSMP.strSMPNr & ": " & _selSMP.Name & " (" & CStr(_selSMP.NrSelFOVs) & "/" & CStr(_selSMP.NrFOVs) & ")"
                ' The parent text set above reads "strSMPNr: Name (selected/total)", e.g. "3: A
                ' (2/5)", and relies on GetNrSelFOVs having run first. Its first three characters
                ' serve as the sample key in TabControl_SelectedIndexChanged.
                e.Node.Parent.BackColor = _selSMP.TreeColor
            End If


            '- find selected sample               
            If e.Node.Level = 0 Then
                ' Checking a sample only records SelUSR on it; its FOV nodes are not changed here.
                _selSMP = myData.lSMP.Find(Function(o As SMP)

                                               Return o.ID = e.Node.Name

                                           End Function)

                '- update treenode variable for this sample
                _selSMP.SelUSR = e.Node.Checked
            End If

        End If


    End Sub

    Private Sub tvSMPs_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvSMPs.AfterSelect

        If ((e.Action = TreeViewAction.ByKeyboard) Or (e.Action = TreeViewAction.ByMouse)) Then

            If e.Node.Level = 0 Then

                '- find selected sample               
                _selSMP = myData.lSMP.Find(Function(o As SMP)

                                               Return o.ID = e.Node.Name

                                           End Function)

                txtStatus.Text = _selSMP.strSMPNr & " " & _selSMP.Name
            End If

            If e.Node.Level = 1 Then

                '- find selected sample and FOV
                _selSMP = myData.lSMP.Find(Function(o As SMP)

                                               Return o.ID = e.Node.Parent.Name

                                           End Function)
                _selFOV = myData.lFOV.Find(Function(o As FOV)

                                               Return o.ID = e.Node.Name

                                           End Function)

                '- display current image ---------------------------------------------------------------------
                '   - the channel:      _selCHN.ID
                '   - the sample ID:    _selSMP.ID
                '   - the FOV ID:       _selFOV.ID

                ShowSelectedImage()

            End If

        End If

    End Sub

    Private Sub FullSizeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FullSizeToolStripMenuItem.Click
        ' Both display modes size the box to the form minus 200 by 50 pixels. Normal shows pixels
        ' 1:1 and crops; Zoom scales while keeping the aspect ratio.
        pbSort.Width = Me.Width - 200
        pbSort.Height = Me.Height - 50
        pbSort.SizeMode = PictureBoxSizeMode.Normal
    End Sub

    Private Sub FitToWindowsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FitToWindowsToolStripMenuItem.Click
        pbSort.Width = Me.Width - 200
        pbSort.Height = Me.Height - 50
        pbSort.SizeMode = PictureBoxSizeMode.Zoom
    End Sub

    Private Sub pbSort_Click(sender As Object, e As EventArgs) Handles pbSort.Click

    End Sub

    Private Sub txtStatus_Click(sender As Object, e As EventArgs) Handles txtStatus.Click

    End Sub

    Private Sub ExitToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem1.Click
        Application.Exit()
    End Sub

    Private Sub ExplodeTreeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExplodeTreeToolStripMenuItem.Click
        tvSMPs.ExpandAll()
    End Sub

    Private Sub MinimizeTreeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MinimizeTreeToolStripMenuItem.Click
        tvSMPs.CollapseAll()
    End Sub

    Private Sub SelectAllSamplesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllSamplesToolStripMenuItem.Click
        ' The selection handlers pass False as the second argument. The Move handlers pass True
        ' and then call MoveFilesAndReload.
        myData.SelectMoveSamples(tvSMPs, False, True, True, myData.DirImages, "", MoveFromList, MoveToList)
    End Sub

    Private Sub DeselectAllSamplesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeselectAllSamplesToolStripMenuItem.Click
        myData.SelectMoveSamples(tvSMPs, False, True, False, myData.DirImages, "", MoveFromList, MoveToList)
    End Sub

    Private Sub SelectAllFOVsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllFOVsToolStripMenuItem.Click
        myData.SelectMoveSamples(tvSMPs, False, False, True, myData.DirImages, "", MoveFromList, MoveToList)
    End Sub

    Private Sub DeselectAllFOVsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeselectAllFOVsToolStripMenuItem.Click
        myData.SelectMoveSamples(tvSMPs, False, False, False, myData.DirImages, "", MoveFromList, MoveToList)
    End Sub

    Private Sub SelectSamplesWithNamesContainingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectSamplesWithNamesContainingToolStripMenuItem.Click
        Dim Condition As String
        Condition = InputBox("Enter a query ...", "Select samples with names containing ...")
        myData.SelectMoveSamples(tvSMPs, False, True, True, myData.DirImages, Condition, MoveFromList, MoveToList)
    End Sub

    Private Sub DeselectSamplesWithNamesContainingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeselectSamplesWithNamesContainingToolStripMenuItem.Click
        Dim Condition As String
        Condition = InputBox("Enter a query ...", "Deselect samples with names containing ...")
        myData.SelectMoveSamples(tvSMPs, False, True, False, myData.DirImages, Condition, MoveFromList, MoveToList)
    End Sub

    Private Sub tvSMPs_KeyUp(sender As Object, e As KeyEventArgs) Handles tvSMPs.KeyUp

        ' Same keys as lbCHNs_KeyUp, so channels can be switched while the tree has focus; C
        ' returns focus to the channel list.
        If e.KeyCode = Keys.C Then lbCHNs.Focus()

        If e.KeyCode = Keys.D1 And lbCHNs.Items.Count > 0 Then
            lbCHNs.SelectedIndex = 0
        End If
        If e.KeyCode = Keys.D2 And lbCHNs.Items.Count > 1 Then
            lbCHNs.SelectedIndex = 1
        End If
        If e.KeyCode = Keys.D3 And lbCHNs.Items.Count > 2 Then
            lbCHNs.SelectedIndex = 2
        End If
        If e.KeyCode = Keys.D4 And lbCHNs.Items.Count > 3 Then
            lbCHNs.SelectedIndex = 3
        End If
        If e.KeyCode = Keys.D5 And lbCHNs.Items.Count > 4 Then
            lbCHNs.SelectedIndex = 4
        End If
        If e.KeyCode = Keys.D6 And lbCHNs.Items.Count > 5 Then
            lbCHNs.SelectedIndex = 5
        End If
        If e.KeyCode = Keys.D7 And lbCHNs.Items.Count > 6 Then
            lbCHNs.SelectedIndex = 6
        End If
        If e.KeyCode = Keys.D8 And lbCHNs.Items.Count > 7 Then
            lbCHNs.SelectedIndex = 7
        End If
        If e.KeyCode = Keys.D9 And lbCHNs.Items.Count > 8 Then
            lbCHNs.SelectedIndex = 8
        End If

    End Sub

    Private Sub MoveSelectedSampleswithAllFOVsToToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveSelectedSampleswithAllFOVsToToolStripMenuItem.Click
        '   Purpose: moves images (selected samples with all FOVs) to a defined directory

        '   add selected images to image move list
        myData.SelectMoveSamples(tvSMPs, True, True, True, myData.DirImages, "", MoveFromList, MoveToList)

        '   execute image moving
        MoveFilesAndReload()

    End Sub

    Private Sub MoveDeselectedSampleswithAllFOVsToToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveDeselectedSampleswithAllFOVsToToolStripMenuItem.Click
        '   Purpose: moves images (deselected samples with all FOVs) to a defined directory

        '   add selected images to image move list
        myData.SelectMoveSamples(tvSMPs, True, True, False, myData.DirImages, "", MoveFromList, MoveToList)

        '   execute image moving
        MoveFilesAndReload()

    End Sub

    Private Sub MoveSelectedFOVsToToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveSelectedFOVsToToolStripMenuItem.Click
        '   Purpose: moves images (selected FOVs) to a defined directory

        '   add selected images to image move list
        myData.SelectMoveSamples(tvSMPs, True, False, True, myData.DirImages, "", MoveFromList, MoveToList)

        '   execute image moving
        MoveFilesAndReload()
    End Sub

    Private Sub MoveDeselectedFOVsToToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveDeselectedFOVsToToolStripMenuItem.Click
        '   Purpose: moves images (deselected FOVs) to a defined directory

        '   add selected images to image move list
        myData.SelectMoveSamples(tvSMPs, True, False, False, myData.DirImages, "", MoveFromList, MoveToList)

        '   execute image moving
        MoveFilesAndReload()
    End Sub

    Private Sub MoveFilesAndReload()
        '   Purpose: helper function to remove folders, move unwanted files and reload the treeview etc.

        Dim CountMove As Integer
        Dim CountTarget As Integer

        '   check if both lists have the same amount of entries
        CountMove = MoveFromList.Count
        CountTarget = MoveToList.Count
        ' The two lists are paired by index, so their counts must match.
        If CountMove <> CountTarget Then
            MsgBox("Gaaaaanz schweres fehler!")
            Application.Exit()
        End If

        '   if something need to be moved ...  ...
        If CountMove <> 0 Then

            '   give windows a chance to free all handles
            Application.DoEvents()
            Application.DoEvents()
            GC.Collect()
            GC.Collect()

            '   backup old directory string before the Data object is overwritten
            Dim strBackup As String
            ' DirImages is read before myData is dropped, because the reload below needs the
            ' folder.
            strBackup = myData.DirImages

            '   free all handles before any attempt to remove folders
            myData = Nothing

            '   remove treenode
            tvSMPs.Nodes.Clear()

            '   remove lstchannels
            lbCHNs.Items.Clear()

            '   close image 
            If pbSort.Image IsNot Nothing Then pbSort.Image.Dispose()
            pbSort.Image = Nothing

            ' give Windows the chance to finish work (and possibly event free some handles before any attempt to remove folders is started)
            Application.DoEvents()
            Application.DoEvents()
            GC.Collect()
            GC.Collect()

            For CountMove = 0 To MoveFromList.Count - 1
                Try
                    ' Entry i of MoveFromList goes to entry i of MoveToList. File.Copy without
                    ' overwrite throws if the target exists, and the exception skips Delete, so a
                    ' source is deleted only after a successful copy.
                    System.IO.File.Copy(MoveFromList.Item(CountMove), MoveToList.Item(CountMove))
                    System.IO.File.Delete(MoveFromList.Item(CountMove))
                Catch ex As Exception
                    MsgBox("Could not copy file ..." & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString(), "") & vbNewLine & ex.Message)
                End Try
            Next

            ' re-load everything 
            Application.DoEvents()
            ' Reloads without asking for a folder. A new Data replaces the old one, and tree,
            ' channel list and processing boxes are rebuilt from the files now present.
            StartNewFolderAnalysis(strBackup, False)

        End If

    End Sub

    Private Sub tabMetadataCreation_Click(sender As Object, e As EventArgs) Handles tabMetadataCreation.Click

    End Sub

    Private Sub pbColor_Click(sender As Object, e As EventArgs) Handles pbColor.Click
        If ColorDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            pbColor.BackColor = ColorDlg.Color
        End If
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click


        If lbIpCHNs.Items.Count = 0 Or lbIpCHNs.SelectedIndex < 0 Then
            MsgBox("Select a channel first ...")
            Exit Sub
        End If

        Dim IPCHN As CHN

        ' RebuildChannelListBox fills lbIpCHNs from lCHNip in order, so the selected index
        ' addresses the same channel in lCHNip.
        IPCHN = myData.lCHNip.Item(lbIpCHNs.SelectedIndex)
        ' Writes into the channel's own method object, so the change applies without re-adding the
        ' channel.
        UpdateIPMfromForm(IPCHN.Method)
        IPCHN.Method.IPM_Name = lbMethod.SelectedItem.ToString

        ' The proper color should be asigned in the column.
        ' Note: this is done again when an image is created because
        '       objects and their visualisations can be defined.
        IPCHN.Color = IPCHN.Method.IPM_color

        ' update other (simple) parameter
        IPCHN.UsrName = txtIP_CHN_NAME.Text
        lbIpCHNs.Items.Item(lbIpCHNs.SelectedIndex) = IPCHN.UsrName

        ' add the text of the reference image on which the image processing mthod should be applied 
        '   Note: it should be channel 0 (from here: https://stackoverflow.com/questions/5801592/select-first-item-in-a-listbox-in-vb-net)
        IPCHN.ImgRefName = lbRefImg.SelectedItem.ToString
        IPCHN.ImgRefID = lbRefImg.SelectedIndex

        ' add the text of the binary image on which the image processing mthod should be applied (if not reference is used)
        '   Note: it should be channel 0 (from here: https://stackoverflow.com/questions/5801592/select-first-item-in-a-listbox-in-vb-net)
        If lbBinImg.SelectedIndex >= 0 Then
            ' No selection gives an empty name and ID -1.
            IPCHN.ImgBinName = lbBinImg.SelectedItem.ToString
            IPCHN.ImgBinID = lbBinImg.SelectedIndex
        Else
            IPCHN.ImgBinName = ""
            IPCHN.ImgBinID = -1
        End If

        ' re-read information if reference image need to be added
        IPCHN.ImgAddName = New List(Of String)
        ' Both lists are recreated, so additional images no longer selected are dropped. Names are
        ' read back from lbAddImg by the stored indices.
        IPCHN.ImgAddID = New List(Of Integer)

        ' add the text of the image on which the image processing mthod should be applied (only MAX projection for base image)
        For Each index As Integer In lbAddImg.SelectedIndices
            IPCHN.ImgAddID.Add(index)
        Next

        For Each index As Integer In IPCHN.ImgAddID
            IPCHN.ImgAddName.Add(lbAddImg.Items.Item(index).ToString)
        Next


    End Sub

    Private Sub cmdRemoveIPCHN_Click(sender As Object, e As EventArgs) Handles cmdRemoveIPCHN.Click
        If lbIpCHNs.Items.Count = 0 Or lbIpCHNs.SelectedIndex < 0 Then
            MsgBox("What do you want to remove?")
            Exit Sub
        End If

        ' Later entries shift down one index; RebuildChannelListBox keeps lbIpCHNs aligned with
        ' lCHNip.
        myData.lCHNip.RemoveAt(lbIpCHNs.SelectedIndex)

        RebuildChannelListBox()

    End Sub

    Private Sub ShowSelectedChannel()
        If lbIpCHNs.SelectedIndex < 0 Then
            Exit Sub
        End If

        Dim IPCHN As CHN

        IPCHN = myData.lCHNip.Item(lbIpCHNs.SelectedIndex)
        ' Loads the channel's own method into the controls, not the template from lIPM.
        UpdateFormfromIPM(IPCHN.Method)

        ' update other (simple) parameter
        txtIP_CHN_NAME.Text = IPCHN.UsrName
        ' IndexOf returns -1 for a name not in lbMethod, and setting -1 clears the selection.
        lbMethod.SelectedIndex = lbMethod.Items.IndexOf(IPCHN.Method.IPM_Name)

        ' add the text of the image on which the image processing mthod should be applied 
        '   Note: it should be channel 0 (from here: https://stackoverflow.com/questions/5801592/select-first-item-in-a-listbox-in-vb-net)
        lbRefImg.SelectedIndex = lbRefImg.Items.IndexOf(IPCHN.ImgRefName)

        ' add the text of the binary image on which the image processing mthod should be applied 
        lbBinImg.SelectedIndex = lbRefImg.Items.IndexOf(IPCHN.ImgBinName)

        ' add the text of the image on which the image processing mthod should be applied (only MAX projection for base image)
        lbAddImg.ClearSelected()
        For i As Integer = 0 To lbAddImg.Items.Count - 1
            For j As Integer = 0 To IPCHN.ImgAddName.Count - 1
                If lbAddImg.Items.Item(i) Is IPCHN.ImgAddName.Item(j) Then
                    lbAddImg.SetSelected(i, True)
                End If
            Next
        Next

    End Sub

    Private Sub UpdateIPMfromForm(ByRef IPM As ImageProcessingMethod)
        IPM.IPM_Description = ""
        IPM.IPM_color = pbColor.BackColor
        IPM.IPM_UserName = txtIP_CHN_NAME.Text


        IPM.Post_Closing = chkClosing.Checked
        IPM.Post_ClosingIterations = numClosingIt.Value
        IPM.Post_Dilate = chkDilate.Checked
        IPM.Post_DilateIterations = NumDilateIt.Value
        IPM.Post_FillHoles = chkFillHoles.Checked
        IPM.Post_Open = chkOpen.Checked
        IPM.Post_OpenIterations = numOpenIt.Value
        IPM.Post_RemoveRegions = chkRemoveRegions.Checked
        IPM.Post_RemoveRegionsMax = numRemoveRegionMaxToKeep.Value
        IPM.Post_RemoveRegionsMin = numRemoveRegionMinToKeep.Value
        IPM.Pre_Invert = chkInvert.Checked
        IPM.Pre_Lowpass = chkLowpass.Checked
        IPM.Pre_LowpassIterations = numLowpassIterations.Value
        IPM.Pre_LowpassKernelSize = numLowpassKernelSize.Value
        ' Every method written from the form is marked Preset and has its description cleared.
        IPM.Preset = True
        IPM.Seg_ThresholdDynamicOffset = numDynamicThresholdOffset.Value
        IPM.Seg_ThresholdDynamic = optDynamicThreshold.Checked
        IPM.Seg_ThresholdDynamicKernelSize = numDynamicThresholdKernelSize.Value
        IPM.Seg_ThresholdFixed = optFixedThreshold.Checked
        IPM.Seg_ThresholdFixedOffset = numFixedThresholdLevel.Value
        IPM.Seg_UseBinaryMaskImage = cbUseBinaryImage.Checked

    End Sub

    Private Sub UpdateFormfromIPM(ByRef IPM As ImageProcessingMethod)

        lblMethodDescription.Text = IPM.IPM_Description
        ToolTip.SetToolTip(lbMethod, IPM.IPM_Description)
        pbColor.BackColor = IPM.IPM_color
        ' An empty user name is replaced on the method object itself, so a template in lIPM keeps
        ' this default afterwards.
        If IPM.IPM_UserName = "" Then IPM.IPM_UserName = IPM.IPM_Name
        txtIP_CHN_NAME.Text = IPM.IPM_UserName

        chkClosing.Checked = IPM.Post_Closing
        ' NumericUpDown.Value throws ArgumentOutOfRangeException outside Minimum to Maximum.
        ' Stored values must therefore fit the designer ranges: iterations 1 to 10, kernel sizes 3
        ' to 121, dynamic offset 0 to 10000.
        numClosingIt.Value = IPM.Post_ClosingIterations
        chkDilate.Checked = IPM.Post_Dilate
        NumDilateIt.Value = IPM.Post_DilateIterations
        chkFillHoles.Checked = IPM.Post_FillHoles
        chkOpen.Checked = IPM.Post_Open
        numOpenIt.Value = IPM.Post_OpenIterations
        chkRemoveRegions.Checked = IPM.Post_RemoveRegions
        numRemoveRegionMaxToKeep.Value = IPM.Post_RemoveRegionsMax
        numRemoveRegionMinToKeep.Value = IPM.Post_RemoveRegionsMin
        chkInvert.Checked = IPM.Pre_Invert
        chkLowpass.Checked = IPM.Pre_Lowpass
        numLowpassIterations.Value = IPM.Pre_LowpassIterations
        numLowpassKernelSize.Value = IPM.Pre_LowpassKernelSize
        numDynamicThresholdOffset.Value = IPM.Seg_ThresholdDynamicOffset
        optDynamicThreshold.Checked = IPM.Seg_ThresholdDynamic
        numDynamicThresholdKernelSize.Value = IPM.Seg_ThresholdDynamicKernelSize
        optFixedThreshold.Checked = IPM.Seg_ThresholdFixed
        numFixedThresholdLevel.Value = IPM.Seg_ThresholdFixedOffset
        cbUseBinaryImage.Checked = IPM.Seg_UseBinaryMaskImage

    End Sub

    Private Sub cmdAddIPCHN_Click(sender As Object, e As EventArgs) Handles cmdAddIPCHN.Click

        Dim IPCHN As CHN

        ' since there is no constructor call yet we need to add the ID here
        IPCHN = New CHN
        ' The ID is the count before adding, i.e. the new channel's position in lCHNip at this
        ' moment.
        IPCHN.ID = myData.lCHNip.Count

        ' this is a dirty trick because the ChannelID will be initiated that the source image id is first saved as the old ID to then be able to
        ' select the proper image channel of multi-channel images
        IPCHN.IDold = lbRefImg.SelectedIndex
        '   image processing method
        IPCHN.Method = New ImageProcessingMethod
        ' Each new channel gets its own ImageProcessingMethod, so later edits do not touch the
        ' templates in lIPM. IPM_Name is set below because UpdateIPMfromForm does not write it.
        UpdateIPMfromForm(IPCHN.Method)

        ' The proper color should be asigned in the column.
        ' Note: this is done again when an image is created because
        '       objects and their visualisations can be defined.
        IPCHN.Color = IPCHN.Method.IPM_color

        ' add the IPM name
        IPCHN.Method.IPM_Name = lbMethod.SelectedItem.ToString

        ' update other parameter
        IPCHN.UsrName = txtIP_CHN_NAME.Text

        ' add the text of the image on which the image processing mthod should be applied 
        '   Note: it should be channel 0 (from here: https://stackoverflow.com/questions/5801592/select-first-item-in-a-listbox-in-vb-net)
        IPCHN.ImgRefName = lbRefImg.SelectedItem.ToString
        IPCHN.FileName = lbRefImg.SelectedItem.ToString
        IPCHN.ImgRefID = lbRefImg.SelectedIndex

        ' add the text of the binary image on which the image processing mthod should be applied 
        '   Note: it should be channel 0 (from here: https://stackoverflow.com/questions/5801592/select-first-item-in-a-listbox-in-vb-net)
        If lbBinImg.SelectedIndex >= 0 Then
            ' Same binary-image rule as in cmdUpdate_Click.
            IPCHN.ImgBinName = lbBinImg.SelectedItem.ToString
            IPCHN.ImgBinID = lbBinImg.SelectedIndex
        Else
            IPCHN.ImgBinName = ""
            IPCHN.ImgBinID = -1
        End If

        ' add the text of the image on which the image processing mthod should be applied (only MAX projection for base image)
        IPCHN.ImgAddName = New List(Of String)
        IPCHN.ImgAddID = New List(Of Integer)

        ' add the text of the image on which the image processing mthod should be applied (only MAX projection for base image)
        For Each index As Integer In lbAddImg.SelectedIndices
            IPCHN.ImgAddID.Add(index)
        Next

        For Each index As Integer In IPCHN.ImgAddID
            IPCHN.ImgAddName.Add(lbAddImg.Items.Item(index).ToString)
        Next

        myData.lCHNip.Add(IPCHN)

        RebuildChannelListBox()

    End Sub

    Private Sub RebuildChannelListBox()
        lbIpCHNs.Items.Clear()
        For i As Integer = 0 To myData.lCHNip.Count - 1
            lbIpCHNs.Items.Add(myData.lCHNip(i).UsrName)
        Next
    End Sub

    Private Sub lbRefImg_DoubleClick(sender As Object, e As EventArgs) Handles lbRefImg.DoubleClick
        ' The characters -, space, +, . and , become underscores, e.g. "DAPI 1.tif" gives
        ' "DAPI_1_tif".
        txtIP_CHN_NAME.Text = lbRefImg.SelectedItem.ToString.Replace("-", "_").Replace(" ", "_").Replace("+", "_").Replace(".", "_").Replace(",", "_")
    End Sub

    Private Sub lbRefImg_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbRefImg.SelectedIndexChanged

    End Sub

    Private Sub lbIpCHNs_Click(sender As Object, e As EventArgs) Handles lbIpCHNs.Click
        ShowSelectedChannel()
    End Sub

    Private Sub lbIpCHNs_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lbIpCHNs.KeyPress
        ShowSelectedChannel()
    End Sub

    Private Sub lbMethod_Click(sender As Object, e As EventArgs) Handles lbMethod.Click
        SelectMethod()
    End Sub

    Private Sub SelectMethod()

        ' only update if an correct Id is given
        If lbMethod.SelectedIndex < 0 Then
            Exit Sub
        End If

        UpdateFormfromIPM(myData.lIPM.Item(lbMethod.SelectedIndex))

    End Sub

    Private Sub updatereport(ByVal s As String) Handles myData.UpdateReport

        txtRep.AppendText(s & vbNewLine)

    End Sub

    Private Sub updateprogressbar(ByVal d As Double) Handles myData.UpdateProgres

        ' Values outside the bar's range are skipped, since setting Value there throws. The Double
        ' is converted to Integer with round-to-even, so 42.5 shows as 42.
        If d >= ProgressBar.Minimum And d <= ProgressBar.Maximum Then ProgressBar.Value = d

    End Sub

    Private Sub updateTitle(ByVal s As String) Handles myData.UpdateTitle

        lblStatus.Text = s

    End Sub

    Private Sub cmdStartImageProcessing_Click(sender As Object, e As EventArgs) Handles cmdStartImageProcessing.Click

        TabControl.SelectedTab = tabReport
        txtRep.Clear()
        ProgressBar.Value = 0
        ' Reset so a cancel from an earlier run does not stop this one.
        myData.CancelImageProcessing = False
        Me.Refresh()
        ' Lets the report tab appear before DoImageProcessing starts.
        Application.DoEvents()

        If myData.DoImageProcessing() Then
            Me.Close()
        Else
            ' After a cancel the report tab stays in front so the user sees where processing
            ' stopped.
            If Not myData.CancelImageProcessing Then
                TabControl.SelectedTab = tabMetadataCreation
            End If

        End If
    End Sub

    Private Sub AIQCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AIQCToolStripMenuItem.Click
        frmAutoImageQC.ShowDialog()
    End Sub

    Private Sub cmdAdditionalImages_Click(sender As Object, e As EventArgs) Handles cmdAdditionalImages.Click
        If lbAddImg.Visible = False Then
            lbAddImg.Visible = True
        Else
            lbAddImg.Visible = False
        End If
    End Sub

    Private Sub cmdProcessingParameter_Click(sender As Object, e As EventArgs) Handles cmdProcessingParameter.Click
        If lblMethodDescription.Visible = False Then
            lblMethodDescription.Visible = True
        Else
            lblMethodDescription.Visible = False
        End If
        If GroupBoxPreprocessing.Visible = False Then
            GroupBoxPreprocessing.Visible = True
        Else
            GroupBoxPreprocessing.Visible = False
        End If
        If GroupBoxSegmentation.Visible = False Then
            GroupBoxSegmentation.Visible = True
        Else
            GroupBoxSegmentation.Visible = False
        End If
        If GroupBoxPostprocessing.Visible = False Then
            GroupBoxPostprocessing.Visible = True
        Else
            GroupBoxPostprocessing.Visible = False
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        If MsgBox("Do you really want to cancel the image processing now?", vbYesNo, "CANCEL?") = vbYes Then
            txtRep.Text &= ">>> User request to cancel the image processing, please wait ... <<<" & vbNewLine
            ' The flag is reset at the next start in cmdStartImageProcessing_Click.
            myData.CancelImageProcessing = True
        End If

        Application.DoEvents()

    End Sub

    Private Sub TabControl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl.SelectedIndexChanged

        ' Moving to tab index 2 starts a check for deselected samples and FOVs. Yellow on tab 1
        ' marks that the check is running. SelectTab(1) and SelectTab(2) below raise this event
        ' again, and the colour keeps those nested calls from repeating the check. The colour is
        ' reset at the end.
        If TabControl.SelectedIndex = 2 And TabControl.TabPages.Item(1).BackColor <> Color.Yellow Then
            Dim flgSamplesDeselected, flgFOVsDeselected As Boolean
            ' VB sizes arrays by upper bound, so this has one slot more than there are sample
            ' nodes; that last slot stays Nothing.
            Dim DeselectedSamples(tvSMPs.GetNodeCount(False)) As String
            ' --- move unselect samples
            ' verify that samples are moved
            flgSamplesDeselected = False
            flgFOVsDeselected = False
            For i As Integer = 0 To tvSMPs.GetNodeCount(False) - 1
                If tvSMPs.Nodes(i).Checked = False Then
                    flgSamplesDeselected = True
                    ' Only the first three characters of the node text are kept. That text starts
                    ' with "strSMPNr: " as built in tvSMPs_AfterCheck, so for "012: A (3/5)" the
                    ' key is "012". Matching below depends on samples being distinguishable by
                    ' these three characters.
                    DeselectedSamples(i) = Strings.Left(tvSMPs.Nodes(i).Text, 3)

                Else
                    DeselectedSamples(i) = ""
                End If

                ' check if all FOVs are deselected
                For j As Integer = 0 To tvSMPs.Nodes(i).GetNodeCount(False) - 1
                    If tvSMPs.Nodes(i).Nodes(j).Checked = False Then
                        ' Set if any FOV node is unchecked, including FOVs under unchecked
                        ' samples.
                        flgFOVsDeselected = True
                    End If
                Next
            Next


            TabControl.SelectTab(1)
            TabControl.SelectedTab.BackColor = Color.Yellow
            If flgFOVsDeselected = True And flgSamplesDeselected = True Then
                If MsgBox("Some FOVs and Samples have been deselected." & vbNewLine &
                   "It is strongly recommended to apply the 'Move Image Files' functions on the deselected Samples and FOVs before you start the calculation!" & vbNewLine & vbNewLine &
                   "Do you want to apply the 'Move deselected FOVs to ...' and the 'Move deselected samples (with all FOVs) to ...' functions now?", vbYesNo) = MsgBoxResult.Yes Then

                    '   execute FOV move function
                    MoveDeselectedFOVsToToolStripMenuItem.PerformClick()

                    ' if both functions are used which removes samples all samples are removed also need to be removed from the Sample view compoonent
                    '   though it is not cleared yet
                    For i As Integer = 0 To tvSMPs.GetNodeCount(False) - 1
                        ' If the FOV move moved files, the folder is reloaded and the tree
                        ' rebuilt, so earlier check marks are gone. Samples unchecked before are
                        ' unchecked again by their three-character key before the sample move
                        ' runs.
                        For j As Integer = 0 To DeselectedSamples.Count - 1
                            If DeselectedSamples(j) = Strings.Left(tvSMPs.Nodes(i).Text, 3) Then
                                ' Setting Checked from code raises AfterCheck with action Unknown,
                                ' which tvSMPs_AfterCheck ignores, so SMP.SelUSR is not updated
                                ' here.
                                tvSMPs.Nodes(i).Checked = False
                            End If
                        Next
                    Next

                    '   execute sample move function
                    MoveDeselectedSampleswithAllFOVsToToolStripMenuItem.PerformClick()

                End If
            End If

            If flgFOVsDeselected = True And flgSamplesDeselected = False Then
                If MsgBox("Some FOVs have been deselected." & vbNewLine &
    "It is strongly recommended to apply a 'Move Image Files' function on the deselected FOVs before you start the calculation!" & vbNewLine & vbNewLine &
    "Do you want to apply the 'Move deselected FOVs to ...' function now?", vbYesNo) = MsgBoxResult.Yes Then

                    '   execute file moving
                    MoveDeselectedFOVsToToolStripMenuItem.PerformClick()

                End If
            End If

            If flgFOVsDeselected = False And flgSamplesDeselected = True Then
                If MsgBox("Some Samples have been deselected." & vbNewLine &
    "It is strongly recommended to apply a 'Move Image Files' function on the deselected Samples before you start the calculation!" & vbNewLine & vbNewLine &
    "Do you want to apply the 'Move deselected samples (with all FOVs) to ...' function now?", vbYesNo) = MsgBoxResult.Yes Then

                    '   execute file moving
                    MoveDeselectedSampleswithAllFOVsToToolStripMenuItem.PerformClick()

                End If
            End If
            TabControl.SelectTab(2)
            TabControl.TabPages.Item(1).BackColor = SystemColors.Control


        End If
    End Sub
End Class
