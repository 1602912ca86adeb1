''' <summary>
''' Job 22: the shortest route between two points selected in lb3, on the exported graph.
''' </summary>
Public Class RouteTests
    ''' <summary>
    ''' Selects a and b in lb3 and returns the route from a to b.
    ''' </summary>
    Private Function Route(f As pathMapper.Form1, a As String, b As String) As String
        f.lb3.ClearSelected()
        f.lb3.SetSelected(f.lb3.Items.IndexOf(a), True)
        f.lb3.SetSelected(f.lb3.Items.IndexOf(b), True)
        Dim path As IEnumerable(Of String) = f.selectedPath
        If path.FirstOrDefault <> a Then path = path.Reverse
        Return String.Join(" ", path)
    End Function

    <Fact>
    Public Sub SelectingTwoPointsDrawsTheShortestRoute()
        Dim f = MapReady()
        For Each xy As Point In {New Point(100, 100), New Point(150, 110), New Point(200, 100), New Point(150, 300), New Point(300, 300)}
            Click(f, xy.X, xy.Y)
        Next
        Link(f, 100, 100, 150, 110)
        Link(f, 150, 110, 200, 100)
        Link(f, 100, 100, 150, 300)
        Link(f, 150, 300, 200, 100)
        Run(f, "saveBtn_Click")
        Run(f, "expBtn_Click")
        Run(f, "loadBtn_Click")
        Assert.Equal("PLACE1 PLACE2 PLACE3", Route(f, "PLACE1", "PLACE3"))
        Assert.Equal(Color.DarkRed.ToArgb, Painted(f).GetPixel(125, 105).ToArgb)
        Assert.Equal("", Route(f, "PLACE1", "PLACE5"))
        ' A point placed after the export leaves the last route; one deleted since is not drawn.
        Click(f, 300, 100)
        Assert.Equal("", Route(f, "PLACE1", "PLACE6"))
        f.lb1.SetSelected(f.lb1.Items.IndexOf("PLACE2"), True)
        Run(f, "UsuńToolStripMenuItem_Click")
        Assert.Equal("PLACE1 PLACE2 PLACE3", Route(f, "PLACE1", "PLACE3"))
        Assert.NotEqual(Color.DarkRed.ToArgb, Painted(f).GetPixel(125, 105).ToArgb)
        Link(f, 100, 100, 200, 100)
        Run(f, "expBtn_Click")
        Assert.Equal("PLACE1 PLACE3", Route(f, "PLACE1", "PLACE3"))
    End Sub
End Class
