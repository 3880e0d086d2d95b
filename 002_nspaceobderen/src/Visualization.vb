''' <summary>
''' The program's visualization object, which frmStart creates.
''' </summary>
Public Class Visualization
End Class
