''' <summary>
''' The program's visualization object, which frmStart creates: draws a FOV image with its cells,
''' ROIs and marks, and makes and measures the ROIs drawn on it. All coordinates are image pixels.
''' </summary>
Public Class Visualization

    ''' <summary>
    ''' The reference image of a processing channel in one FOV (Data.GetImageFN in DirImages);
    ''' empty when the file is missing.
    ''' </summary>
    Private Function RefImageFN(ByVal IMD As Data, ByVal oFOV As FOV, ByVal oCHN As CHN) As String
        Dim fn As String = Path.Combine(IMD.DirImages, IMD.GetImageFN(IMD.lSMP(oFOV.SMPID_fk), oFOV, oCHN))
        Return If(File.Exists(fn), fn, "")
    End Function

    ''' <summary>
    ''' Makes the ROI of the polygon P on the FOV at position FOVID, valid with three points or
    ''' more, and measures it: Area (shoelace formula) and Perimeter (closed polygon length) in
    ''' pixels; per processing channel, in lCHN order, MGV and MGV10max (mean of the brightest
    ''' tenth, at least one pixel) of the pixels whose centre lies inside, on the channel's
    ''' reference image; and CellsID_fk, the positions in lCELL of the FOV's cells whose centre
    ''' (X, Y) lies inside.
    ''' </summary>
    Public Function NewROI(ByVal IMD As Data, ByVal FOVID As Integer, ByVal P As Point(), ByVal Name As String, ByVal Category As String) As ROI
        Dim r As New ROI
        Dim oFOV As FOV = IMD.lFOV(FOVID)
        r.Name = Name
        r.Category = Category
        r.FOVID_fk = FOVID
        r.SampleName = IMD.lSMP(oFOV.SMPID_fk).Name
        r.P = P
        r.Valid = P.Length >= 3
        If Not r.Valid Then Return r

        Dim a As Double = 0, l As Double = 0
        For i As Integer = 0 To P.Length - 1
            Dim q As Point = P((i + 1) Mod P.Length)
            a += CDbl(P(i).X) * q.Y - CDbl(q.X) * P(i).Y
            l += Math.Sqrt((q.X - P(i).X) ^ 2 + (q.Y - P(i).Y) ^ 2)
        Next
        r.Area = CSng(Math.Abs(a) / 2)
        r.Perimeter = CSng(l)

        Using gp As New Drawing2D.GraphicsPath
            gp.AddPolygon(P)
            For k As Integer = 0 To IMD.lCELL.Count - 1
                Dim c As CELL = IMD.lCELL(k)
                If c.FOVID_fk = FOVID AndAlso gp.IsVisible(c.X, c.Y) Then r.CellsID_fk.Add(k)
            Next

            Dim b As Rectangle = Rectangle.Round(gp.GetBounds)
            For Each oCHN As CHN In IMD.lCHN
                Dim fn As String = RefImageFN(IMD, oFOV, oCHN)
                Dim gv As New List(Of Single)
                If fn <> "" Then
                    Dim g As Single(,) = Data.GetGreyValues(fn)
                    For y As Integer = Math.Max(0, b.Top) To Math.Min(g.GetLength(1) - 1, b.Bottom)
                        For x As Integer = Math.Max(0, b.Left) To Math.Min(g.GetLength(0) - 1, b.Right)
                            If gp.IsVisible(x + 0.5F, y + 0.5F) Then gv.Add(g(x, y))
                        Next
                    Next
                End If
                If gv.Count = 0 Then
                    r.MGV.Add(0) : r.MGV10max.Add(0)
                Else
                    gv.Sort()
                    r.MGV.Add(gv.Average)
                    r.MGV10max.Add(gv.Skip(gv.Count - Math.Max(1, gv.Count \ 10)).Average)
                End If
            Next
        End Using
        Return r
    End Function

    ''' <summary>
    ''' Draws the FOV at position FOVID with the reference image of the channel at position CHNID
    ''' (black when missing): that channel's cells in the channel colour (Set cells with a thick
    ''' ring and a cross, the others with a thin dotted ring), the FOV's ROIs that are not deleted
    ''' (orange, with their name), its marks in their marker's shape and colour, and the open
    ''' polygon being drawn (cyan).
    ''' </summary>
    Public Function DrawFOV(ByVal IMD As Data, ByVal FOVID As Integer, ByVal CHNID As Integer, ByVal lROI As List(Of ROI),
                            ByVal lMark As List(Of Mark), ByVal lMarker As List(Of Marker), ByVal OpenPolygon As List(Of Point)) As Bitmap
        Dim oFOV As FOV = IMD.lFOV(FOVID)
        Dim oCHN As CHN = IMD.lCHN(CHNID)
        Dim fn As String = RefImageFN(IMD, oFOV, oCHN)
        Dim bmp As Bitmap
        If fn <> "" Then
            Using img As Image = Image.FromFile(fn)
                bmp = New Bitmap(img.Width, img.Height, PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.DrawImage(img, 0, 0, img.Width, img.Height)
                End Using
            End Using
        Else
            bmp = New Bitmap(Math.Max(1, oFOV.ImgWidth), Math.Max(1, oFOV.ImgHeight), PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.Black)
            End Using
        End If

        Using g As Graphics = Graphics.FromImage(bmp),
              pSet As New Pen(oCHN.Color, 2), pOther As New Pen(oCHN.Color, 1),
              pROI As New Pen(Color.Orange, 2), pOpen As New Pen(Color.Cyan, 1), f As New Font("Arial", 9)
            pOther.DashStyle = Drawing2D.DashStyle.Dot
            For Each c As CELL In IMD.lCELL.Where(Function(o) o.FOVID_fk = FOVID And o.CHNID_fk = CHNID)
                Dim rad As Single = CSng(Math.Max(2, Math.Sqrt(c.AreaOC / Math.PI)))
                If c.ValSet Then
                    g.DrawEllipse(pSet, c.X - rad, c.Y - rad, 2 * rad, 2 * rad)
                    g.DrawLine(pSet, c.X - 2, c.Y, c.X + 2, c.Y)
                    g.DrawLine(pSet, c.X, c.Y - 2, c.X, c.Y + 2)
                Else
                    g.DrawEllipse(pOther, c.X - rad, c.Y - rad, 2 * rad, 2 * rad)
                End If
            Next
            For Each r As ROI In lROI.Where(Function(o) o.FOVID_fk = FOVID And Not o.deleted And o.Valid)
                g.DrawPolygon(pROI, r.P)
                g.DrawString(r.Name, f, Brushes.Orange, r.P(0))
            Next
            For Each m As Mark In lMark.Where(Function(o) o.FOVID_fk = FOVID)
                Dim mk As Marker = lMarker.Find(Function(o) o.ID = m.MarkerID_fk)
                If mk IsNot Nothing Then DrawShape(g, mk.Shape, mk.Color, m.X, m.Y, 5)
            Next
            If OpenPolygon IsNot Nothing Then
                If OpenPolygon.Count > 1 Then g.DrawLines(pOpen, OpenPolygon.ToArray)
                For Each q As Point In OpenPolygon
                    g.FillRectangle(Brushes.Cyan, q.X - 1, q.Y - 1, 3, 3)
                Next
            End If
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Draws a marker shape of half size s centred on (x, y).
    ''' </summary>
    Public Sub DrawShape(ByVal g As Graphics, ByVal Shape As enuShape, ByVal c As Color, ByVal x As Integer, ByVal y As Integer, ByVal s As Integer)
        Using p As New Pen(c, 2)
            Select Case Shape
                Case enuShape.Square
                    g.DrawRectangle(p, x - s, y - s, 2 * s, 2 * s)
                Case enuShape.Circle
                    g.DrawEllipse(p, x - s, y - s, 2 * s, 2 * s)
                Case enuShape.Triangle
                    g.DrawPolygon(p, {New Point(x, y - s), New Point(x + s, y + s), New Point(x - s, y + s)})
            End Select
        End Using
    End Sub

End Class
