''' <summary>
''' Preview of a calibration shot at full size; Form1's [^^] buttons load it into PictureBox1.
''' </summary>
Public Class imgView

End Class
