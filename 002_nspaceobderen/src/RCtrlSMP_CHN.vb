Public Class RCtrlSMP_CHN
    Inherits UserControl
    Public ChannelName As String
    Public NrSet As Boolean = True
    Public NrSubSet As Boolean = True
    Public Perc As Boolean = True
    Public doShow As Boolean = True
    Public Sub New(ByVal name As String)
        Me.Name = name
    End Sub
    Public Sub UpdateUIfromVar()
    End Sub
End Class
