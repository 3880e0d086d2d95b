''' <summary>
''' The registration dialog: user name, lab, e-mail and consent to the mailing list.
''' </summary>
Public Class frmDlgInfo
    Inherits Form

    ''' <summary>
    ''' These fields are Friend so that modMain.UserVal can read the answers after ShowDialog
    ''' returns OK.
    ''' </summary>
    Friend txtUserName As New TextBox
    Friend txtUserLab As New TextBox
    Friend txtUserEmail As New TextBox
    Friend chkMaillist As New CheckBox

    Public Sub New(ByVal Title As String)
        Me.Text = Title
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(360, 175)
        Me.MaximizeBox = False
        Me.MinimizeBox = False

        Dim y As Integer = 12
        ' Each label and text box pair takes one row, 30 px apart, at y = 12, 42 and 72; the check
        ' box then lands at y = 102, above the buttons at 140.
        For Each pair In {Tuple.Create("User name:", txtUserName), Tuple.Create("Lab:", txtUserLab), Tuple.Create("E-mail:", txtUserEmail)}
            Controls.Add(New Label With {.Text = pair.Item1, .Location = New Point(12, y + 3), .AutoSize = True})
            pair.Item2.SetBounds(100, y, 248, 20)
            Controls.Add(pair.Item2)
            y += 30
        Next
        chkMaillist.Text = "Put me on the mailing list"
        chkMaillist.SetBounds(100, y, 248, 20)
        Controls.Add(chkMaillist)

        ' Setting DialogResult on each button lets it close the modal dialog with that result, and
        ' AcceptButton and CancelButton bind Enter and Esc to them.
        Dim cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Dim cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        cmdOK.SetBounds(192, 140, 75, 25)
        cmdCancel.SetBounds(273, 140, 75, 25)
        Controls.Add(cmdOK)
        Controls.Add(cmdCancel)
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
    End Sub
End Class
