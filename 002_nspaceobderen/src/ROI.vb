''' <summary>
''' A region of interest: a polygon drawn on one FOV, with its size and the mean grey values
''' inside it per channel, and the positions in the cell list of the cells inside it.
''' </summary>
Public Class ROI
    Public Name As String = ""
    Public Category As String = ""
    Public SampleName As String = ""
    Public FOVID_fk As Integer
    Public P As Point()
    Public Valid As Boolean
    Public deleted As Boolean
    Public Area As Single
    Public Perimeter As Single
    Public MGV As New List(Of Single)
    Public MGV10max As New List(Of Single)
    Public CellsID_fk As New List(Of Integer)
End Class
