''' <summary>
''' Checks that modMain.UserVal copies the registration values stored in the application settings
''' into the validation text box of the default start form.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub UserValWritesStoredRegistrationIntoLog()
        With nspace_obderen.My.MySettings.Default
            .RegDate = "01.02.2026"
            .RegUserName = "Ann Example"
            .RegUserLab = "Cell Lab"
            .RegUserEmail = "ann@lab.example"
        End With
        Dim log As TextBox = nspace_obderen.My.MyProject.Forms.frmStart.txtValidation
        ' Cleared first so the checks below can only pass on text that UserVal itself writes.
        log.Text = ""

        modMain.UserVal()

        Assert.Contains("Ann Example", log.Text)
        Assert.Contains("Cell Lab", log.Text)
        Assert.Contains("01.02.2026", log.Text)
    End Sub

End Class
