Imports pathMapper.My

''' <summary>
''' Jobs 14 and 17: renamePointForm and addPointForm, as Form1 opens them.
''' </summary>
Public Class FormsTests
    <Fact>
    Public Sub RenameCarriesTheNewNameEverywhere()
        Dim f = MapReady()
        Click(f, 110, 190)
        Click(f, 140, 150)
        Click(f, 170, 150)
        Link(f, 110, 190, 140, 150)
        Link(f, 140, 150, 170, 150)
        f.lb1.SetSelected(f.lb1.Items.IndexOf("PLACE2"), True)
        MyProject.Forms.renamePointForm.renamePointtb2.Text = "brama"
        ' Selecting PLACE2 in lb1 tells the menu item which point to rename; the new name is typed
        ' before the call because Run answers the form's modal window with its accept button.
        Run(f, "ZmieńNazwęToolStripMenuItem_Click")
        Dim pe As pathMapper.Form1.pointEntry = f.points("BRAMA")
        Assert.Equal("BRAMA", pe.name)
        Assert.False(f.points.ContainsKey("PLACE2"))
        Dim edges = f.edges.Cast(Of DictionaryEntry).Select(Function(d) CType(d.Value, pathMapper.Form1.edgeEntry))
        ' okBtn upper-cases "brama"; each edge touching PLACE2 gets a new start or finish and a
        ' name rebuilt as start->finish, so PLACE1->PLACE2 becomes PLACE1->BRAMA.
        Assert.Equal({"BRAMA->PLACE3 BRAMA PLACE3", "PLACE1->BRAMA PLACE1 BRAMA"}, edges.Select(Function(e) e.name & " " & e.start & " " & e.finish).OrderBy(Function(s) s))
        Assert.True(f.edges.ContainsKey("PLACE1->BRAMA"))
        Assert.Contains("BRAMA", f.lb1.Items.Cast(Of String))
        Assert.Contains("PLACE1->BRAMA", f.lb2.Items.Cast(Of String))
        Run(f, "expBtn_Click")
        ' The export to map.xml in shot 1's folder must carry the new key in the edge.
        Assert.Contains("<secondKey>BRAMA</secondKey>", File.ReadAllText(Path.Combine(Proj(f).img1DirPath, "map.xml")))
    End Sub

    <Fact>
    Public Sub RenameRefusesEmptyOrTakenNames()
        Dim f = MapReady()
        Click(f, 110, 190)
        Click(f, 140, 150)
        Dim form = MyProject.Forms.renamePointForm
        form.renamePointtb1.Text = "PLACE1"
        ' " " trims to an empty name and "place2" upper-cases to the existing PLACE2; each is
        ' refused with one box before PLACE1 is touched.
        For Each newName As String In {" ", "place2"}
            form.renamePointtb2.Text = newName
            Run(form, "okBtn_Click")
            Assert.Equal(1, MessageBoxes)
        Next
        Assert.Equal("PLACE1", CType(f.points("PLACE1"), pathMapper.Form1.pointEntry).name)
    End Sub

    <Fact>
    Public Sub AddPointLandsWhereAClickWould()
        Dim f = MapReady()
        Run(f, "addPointBtn_Click")
        Dim form = MyProject.Forms.addPointForm
        form.nameTb.Text = "brama"
        form.xTb.Text = "520"
        form.yTb.Text = "64"
        form.zTb.Text = "320"
        Run(form, "addBtn_Click")
        Dim pe As pathMapper.Form1.pointEntry = f.points("BRAMA")
        ' Game X 520 and Z 320 map back to pixel (110,190), the inverse of translateCoords in
        ' MapReady's scale; game Y is kept as typed.
        Assert.Equal({110L, 190L, 64L}, {pe.pbX, pe.pbY, pe.gameY})
        Assert.Contains("BRAMA", f.lb1.Items.Cast(Of String))
        ' The form is modeless, so Run's timer, which only answers modal windows, leaves it open.
        Assert.True(form.Visible)
        form.Close()
    End Sub

    <Fact>
    Public Sub AddPointRefusesEmptyFieldsAndTakenNames()
        Dim f = MapReady()
        Click(f, 110, 190)
        Dim form = MyProject.Forms.addPointForm
        form.yTb.Text = "0"
        form.zTb.Text = "320"
        ' An empty X fails IsNumeric, and "place1" upper-cases to the point the click made;
        ' neither case adds a point.
        For Each field As String() In {New String() {"brama", ""}, New String() {"place1", "520"}}
            form.nameTb.Text = field(0)
            form.xTb.Text = field(1)
            Run(form, "addBtn_Click")
            Assert.Equal(1, MessageBoxes)
        Next
        Assert.Equal(1, f.points.Count)
    End Sub
End Class
