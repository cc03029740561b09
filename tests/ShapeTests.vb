Imports Screen_Shot

Public Class ShapeTests
    ''' <summary>
    ''' 100 by 40 at (10, 20), so its right edge is 110 and its bottom 60.
    ''' </summary>
    Private ReadOnly rec As New Rectangle(10, 20, 100, 40)

    <Fact>
    Public Sub RadiusZero_GivesThePlainRectangle()
        Assert.Equal(New RectangleF(10, 20, 100, 40), Shape.RoundedRectangle(rec, 0).GetBounds())
        ' Distinct drops repeated points, leaving the four corners in path order from the top
        ' right.
        Assert.Equal({New PointF(110, 20), New PointF(110, 60), New PointF(10, 60), New PointF(10, 20)},
                     Shape.RoundedRectangle(rec, 0).PathPoints.Distinct())

        ' A negative radius gives the plain rectangle too: the region covers 0 to 99 across and 0
        ' to 39 down.
        Dim region As Region = Shape.RoundedRegion(rec.Size, -1)
        Assert.True(region.IsVisible(0, 0))
        Assert.True(region.IsVisible(99, 39))
        Assert.False(region.IsVisible(100, 40))
    End Sub

    <Fact>
    Public Sub Diameter_IsCutToTheShorterSide()
        ' r 30 asks for arcs 60 wide; on a side 40 long they are cut to 40, so the first arc starts
        ' 20 from the top-right corner.
        Assert.Equal(New Point(90, 20), Point.Round(Shape.RoundedRectangle(rec, 30).PathPoints(0)))
        ' A 40 wide side again cuts the arcs to 40, so the first starts at 10 + 40 - 20 = 30.
        Assert.Equal(New Point(30, 20), Point.Round(Shape.RoundedRectangle(New Rectangle(10, 20, 40, 100), 30).PathPoints(0)))

        Dim region As Region = Shape.RoundedRegion(New Size(40, 100), 30)
        ' (3, 3) falls outside the top-left arc, while (20, 1) at the top middle is inside.
        Assert.True(region.IsVisible(20, 1))
        Assert.False(region.IsVisible(3, 3))
        Assert.True(region.IsVisible(20, 50))
        ' The edges take the cut radius too, so none runs back past the arcs and out of the size.
        Assert.Equal(New Rectangle(0, 0, 40, 100), Rectangle.Round(Shape.RoundedRegion(New Size(40, 100), 50).GetBounds(Graphics.FromImage(New Bitmap(1, 1)))))
    End Sub

    <Fact>
    Public Sub ExcludedCorners_StaySquare()
        ' With the top corners excluded, the top stays square and only the bottom corners are cut
        ' off.
        Dim region As Region = Shape.RoundedRegion(rec.Size, 10, exclude_TopLeft:=True, exclude_TopRight:=True)
        Assert.True(region.IsVisible(0, 0))
        Assert.True(region.IsVisible(99, 0))
        Assert.False(region.IsVisible(0, 39))
        Assert.False(region.IsVisible(99, 39))

        Dim path As Drawing2D.GraphicsPath = Shape.RoundedRectangle(rec, 10, exclude_BottomRight:=True, exclude_BottomLeft:=True)
        ' Excluded corners are exact path points; the rounded top corners become arcs, so their
        ' corner points are absent.
        Assert.Contains(New PointF(110, 60), path.PathPoints)
        Assert.Contains(New PointF(10, 60), path.PathPoints)
        Assert.DoesNotContain(New PointF(10, 20), path.PathPoints)
        Assert.DoesNotContain(New PointF(110, 20), path.PathPoints)
    End Sub
End Class
