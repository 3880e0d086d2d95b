''' <summary>
''' Text viewer: callers set Message before showing it, Shown copies it into txtText, and the Close
''' menu item closes the window.
''' </summary>
Public Class frmText
    Public Message As String

    Private Sub frmText_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub frmText_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtText.Text = Message
    End Sub
End Class
