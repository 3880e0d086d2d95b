''' <summary>
''' Report options of one added image of a channel: mean and SD of the cells' mean grey value
''' (MGV) and of their p90 grey value on that image, over the Set (S) and the SubSet (SS), and
''' doShow.
''' </summary>
Public Class RCtrlSMP_FeatAdd
    Inherits RCtrlSMP_Base

    Public S_MGVAV As Boolean = True
    Public S_MGVSD, S_p90AV, S_p90SD As Boolean
    Public SS_MGVAV As Boolean = True
    Public SS_MGVSD, SS_p90AV, SS_p90SD As Boolean
    Public doShow As Boolean = True

    Public Sub New()
        BuildUI(26, {"S_MGVAV", "S_MGVSD", "S_p90AV", "S_p90SD", "SS_MGVAV", "SS_MGVSD", "SS_p90AV", "SS_p90SD", "doShow"},
                {"S AV", "S SD", "S p90AV", "S p90SD", "SS AV", "SS SD", "SS p90AV", "SS p90SD", "show"})
        lblName.Padding = New Padding(12, 0, 0, 0)
    End Sub

End Class
