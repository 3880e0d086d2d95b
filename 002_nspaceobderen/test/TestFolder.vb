''' <summary>
''' A temporary folder for the files of one test, deleted afterwards, and the grey images the
''' tests write into it.
''' </summary>
Public MustInherit Class TestFolder
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "celltest_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' Writes a PNG of Width x Height px whose grey value at (x, y) is Grey(x, y).
    ''' </summary>
    Protected Sub WriteImage(ByVal Name As String, ByVal Grey As Func(Of Integer, Integer, Integer),
                             Optional ByVal Width As Integer = 40, Optional ByVal Height As Integer = 40)
        Using bmp As New Bitmap(Width, Height)
            For y As Integer = 0 To Height - 1
                For x As Integer = 0 To Width - 1
                    Dim v As Integer = Grey(x, y)
                    bmp.SetPixel(x, y, Color.FromArgb(v, v, v))
                Next
            Next
            bmp.Save(Path.Combine(Folder, Name), Imaging.ImageFormat.Png)
        End Using
    End Sub

End Class
