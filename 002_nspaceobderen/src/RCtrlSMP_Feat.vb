Public Class RCtrlSMP_Feat
    Inherits UserControl
    Public FeatureName As String
    Public S_AV, S_SD, S_SUM, SS_AV, SS_SD, SS_SUM As Boolean
    Public doShow As Boolean = True
End Class
