''' <summary>
''' Jobs 9 to 13, 15, 16 and 18 to 21: points and paths on the map, the lists, their files and the
''' checks. PLACE1 stands at pixel (110,190), game (520,320); PLACE2 at (140,150), game (580,400).
''' </summary>
Public Class MapTests
    ''' <summary>
    ''' Two points placed by clicks and linked in path mode (job 11).
    ''' </summary>
    Private Function TwoLinkedPoints() As pathMapper.Form1
        Dim f = MapReady()
        Click(f, 110, 190)
        Click(f, 140, 150)
        Link(f, 110, 190, 140, 150)
        Return f
    End Function

    Private Function Items(lb As ListBox) As String()
        ' The items are sorted, so assertions do not depend on the order in which the lists are
        ' filled.
        Return lb.Items.Cast(Of String).OrderBy(Function(s) s).ToArray
    End Function

    <Fact>
    Public Sub Button1SwitchesMode()
        Dim f = MapReady()
        Run(f, "Button1_Click")
        Assert.Equal("ŚCIEŻKI", f.Button1.Text)
        Run(f, "Button1_Click")
        Assert.Equal("PUNKTY", f.Button1.Text)
    End Sub

    <Fact>
    Public Sub ClicksPlaceAndSelectPoints()
        Dim f = MapReady()
        Click(f, 110, 190)
        Click(f, 140, 150)
        Dim pe As pathMapper.Form1.pointEntry = f.points("PLACE1")
        ' Clicks on empty spots name points PLACE1, PLACE2 in turn; game X and Z come from
        ' translateCoords, 500+2×10=520 and 300+2×10=320 for (110,190).
        Assert.Equal({520L, 320L}, {pe.gameX, pe.gameZ})
        Assert.Equal({"PLACE1", "PLACE2"}, Items(f.lb1))
        Assert.Equal({"PLACE1", "PLACE2"}, Items(f.lb3))
        ' A click two pixels from PLACE1 selects it, and a right click on an empty spot clears the
        ' selection.
        Click(f, 112, 188)
        Assert.Equal({"PLACE1"}, f.selectedPoint)
        Click(f, 300, 300, MouseButtons.Right)
        Assert.Empty(f.selectedPoint)
    End Sub

    <Fact>
    Public Sub ClickAfterDeleteTakesAFreeName()
        Dim f = MapReady()
        Click(f, 110, 190)
        Click(f, 140, 150)
        Click(f, 170, 150)
        f.lb1.SetSelected(0, True)
        Run(f, "UsuńToolStripMenuItem_Click")
        Click(f, 200, 150)
        ' With PLACE2 and PLACE3 left, the next click gets PLACE4: neither the freed PLACE1 nor a
        ' name already held is taken.
        Assert.Equal({"PLACE2", "PLACE3", "PLACE4"}, Items(f.lb1))
    End Sub

    <Fact>
    Public Sub PathModeClicksLinkPoints()
        Dim f = TwoLinkedPoints()
        Dim edge As pathMapper.Form1.edgeEntry = f.edges("PLACE1->PLACE2")
        Assert.Equal({"PLACE1", "PLACE2"}, {edge.start, edge.finish})
        Assert.Equal({"PLACE1->PLACE2"}, Items(f.lb2))
    End Sub

    <Fact>
    Public Sub ListSelectionsAreHighlighted()
        Dim f = TwoLinkedPoints()
        f.lb1.SetSelected(f.lb1.Items.IndexOf("PLACE2"), True)
        f.lb2.SetSelected(0, True)
        Dim bmp As Bitmap = Painted(f)
        ' (140,152) lies on PLACE2's mark, which is selected in lb1; (110,192) lies on PLACE1's
        ' mark, which is not; (125,170) is the midpoint of the selected edge from (110,190) to
        ' (140,150).
        Assert.Equal(Color.Cyan.ToArgb, bmp.GetPixel(140, 152).ToArgb)
        Assert.Equal(Color.BlueViolet.ToArgb, bmp.GetPixel(110, 192).ToArgb)
        Assert.Equal(Color.OrangeRed.ToArgb, bmp.GetPixel(125, 170).ToArgb)
    End Sub

    <Fact>
    Public Sub FilterKeepsMatchingNames()
        Dim f = TwoLinkedPoints()
        ' Lower-case "e2" still finds PLACE2 and PLACE1->PLACE2; "->P" then matches no point name,
        ' yet lb3 keeps both points because the filter leaves it alone.
        f.TextBox1.Text = "e2"
        Assert.Equal({"PLACE2"}, Items(f.lb1))
        Assert.Equal({"PLACE1->PLACE2"}, Items(f.lb2))
        f.TextBox1.Text = "->P"
        Assert.Empty(f.lb1.Items)
        Assert.Equal(2, f.lb3.Items.Count)
    End Sub

    <Fact>
    Public Sub DeletingAPointDeletesItsPaths()
        Dim f = TwoLinkedPoints()
        f.lb1.SetSelected(f.lb1.Items.IndexOf("PLACE1"), True)
        Run(f, "UsuńToolStripMenuItem_Click")
        Assert.Equal({"PLACE2"}, f.points.Keys.Cast(Of String))
        Assert.Empty(f.edges)
        Assert.Empty(f.lb2.Items)
        ' The deleted point no longer counts as selected in path mode.
        Run(f, "Button1_Click")
        Click(f, 140, 150)
        Assert.Empty(f.edges)
    End Sub

    <Fact>
    Public Sub DeletingAPathKeepsItsPoints()
        Dim f = TwoLinkedPoints()
        f.lb2.SetSelected(0, True)
        Run(f, "ToolStripMenuItem1_Click")
        Assert.Empty(f.edges)
        Assert.Empty(f.lb2.Items)
        Assert.Equal(2, f.points.Count)
    End Sub

    <Fact>
    Public Sub SaveWritesBothFilesNextToShot1()
        Dim f = TwoLinkedPoints()
        Run(f, "saveBtn_Click")
        Dim dir As String = Proj(f).img1DirPath
        Assert.Contains("PLACE2", File.ReadAllText(Path.Combine(dir, "map_points.xml")))
        ' Both files take the map name from shot 1 and sit in its folder; in XML text, the > of
        ' the edge name is escaped as &gt;.
        Assert.Contains("PLACE1-&gt;PLACE2", File.ReadAllText(Path.Combine(dir, "map_edges.xml")))
    End Sub

    <Fact>
    Public Sub LoadRebuildsWhatWasSaved()
        Dim f = TwoLinkedPoints()
        ' Nothing saved yet: a MsgBox, and the map stays.
        Run(f, "loadBtn_Click")
        Assert.Equal(1, MessageBoxes)
        Assert.Equal(2, f.points.Count)
        ' A name of digits only is read back as a name.
        Dim form = pathMapper.My.MyProject.Forms.renamePointForm
        form.renamePointtb1.Text = "PLACE2"
        ' Running okBtn directly, without showing the form, gives PLACE2 a name made only of
        ' digits.
        form.renamePointtb2.Text = "2"
        Run(form, "okBtn_Click")
        Run(f, "saveBtn_Click")
        ' PLACE3, placed after the save, must vanish when the load replaces the map.
        Click(f, 300, 300)
        Run(f, "loadBtn_Click")
        Assert.Equal({"2", "PLACE1"}, Items(f.lb1))
        Assert.Equal({"2", "PLACE1"}, Items(f.lb3))
        Assert.Equal({"PLACE1->2"}, Items(f.lb2))
        Dim pe As pathMapper.Form1.pointEntry = f.points("2")
        ' Pixel and game coordinates come back as saved: (140,150) maps to game 500+2×40=580 and
        ' 300+2×50=400.
        Assert.Equal({140L, 150L, 580L, 400L}, {pe.pbX, pe.pbY, pe.gameX, pe.gameZ})
    End Sub

    <Fact>
    Public Sub ExportWritesTheRouteGraph()
        Dim f = TwoLinkedPoints()
        Run(f, "expBtn_Click")
        Dim root As Xml.Linq.XElement = Xml.Linq.XElement.Load(Path.Combine(Proj(f).img1DirPath, "map.xml"))
        Dim vertex = root.Elements("vertex").Single(Function(v) v.Element("key").Value = "PLACE2")
        Assert.Equal({"580", "0", "400"}, {vertex.Element("x").Value, vertex.Element("y").Value, vertex.Element("z").Value})
        Dim edge = root.Element("edge")
        ' The distance is the straight length between the game coordinates: from (520,320) to
        ' (580,400), dx is 60 and dz is 80, so 100.
        Assert.Equal({"PLACE1", "PLACE2", "100"}, {edge.Element("firstKey").Value, edge.Element("secondKey").Value, edge.Element("distance").Value})
    End Sub

    <Fact>
    Public Sub ValidateReportsLonePointsAndLoops()
        Dim f = TwoLinkedPoints()
        Click(f, 300, 300)
        ' PLACE3 at (300,300) has no edge, and a loop edge is put straight into edges rather than
        ' made by clicks.
        f.edges.Add("PLACE1->PLACE1", New pathMapper.Form1.edgeEntry With {.start = "PLACE1", .finish = "PLACE1", .name = "PLACE1->PLACE1"})
        Dim output As New StringWriter
        Dim listener As New TextWriterTraceListener(output)
        ' validateBtn_Click reports through Trace, so a listener on a StringWriter captures its
        ' lines; it is removed afterwards so that later tests do not write into it.
        Trace.Listeners.Add(listener)
        Run(f, "validateBtn_Click")
        Trace.Listeners.Remove(listener)
        Assert.Equal("Vertext PLACE3 bez połączenia." & vbLf & "Edge PLACE1->PLACE1 ma to samo start i finish" & vbLf, output.ToString)
    End Sub
End Class
