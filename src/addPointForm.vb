''' <summary>
''' Adds a point typed in game coordinates; it lands at the pixel that Form1.revTranslateCoords
''' gives. Shown modeless, so it stays open for the next point.
''' </summary>
Public Class addPointForm

    Private Sub addBtn_Click(sender As Object, e As EventArgs) Handles addBtn.Click
        Dim pointName As String = nameTb.Text.Trim.ToUpper
        If pointName = "" Or Not IsNumeric(xTb.Text) Or Not IsNumeric(yTb.Text) Or Not IsNumeric(zTb.Text) Then MsgBox("Podaj nazwę oraz liczby X, Y i Z") : Exit Sub
        If Form1.points.ContainsKey(pointName) Then MsgBox("Punkt " & pointName & " już istnieje") : Exit Sub
        Dim pbXY As Point = Form1.revTranslateCoords(xTb.Text, zTb.Text)
        Dim pe As New Form1.pointEntry With {.name = pointName, .gameX = xTb.Text, .gameY = yTb.Text, .gameZ = zTb.Text, .pbX = pbXY.X, .pbY = pbXY.Y}
        Form1.points.Add(pe.name, pe)
        Form1.filterListBoxes()
        Form1.pb.Invalidate()
    End Sub
End Class
