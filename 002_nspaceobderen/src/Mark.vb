''' <summary>
''' A mark placed by the user on a FOV image with one of the markers.
''' </summary>
Public Class Mark
    Public SMPID_fk As Integer
    Public FOVID_fk As Integer
    Public X As Integer
    Public Y As Integer
    Public MarkerID_fk As Integer
End Class
