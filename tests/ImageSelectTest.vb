''' <summary>ctlImgSelect's point adding, which its mouse handling and the editor call.</summary>
Public Class ImageSelectTest

    <Fact>
    Public Sub AddPointAddsOnAnEdgeOfTheEditedPolygonOnly()
        Dim ctl As New ctlImgSelect With {.Size = New Size(200, 100)}
        ctl.SelectPoints = New List(Of clsPointItem) From {New clsPointItem(0, True, New List(Of Point) From {New Point(10, 10), New Point(60, 10), New Point(60, 40), New Point(10, 40)}, "", Color.Black, Nothing)}
        ctl.SelectMode = ctlImgSelect.SelectModeType.Polygon

        ' (61, 25) lies on the right edge, from (60, 10) to (60, 40), so it is inserted between
        ' them, at index 2.
        Assert.True(ctl.AddPoint(61, 25))
        Assert.Equal(New Point() {New Point(10, 10), New Point(60, 10), New Point(61, 25), New Point(60, 40), New Point(10, 40)}, ctl.SelectPoints(0).Points.ToArray())
        ' (9, 20) lies on the closing edge from (10, 40) back to (10, 10), so it goes at the end,
        ' index 5.
        Assert.True(ctl.AddPoint(9, 20))
        Assert.Equal(New Point(9, 20), ctl.SelectPoints(0).Points(5))

        ' A point inside the polygon and one far outside touch no edge and add nothing.
        Assert.False(ctl.AddPoint(35, 25))
        Assert.False(ctl.AddPoint(150, 80))
        Assert.Equal(6, ctl.SelectPoints(0).Points.Count)

        ' A rectangle keeps its four corners.
        ctl.SelectMode = ctlImgSelect.SelectModeType.Rectangle
        ' Even a point on the top edge is refused in rectangle mode.
        Assert.False(ctl.AddPoint(35, 10))
    End Sub

End Class
