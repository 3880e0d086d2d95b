''' <summary>
''' How a processing channel finds its objects: preprocessing (invert, low-pass), segmentation
''' (fixed or dynamic threshold, or a binary image) and postprocessing of the binary result.
''' </summary>
Public Class ImageProcessingMethod
    Public IPM_Name As String = ""
    Public IPM_Description As String = ""
    Public IPM_UserName As String = ""
    Public IPM_color As Color = Color.Cyan
    Public Preset As Boolean

    Public Pre_Invert As Boolean
    Public Pre_Lowpass As Boolean
    Public Pre_LowpassIterations As Integer = 1
    Public Pre_LowpassKernelSize As Integer = 3

    Public Seg_ThresholdFixed As Boolean = True
    Public Seg_ThresholdFixedOffset As Integer = 128
    Public Seg_ThresholdDynamic As Boolean
    Public Seg_ThresholdDynamicKernelSize As Integer = 3
    Public Seg_ThresholdDynamicOffset As Integer
    Public Seg_UseBinaryMaskImage As Boolean

    Public Post_Closing As Boolean
    Public Post_ClosingIterations As Integer = 1
    Public Post_Open As Boolean
    Public Post_OpenIterations As Integer = 1
    Public Post_Dilate As Boolean
    Public Post_DilateIterations As Integer = 1
    Public Post_FillHoles As Boolean
    Public Post_RemoveRegions As Boolean
    Public Post_RemoveRegionsMin As Integer
    Public Post_RemoveRegionsMax As Integer = 100000
End Class
