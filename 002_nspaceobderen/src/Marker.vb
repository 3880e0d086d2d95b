''' <summary>
''' A kind of mark the user defines: its name and how its marks are drawn.
''' </summary>
Public Class Marker
    Public ID As Integer
    Public Name As String = ""
    Public Shape As enuShape = enuShape.Circle
    Public Color As Color = Color.Yellow
End Class
