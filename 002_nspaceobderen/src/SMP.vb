''' <summary>
''' A sample: all images whose names share the 3-digit sample number SSS.
''' </summary>
Public Class SMP
    Public ID As Integer
    Public Name As String = ""
    Public strSMPNr As String = ""
    Public SelUSR As Boolean = True
    Public NrFOVs As Integer
    Public NrSelFOVs As Integer
    Public TreeColor As Color = Color.White

    ''' <summary>
    ''' Counts the selected FOVs of this sample into NrSelFOVs and sets TreeColor: white when
    ''' all are selected, light grey when some are, orange-red when none is.
    ''' </summary>
    Public Function GetNrSelFOVs(ByVal lFOV As List(Of FOV)) As Integer
        NrSelFOVs = lFOV.Where(Function(o) o.SMPID_fk = ID And o.SelUSR).Count
        If NrSelFOVs = NrFOVs Then
            TreeColor = Color.White
        ElseIf NrSelFOVs = 0 Then
            TreeColor = Color.OrangeRed
        Else
            TreeColor = Color.LightGray
        End If
        Return NrSelFOVs
    End Function
End Class
