''' <summary>
''' Preview of a whole calibration shot, scaled to the window; Form1's [^^] buttons load it into PictureBox1.
''' </summary>
Public Class imgView

End Class
