''' <summary>
''' Report options of one channel: the count columns (Set, SubSet, percentage) and doShow.
''' </summary>
Public Class RCtrlSMP_CHN
    Inherits RCtrlSMP_Base

    Public NrSet As Boolean = True
    Public NrSubSet As Boolean = True
    Public Perc As Boolean = False
    Public doShow As Boolean = True

    Public Sub New(ByVal name As String)
        Me.Name = name
        BuildUI(16, {"NrSet", "NrSubSet", "Perc", "doShow"}, {"Nr S", "Nr SS", "SS %", "show"})
        lblName.Font = New Font(Font, FontStyle.Bold)
    End Sub

    Public Property ChannelName As String
        Get
            Return lblName.Text
        End Get
        Set(value As String)
            lblName.Text = value
        End Set
    End Property

End Class
