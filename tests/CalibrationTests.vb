Imports pathMapper.My

''' <summary>
''' Jobs 1 to 8: start, the calibration shots, the project file, Gotowe and the status bar.
''' </summary>
Public Class CalibrationTests
    ''' <summary>
    ''' OnCreateMainForm and MainForm are non-public on the application object, so they are reached
    ''' by reflection; the form they create must be the same default instance that the other forms
    ''' reach as Form1.
    ''' </summary>
    <Fact>
    Public Sub StartMakesForm1TheMainForm()
        Dim app As Object = MyProject.Application
        app.GetType.GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Dim main As pathMapper.Form1 = app.GetType.GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app)
        Assert.Same(MyProject.Forms.Form1, main)
        Assert.Equal({"TabPage1", "TabPage2"}, main.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
    End Sub

    <Fact>
    Public Sub PickShotsParsesTheirNames()
        Dim f = NewForm1()
        Dim dir As String = NewDir()
        ' A shot's file name splits on underscores into map name, GX, GY, GZ, PX and PY; the
        ' folder from NewDir also holds an underscore, which must not disturb the split.
        Pick(f, "imgBtn1_Click", Shot(dir, "map_900_64_-100_300_400.bmp"))
        Assert.Equal("map | GX=900 | GY=64 | GZ=-100", f.img1Coords.Text)
        Assert.Equal("PX=300 | PY=400", f.img1Coords2.Text)
        Assert.Equal(dir, Proj(f).img1DirPath)
        Pick(f, "imgBtn2_Click", Shot(dir, "map_500_0_300_100_200.bmp"))
        Assert.Equal("map | GX=500 | GY=0 | GZ=300", f.img2Coords.Text)
        Assert.Equal("PX=100 | PY=200", f.img2Coords2.Text)
    End Sub

    <Fact>
    Public Sub PickShotRefusesBadNames()
        Dim f = NewForm1()
        Dim dir As String = NewDir()
        For Each badName As String In {"map_900_64.bmp", "Zrzut_ekranu_z_2026_12_16.bmp"}
            ' The first name has too few parts, and the second has words where numbers belong; Run
            ' resets MessageBoxes, so each refusal shows exactly one box and leaves the project
            ' unnamed.
            Pick(f, "imgBtn1_Click", Shot(dir, badName))
            Assert.Equal(1, MessageBoxes)
            Assert.Null(Proj(f).name)
        Next
        Pick(f, "imgBtn1_Click", Shot(dir, "map_900_64_-100_300_400.bmp"))
        ' A shot 2 from a map with a different name than shot 1 is refused, and img2File stays
        ' unset.
        Pick(f, "imgBtn2_Click", Shot(dir, "other_500_0_300_100_200.bmp"))
        Assert.Equal(1, MessageBoxes)
        Assert.Null(Proj(f).img2File)
    End Sub

    <Fact>
    Public Sub PreviewShowsTheShot()
        Dim f = NewForm1()
        Pick(f, "imgBtn1_Click", Shot(NewDir(), "map_900_64_-100_300_400.bmp"))
        Run(f, "img1ViewBtn_Click")
        Dim view = MyProject.Forms.imgView
        ' The shot loads in the background; the PictureBox shows its InitialImage meanwhile.
        For i As Integer = 1 To 100
            If view.PictureBox1.Image IsNot view.PictureBox1.InitialImage Then Exit For
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next
        Assert.True(view.Visible)
        ' Shot writes 400 by 400 bitmaps, so a width of 400 shows that the shot itself has
        ' replaced the initial image.
        Assert.Equal(400, view.PictureBox1.Image.Width)
        view.Close()
    End Sub

    <Fact>
    Public Sub SavedProjectLoadsAgain()
        Dim f = MapReady()
        Dim file As String = Path.Combine(NewDir(), "map.proj")
        f.SaveFileDialog1.FileName = file
        Run(f, "saveProjectBtn_Click")
        Assert.Contains("<img2GZ>300</img2GZ>", IO.File.ReadAllText(file))
        Dim g = NewForm1()
        Pick(g, "loadProjectBtn_Click", file)
        ' A fresh Form1 rebuilds the labels of both shots from the project file alone.
        Assert.Equal("map | GX=900 | GY=0 | GZ=-100", g.img1Coords.Text)
        Assert.Equal("PX=100 | PY=200", g.img2Coords2.Text)
    End Sub

    <Fact>
    Public Sub ReadyShowsShot2AndComputesTheScale()
        Dim f = MapReady()
        Assert.Equal(Proj(f).img2FilePath, f.pb.ImageLocation)
        Assert.Same(f.TabPage2, f.TabControl1.SelectedTab)
        ' translateCoords gives game X and Z for a pixel. X rises 2 per pixel from shot 2's pixel
        ' 100 (game 500), so 110 gives 520. Z falls 2 per pixel of Y from pixel 200 (game 300), so
        ' 190 gives 300+20=320.
        Assert.Equal(New Point(520, 320), f.translateCoords(110, 190))
    End Sub

    <Fact>
    Public Sub ReadyRefusesMissingOrSameShots()
        Dim f = NewForm1()
        Run(f, "readyBtn_Click")
        Assert.Equal(1, MessageBoxes)
        Dim file As String = Shot(NewDir(), "map_900_64_-100_300_400.bmp")
        Pick(f, "imgBtn1_Click", file)
        Pick(f, "imgBtn2_Click", file)
        ' Using the same file for both shots is refused just like missing shots, with one box, and
        ' the map tab is not opened.
        Run(f, "readyBtn_Click")
        Assert.Equal(1, MessageBoxes)
        Assert.Same(f.TabPage1, f.TabControl1.SelectedTab)
    End Sub

    <Fact>
    Public Sub MouseMoveShowsGameCoordinatesAndPoint()
        Dim f = MapReady()
        Click(f, 110, 190)
        Run(f, "pb_MouseMove", New MouseEventArgs(MouseButtons.None, 0, 112, 188, 0))
        Assert.StartsWith("PLACE1 | {X=112,Y=188}", f.TS1.Text)
        ' (112,188) is two pixels from PLACE1, so its name leads the status text; the game
        ' coordinates follow the same scale, 500+2×12=524 and 300+2×12=324.
        Assert.Contains("GX=524 GZ=324", f.TS1.Text)
    End Sub
End Class
