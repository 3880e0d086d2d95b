''' <summary>
''' The data of one image folder: its samples, FOVs and image channels, the processing channels
''' and methods, and the cells found. Report lines, progress and a status title go out through
''' the events while it works.
''' </summary>
Partial Public Class Data

    Public Event UpdateReport(ByVal s As String)
    Public Event UpdateProgres(ByVal d As Double)
    Public Event UpdateTitle(ByVal s As String)

    Public lCHN As New List(Of CHN)
    Public lSMP As New List(Of SMP)
    Public lFOV As New List(Of FOV)
    Public lIPM As New List(Of ImageProcessingMethod)
    Public lCHNip As New List(Of CHN)
    Public lCELL As New List(Of CELL)

    Public DirImages As String = ""
    Public DirectoryStatus As String = ""
    Public DirectoryIsOk As Boolean

    ''' <summary>
    ''' One entry per image channel: True once AIQC_image_analysis has filled QCpara for it.
    ''' </summary>
    Public AIQCdone() As Boolean

    Public CancelImageProcessing As Boolean

    ''' <summary>
    ''' The counting frame: pixels cut off at each image border. A cell counts in the Set only
    ''' when its centre lies inside the frame.
    ''' </summary>
    Public CF_offset_Left As Integer
    Public CF_offset_Right As Integer
    Public CF_offset_Top As Integer
    Public CF_offset_Bottom As Integer

    ''' <summary>
    ''' Reads an image file as grey values, indexed (x, y). A pixel's grey value is the
    ''' brightest of its colour components, so a single-colour fluorescence image keeps its
    ''' full range of 0 to 255.
    ''' </summary>
    Public Shared Function GetGreyValues(ByVal FileName As String) As Single(,)
        Using img As Image = Image.FromFile(FileName), bmp As New Bitmap(img)
            Dim w As Integer = bmp.Width
            Dim h As Integer = bmp.Height
            Dim grey(w - 1, h - 1) As Single
            Dim bd As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Dim px(bd.Stride * h - 1) As Byte
            Runtime.InteropServices.Marshal.Copy(bd.Scan0, px, 0, px.Length)
            bmp.UnlockBits(bd)
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim i As Integer = y * bd.Stride + x * 4
                    grey(x, y) = Math.Max(px(i), Math.Max(px(i + 1), px(i + 2)))
                Next
            Next
            Return grey
        End Using
    End Function

    ' ---- PLACEHOLDERS, replaced by the directory analysis (issue 3) and AIQC (issue 5) -----------
    Public Sub AnalyzeDirectory(ByVal Folder As String, ByVal AskForDirectory As Boolean)
    End Sub

    Public Sub GetTreeAndCHNlb_IM_Creation(ByVal tv As TreeView, ByVal lb As ListBox)
    End Sub

    Public Function GetImageFN(ByVal oSMP As SMP, ByVal oFOV As FOV, ByVal oCHN As CHN) As String
        Return ""
    End Function

    Public Sub SelectMoveSamples(ByVal tv As TreeView, ByVal Move As Boolean, ByVal Samples As Boolean, ByVal [Select] As Boolean,
                                 ByVal Dir As String, ByVal Condition As String,
                                 ByVal MoveFromList As List(Of String), ByVal MoveToList As List(Of String))
    End Sub

    Public Sub AIQC_image_analysis(ByVal CHNid As Integer)
    End Sub

End Class
