Public Class RCtrlSMP_FeatAdd
    Inherits UserControl
    Public FeatureName As String
    Public S_MGVAV, S_MGVSD, S_p90AV, S_p90SD, SS_MGVAV, SS_MGVSD, SS_p90AV, SS_p90SD As Boolean
    Public doShow As Boolean = True
End Class
