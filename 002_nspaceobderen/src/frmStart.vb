' Start window that writes a welcome log into txtValidation when it loads, opens the
' metadata-analysis and metadata-creation windows, and batch-renames old image filenames. Choosing
' an IM3 file stores its full path in StartFFN before the analysis window is shown again. A key
' handler on the directory button counts Shift+Ctrl presses and accepts typed commands that set
' flgOverride, show system or stored registration data, or reset the saved settings. Most handlers
' first close frmMsg so the splash message does not stay over other windows.
Imports System.IO

Public Class frmStart

    Public myData As New Data
    Public mySettings As New Settings
    Public myVisualization As New Visualization
    Public myInfo As New frmDlgInfo("dr titel")
    Public ThrMSG As Threading.Thread

    Private Sub RegistrationCheck()

    End Sub

    ''' <summary>
    ''' Lets the user pick an IM3 metadata file. Nothing happens if the dialog is cancelled or the
    ''' chosen path no longer exists.
    ''' </summary>
    Private Sub cmdLoadIM_Click(sender As Object, e As EventArgs) Handles cmdLoadIM.Click
        frmMsg.Close()

        Dim fd As OpenFileDialog = New OpenFileDialog()
        fd.Filter = "ImageMetadataFile (*.IM3)|*.IM3"
        Dim strFileName As String
        Dim dlgResult As Windows.Forms.DialogResult = fd.ShowDialog()
        ' FileName is read whatever the dialog result is, but it is only used after OK is
        ' confirmed.
        strFileName = fd.FileName

        If dlgResult = Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(strFileName) = True Then
                ' StartFFN keeps the full path, while the log line shows only the file name.
                StartFFN = strFileName
                txtValidation.Text += vbNewLine + Date.Now.ToString + " Load Metadata: " + Path.GetFileName(strFileName)
                ' An open analysis window is closed, so that the new window reads the file just chosen.
                frmAnalyzeIM.Close()
                frmAnalyzeIM.Show()
            End If
        End If
    End Sub

    Private Sub frmStart_Load(sender As Object, e As EventArgs) Handles Me.Load
        With frmMsg
            .SetTitle("welcome to ACMEtool3")
            .SetMessage("a tool for automated cell measuring an enumeration" & vbNewLine & "by J. Doe, Labware Inc.")
            ' ShowTime is set before ShowMessage so the value applies to this display.
            .ShowTime = 2000
            .ShowMessage()
        End With

        Me.Text = ProgramName
        txtValidation.Text = "Welcome to ACMEtool3!"
        lblVersion.Text = Val_strVersion
        txtValidation.Text += vbNewLine + vbNewLine

        ' UserVal runs between the blank lines and the notice, so any text it appends to
        ' txtValidation appears at that point.
        UserVal()

        txtValidation.Text += vbNewLine + Val_strNotice
        txtValidation.Text += vbNewLine + "This is a special Example Institute version (K. Smith 2021)"
        txtValidation.Text += vbNewLine + "________________________________________________________________"
        txtValidation.Text += vbNewLine + ""

        ' Pending UI messages are processed before the splash message is allowed to close.
        Application.DoEvents()
        frmMsg.SetAllowClose(True)

    End Sub

    ''' <summary>
    ''' Every key press on this button is checked, not only command keys. The counter is never reset
    ''' here, so once it passes 5 each later press sets the flag and title again.
    ''' </summary>
    Private Sub cmdAnalyzeDirAndSort_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdAnalyzeDirAndSort.KeyDown
        'GUI commands
        frmMsg.Close()
        ' Both modifiers must be held. For example, the sixth such press makes cntOverride 6,
        ' which is greater than 5.
        If e.Shift And e.Control Then
            cntOverride += 1
        End If
        If cntOverride > 5 Then
            flgOverride = True
            Me.Text = "ACMEtool3; www.labware.example - J. Doe - 2014"
        End If

        If e.KeyCode = Keys.I Then
            Dim tmpstr As String = InputBox("debug")

            If tmpstr = "override" Then flgOverride = True
            If tmpstr = "info" Then txtValidation.Text = Val_strSysInfo
            If tmpstr = "say hello" Then txtValidation.Text = "hello, world"
            If tmpstr = "reset" Then
                ' Reset brings every setting back to its default and Save persists that, so the
                ' stored registration values are replaced.
                My.Settings.Reset()
                My.Settings.Save()
                txtValidation.Text = "registration reset done."
            End If
            If tmpstr = "registration" Then
                txtValidation.Text = My.Settings.RegDate
                txtValidation.Text += vbNewLine + My.Settings.RegUserName
                txtValidation.Text += vbNewLine + My.Settings.RegUserLab
                txtValidation.Text += vbNewLine + My.Settings.RegUserEmail
                txtValidation.Text += vbNewLine + My.Settings.RegMaillist
            End If
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Copies old-style JPEG files into a sibling folder under converted names. The source files
    ''' are left in place.
    ''' </summary>
    Private Sub BatchconvertSSFFCImagesToSSSFFFstrCHNstrSMPTImagesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BatchconvertSSFFCImagesToSSSFFFstrCHNstrSMPTImagesToolStripMenuItem.Click
        Dim dlgFolderNew As New FolderBrowserDialog()
        Dim mypath As String = ""
        Dim myConvertPath As String = ""

        With dlgFolderNew
            Dim strDescription As String = "Image Name Batch Converter:" + vbNewLine + _
                                               "This converts old image filenames (SS_FF_C.JPG) into " + vbNewLine + _
                                               "the current format (SSS_FFF_channelname_samplename_ET.JPG). A new folder '_convert' is created and images are copied there."
            .Description = strDescription
        End With
        If dlgFolderNew.ShowDialog = Windows.Forms.DialogResult.OK Then
            With dlgFolderNew
                mypath = .SelectedPath
                ' The suffix is appended to the path string, so 'C:\img' becomes
                ' 'C:\img_converted' beside the source folder, not inside it.
                myConvertPath = mypath + "_converted"
                ' If creating the folder fails, the loop still runs and each failed copy is logged
                ' for its own file.
                Try
                    System.IO.Directory.CreateDirectory(myConvertPath)
                Catch ex As Exception
                    MsgBox("was not able to create directory" + myConvertPath + vbNewLine + ex.ToString)
                End Try
            End With
            txtValidation.Text = "Starting file conversion on: "
            txtValidation.AppendText(mypath + vbNewLine)

            Dim strFolder As String = mypath
            Dim strFilter As String = "*.*"
            Dim files() As String = Directory.GetFiles(strFolder, strFilter, SearchOption.TopDirectoryOnly)
            Dim cntCopy As Integer = 0

            For Each strHandle As String In files
                ' Only .jpg or .jpeg names with at least seven characters qualify, because the
                ' fixed positions read up to index 6.
                If (strHandle.ToLower.EndsWith(".jpg") Or strHandle.ToLower.EndsWith(".jpeg")) AndAlso Path.GetFileNameWithoutExtension(strHandle).Length >= 7 Then

                    Dim strFN As String = Path.GetFileNameWithoutExtension(strHandle)
                    ' The separators are not checked. For example, '12_34_5' gives S='12', F='34'
                    ' and C='5', which become '012_034_5_S12_0.jpg'.
                    Dim strFN_S As String = strFN.Substring(0, 2)
                    Dim strFN_F As String = strFN.Substring(3, 2)
                    Dim strFN_C As String = strFN.Substring(6, 1)
                    Dim strFNconv As String = "0" + strFN_S + "_0" + strFN_F + "_" + strFN_C + "_S" + strFN_S + "_0.jpg"
                    Try
                        ' Without overwrite, the copy fails when the target exists, so a rerun
                        ' logs errors instead of replacing files. Only successful copies are
                        ' counted.
                        File.Copy(strHandle, Path.Combine(myConvertPath, strFNconv))
                        txtValidation.AppendText(strFN + " -> " + strFNconv + vbNewLine)
                        cntCopy += 1
                    Catch ex As Exception
                        txtValidation.AppendText("Error " + strFN + " -> " + strFNconv + vbNewLine)
                    End Try
                End If
            Next
            MsgBox("done! " & cntCopy & " filenames converted")
        End If
    End Sub

    Private Sub cmdAnalyzeDirAndSort_Click(sender As Object, e As EventArgs) Handles cmdAnalyzeDirAndSort.Click
        frmMsg.Close()
        txtValidation.Text += vbNewLine + Date.Now.ToString + " Analyze Directory and Create Metadata"
        frmCreateIM.Show()
    End Sub
End Class
