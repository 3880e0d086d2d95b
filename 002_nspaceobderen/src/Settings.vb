''' <summary>
''' The program's settings object, which frmStart creates. The registration is kept in
''' My.Settings; the program's code reads nothing else from here.
''' </summary>
Public Class Settings
End Class
