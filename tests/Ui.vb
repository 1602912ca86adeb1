Imports pathMapper.My

' The forms share one X display and My.Forms' default instances: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 as a user would: runs its private handlers and answers the modal windows they
''' open (file dialogs whose FileName the test set beforehand, message boxes) with their default
''' button.
''' </summary>
Module Ui
    ''' <summary>
    ''' Message boxes shown during the last Run.
    ''' </summary>
    Public MessageBoxes As Integer

    ''' <summary>
    ''' A new default instance of Form1, the one that the other forms reach as Form1.
    ''' </summary>
    Function NewForm1() As pathMapper.Form1
        MyProject.Forms.Form1 = Nothing
        Return MyProject.Forms.Form1
    End Function

    Sub Run(target As Object, handler As String, Optional e As EventArgs = Nothing)
        MessageBoxes = 0
        Using answer As New Timer With {.Interval = 200}
            AddHandler answer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList.Where(Function(o) o.Modal)
                                            If f.GetType.Name = "MessageBoxForm" Then MessageBoxes += 1
                                            CType(f.AcceptButton, Button).PerformClick()
                                        Next
                                    End Sub
            answer.Start()
            target.GetType.GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {target, If(e, EventArgs.Empty)})
        End Using
    End Sub

    Sub Pick(f As pathMapper.Form1, handler As String, file As String)
        f.OpenFileDialog1.FileName = file
        Run(f, handler)
    End Sub

    Sub Click(f As pathMapper.Form1, x As Integer, y As Integer, Optional button As MouseButtons = MouseButtons.Left)
        Run(f, "pb_MouseClick", New MouseEventArgs(button, 1, x, y, 0))
    End Sub

    ''' <summary>
    ''' Links the point at (x1,y1) to the one at (x2,y2) in path mode, and goes back to point mode.
    ''' </summary>
    Sub Link(f As pathMapper.Form1, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
        Click(f, 0, 0, MouseButtons.Right)
        Click(f, x1, y1)
        Run(f, "Button1_Click")
        Click(f, x2, y2)
        Run(f, "Button1_Click")
    End Sub

    Function Proj(f As pathMapper.Form1) As pathMapper.Form1.Project
        Return GetType(pathMapper.Form1).GetField("proj", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>
    ''' A new folder whose name holds "_", as a user's may.
    ''' </summary>
    Function NewDir() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString, "my_maps")).FullName
    End Function

    Function Shot(dir As String, fileName As String) As String
        Dim file As String = Path.Combine(dir, fileName)
        Using bmp As New Bitmap(400, 400)
            bmp.Save(file, Imaging.ImageFormat.Bmp)
        End Using
        Return file
    End Function

    ''' <summary>
    ''' Both shots picked and Gotowe pressed. Shot 2 stands at pixel (100,200), game (500,300);
    ''' shot 1 at pixel (300,400), game (900,-100): 2 game units per pixel on each axis.
    ''' </summary>
    Function MapReady() As pathMapper.Form1
        Dim f = NewForm1()
        Dim dir As String = NewDir()
        Pick(f, "imgBtn1_Click", Shot(dir, "map_900_0_-100_300_400.bmp"))
        Pick(f, "imgBtn2_Click", Shot(dir, "map_500_0_300_100_200.bmp"))
        Run(f, "readyBtn_Click")
        Return f
    End Function

    ''' <summary>
    ''' What pb_Paint draws, on a white bitmap.
    ''' </summary>
    Function Painted(f As pathMapper.Form1) As Bitmap
        Dim bmp As New Bitmap(400, 400)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            Run(f, "pb_Paint", New PaintEventArgs(g, New Rectangle(0, 0, 400, 400)))
        End Using
        Return bmp
    End Function
End Module
