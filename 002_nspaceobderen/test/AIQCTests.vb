''' <summary>
''' Automated image quality control through Data, as frmCreateIM.DoAIQC_analysis calls it.
''' </summary>
Public Class AIQCTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "aiqctest_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub MeasuresOfAKnownImageForTheChannelAskedOnly()
        ' channel "B" of FOV 001: left half grey 50, right half 150 (mean 100, SD 50)
        Using bmp As New Bitmap(40, 30)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.FromArgb(150, 150, 150))
                g.FillRectangle(New SolidBrush(Color.FromArgb(50, 50, 50)), 0, 0, 20, 30)
            End Using
            bmp.Save(Path.Combine(Folder, "001_001_B_s_0.png"), Imaging.ImageFormat.Png)
        End Using
        DirectoryTests.WriteImage(Folder, "001_002_B_s_0.png", 80)
        DirectoryTests.WriteImage(Folder, "001_001_A_s_0.png", 200)
        DirectoryTests.WriteImage(Folder, "001_002_A_s_0.png", 200)
        Dim d As New Data
        d.AnalyzeDirectory(Folder, False)
        Dim progress As New List(Of Double)
        AddHandler d.UpdateProgres, Sub(p) progress.Add(p)

        d.AIQC_image_analysis(1)

        Dim q As FOV.QCparameter = d.lFOV(0).QCpara(1)
        Assert.Equal({100.0F, 50.0F, 150.0F, 50.0F}, {q.MGV, q.MGVmin, q.MGVmax, q.Contrast})
        q = d.lFOV(1).QCpara(1)
        Assert.Equal({80.0F, 80.0F, 80.0F, 0.0F}, {q.MGV, q.MGVmin, q.MGVmax, q.Contrast})
        Assert.Equal(0.0F, d.lFOV(0).QCpara(0).MGV)
        Assert.Equal({False, True}, d.AIQCdone)
        Assert.Equal(100.0, progress.Last)
    End Sub

End Class
