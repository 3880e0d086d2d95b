''' <summary>
''' Automated image quality control through Data, as frmCreateIM.DoAIQC_analysis calls it.
''' </summary>
Public Class AIQCTests
    Inherits TestFolder

    <Fact>
    Public Sub MeasuresOfAKnownImageForTheChannelAskedOnly()
        ' channel "B" of FOV 001: left half grey 50, right half 150 (mean 100, SD 50)
        WriteImage("001_001_B_s_0.png", Function(x, y) If(x < 20, 50, 150))
        WriteImage("001_002_B_s_0.png", Function(x, y) 80)
        WriteImage("001_001_A_s_0.png", Function(x, y) 200)
        WriteImage("001_002_A_s_0.png", Function(x, y) 200)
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
