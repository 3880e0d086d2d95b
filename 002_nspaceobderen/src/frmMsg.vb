''' <summary>
''' The splash window: a title and a message, shown without blocking. It closes itself once
''' ShowTime milliseconds have passed and closing has been allowed.
''' </summary>
Public Class frmMsg
    Inherits Form

    ''' <summary>
    ''' Read only when ShowMessage starts the timer, so a later change affects only the next
    ''' showing.
    ''' </summary>
    Public ShowTime As Integer = 2000

    Private lblTitle As New Label
    Private lblMessage As New Label
    Private WithEvents tmrClose As New Timer
    ''' <summary>
    ''' Closing needs both flags, and whichever of SetAllowClose(True) or the tick comes second
    ''' closes the window.
    ''' </summary>
    Private flgAllowClose As Boolean
    Private flgTimeUp As Boolean

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(420, 130)
        Me.TopMost = True
        lblTitle.Font = New Font(Me.Font.FontFamily, 14, FontStyle.Bold)
        lblTitle.SetBounds(12, 12, 396, 30)
        lblMessage.SetBounds(12, 50, 396, 70)
        Controls.Add(lblTitle)
        Controls.Add(lblMessage)
    End Sub

    Public Sub SetTitle(ByVal Title As String)
        Me.Text = Title
        lblTitle.Text = Title
    End Sub

    Public Sub SetMessage(ByVal Message As String)
        lblMessage.Text = Message
    End Sub

    Public Sub ShowMessage()
        flgTimeUp = False
        ' Math.Max keeps the interval at least 1, because a Windows Forms Timer rejects zero or
        ' negative intervals.
        tmrClose.Interval = Math.Max(1, ShowTime)
        tmrClose.Start()
        Me.Show()
        ' Refresh paints the text at once, without waiting for the message loop.
        Me.Refresh()
    End Sub

    Public Sub SetAllowClose(ByVal AllowClose As Boolean)
        flgAllowClose = AllowClose
        If flgAllowClose And flgTimeUp Then Me.Close()
    End Sub

    Private Sub tmrClose_Tick(sender As Object, e As EventArgs) Handles tmrClose.Tick
        ' Stopping at the first tick makes the timer fire only once per showing.
        tmrClose.Stop()
        flgTimeUp = True
        If flgAllowClose Then Me.Close()
    End Sub
End Class
