''' <summary>
''' What the windows share: the program's name and version texts, the metadata file to load,
''' the debug override and the user registration.
''' </summary>
Public Module modMain

    Public Const ProgramName As String = "ACMEtool3"

    ''' <summary>
    ''' The .IM3 file frmAnalyzeIM loads; frmStart sets it before showing that window.
    ''' </summary>
    Public StartFFN As String = ""

    Public cntOverride As Integer = 0
    Public flgOverride As Boolean = False

    Public ReadOnly Property Val_strVersion As String
        Get
            Return "Version " & My.Application.Info.Version.ToString
        End Get
    End Property

    Public Const Val_strNotice As String = "Notice: this program comes without any warranty. Check its counts and measures before you rely on them."

    ''' <summary>
    ''' Program, version, operating system, runtime and machine, built when asked.
    ''' </summary>
    Public ReadOnly Property Val_strSysInfo As String
        Get
            Return "Program: " & ProgramName & vbNewLine &
                   "Version: " & My.Application.Info.Version.ToString & vbNewLine &
                   "OS: " & Environment.OSVersion.ToString & vbNewLine &
                   "Runtime: " & Environment.Version.ToString & vbNewLine &
                   "Machine: " & Environment.MachineName & " (" & Environment.ProcessorCount & " processors, " &
                   If(Environment.Is64BitProcess, "64", "32") & " bit)"
        End Get
    End Property

    ''' <summary>
    ''' Writes the user's registration into frmStart's log. With none stored the registration
    ''' dialog asks for it; OK stores the answers with the date, Cancel leaves the copy
    ''' unregistered.
    ''' </summary>
    Public Sub UserVal()
        If My.Settings.RegDate = "" Then
            With frmStart.myInfo
                If .ShowDialog() = DialogResult.OK Then
                    My.Settings.RegUserName = .txtUserName.Text
                    My.Settings.RegUserLab = .txtUserLab.Text
                    My.Settings.RegUserEmail = .txtUserEmail.Text
                    My.Settings.RegMaillist = CStr(.chkMaillist.Checked)
                    My.Settings.RegDate = Date.Now.ToString
                    My.Settings.Save()
                End If
            End With
        End If

        If My.Settings.RegDate = "" Then
            frmStart.txtValidation.Text += "This copy is not registered."
        Else
            frmStart.txtValidation.Text += "Registered to: " & My.Settings.RegUserName & ", " & My.Settings.RegUserLab &
                                           " (" & My.Settings.RegUserEmail & ") since " & My.Settings.RegDate
        End If
    End Sub

End Module
