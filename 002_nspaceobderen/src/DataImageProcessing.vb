''' <summary>
''' The image processing part of Data: the default methods, the processing run and the
''' metadata file (.IM3).
''' </summary>
Partial Public Class Data

    ' ---- PLACEHOLDERS, replaced by the image processing (issue 4) ------------------------------
    Public Sub CreateDefaultIPMs()
    End Sub

    Public Function DoImageProcessing() As Boolean
        Return False
    End Function

    Public Sub WriteIM3(ByVal FileName As String)
    End Sub

    Public Function ReadIM3(ByVal FileName As String) As Boolean
        Return False
    End Function

End Class
