''' <summary>
''' Report options of one feature of a channel: mean, SD and sum over the Set (S) and the SubSet
''' (SS), and doShow.
''' </summary>
Public Class RCtrlSMP_Feat
    Inherits RCtrlSMP_Base

    Public S_AV As Boolean = True
    Public S_SD, S_SUM As Boolean
    Public SS_AV As Boolean = True
    Public SS_SD, SS_SUM As Boolean
    Public doShow As Boolean = True

    Public Sub New()
        BuildUI(16, {"S_AV", "S_SD", "S_SUM", "SS_AV", "SS_SD", "SS_SUM", "doShow"},
                {"S AV", "S SD", "S SUM", "SS AV", "SS SD", "SS SUM", "show"})
        lblName.Padding = New Padding(12, 0, 0, 0)
    End Sub

End Class
