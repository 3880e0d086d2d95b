''' <summary>
''' A channel. In a folder analysis lCHN holds the image channels (FileName = the channel name in
''' the image file names); lCHNip and, after loading an .IM3, lCHN hold the processing channels
''' with their method, reference, binary and additional images and their Set definitions.
''' </summary>
Public Class CHN
    Public ID As Integer
    Public IDold As Integer
    Public Method As ImageProcessingMethod
    Public Color As Color
    Public UsrName As String = ""
    Public FileName As String = ""
    Public ImgRefName As String = ""
    Public ImgRefID As Integer
    Public ImgBinName As String = ""
    Public ImgBinID As Integer = -1
    Public ImgAddName As New List(Of String)
    Public ImgAddID As New List(Of Integer)
    Public DefSet As String = ""
    Public DefSubSet As String = ""
    Public DefOvl As New List(Of OverlapDefinition)

    ''' <summary>
    ''' An overlap definition between two channels, as the report header lists it.
    ''' </summary>
    Public Class OverlapDefinition
        Public CHN_A_Name As String = ""
        Public CHN_B_Name As String = ""
        Public Definition As String = ""
    End Class
End Class
