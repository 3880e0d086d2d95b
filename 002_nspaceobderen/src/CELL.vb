''' <summary>
''' An object (cell) found by the image processing: one connected region of a processing
''' channel in one FOV, with its measures in pixels and grey values.
''' </summary>
Public Class CELL
    Public ID As Integer
    Public CHNID_fk As Integer
    Public SMPID_fk As Integer
    Public FOVID_fk As Integer
    Public X As Single
    Public Y As Single
    Public ValSet As Boolean
    Public ValSubSet As Boolean
    Public AreaOC As Single
    Public PerimeterOC As Single
    Public Circularity As Single
    Public MGV As Single
    Public MGV10max As Single
    Public MGVbg As Single
    Public VolFpx As Single
    Public VolZpx As Single
    Public lAddMGV As New List(Of Single)
    Public lAddMGV10max As New List(Of Single)
End Class
