''' <summary>
''' A field of view: the images of one sample that share the 3-digit FOV number FFF, one per
''' channel. Ext, ET and QCpara hold one entry per channel, by channel ID.
''' </summary>
Public Class FOV
    Public ID As Integer
    Public SMPID_fk As Integer
    Public strFOVNr As String = ""
    Public SelUSR As Boolean = True
    Public SelectionByUser As Boolean
    Public Ext As New List(Of String)
    Public ET As New List(Of Single)
    Public ImgWidth As Integer
    Public ImgHeight As Integer
    Public QCpara As New List(Of QCparameter)

    ''' <summary>
    ''' The grey-value measures of the automated image quality control for one channel.
    ''' </summary>
    Public Class QCparameter
        Public MGV As Single
        Public MGVmin As Single
        Public MGVmax As Single
        Public Contrast As Single
    End Class
End Class
