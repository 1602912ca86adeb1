''' <summary>
''' Renames the point named in renamePointtb1 everywhere Form1 keys it: points, the edges that
''' start or finish at it, and the selection.
''' </summary>
Public Class renamePointForm

    Private Sub okBtn_Click(sender As Object, e As EventArgs) Handles okBtn.Click
        Dim oldName As String = renamePointtb1.Text
        Dim newName As String = renamePointtb2.Text.Trim.ToUpper
        If newName = "" Then MsgBox("Podaj nową nazwę") : Exit Sub
        If Form1.points.ContainsKey(newName) Then MsgBox("Punkt " & newName & " już istnieje") : Exit Sub
        Dim pe As Form1.pointEntry = Form1.points(oldName)
        Form1.points.Remove(oldName)
        pe.name = newName
        Form1.points.Add(newName, pe)
        ' Edges are re-keyed on a copy of the values, as the table changes under the loop.
        For Each edgeEntry As Form1.edgeEntry In New ArrayList(Form1.edges.Values)
            If edgeEntry.start = oldName Or edgeEntry.finish = oldName Then
                Form1.edges.Remove(edgeEntry.name)
                If edgeEntry.start = oldName Then edgeEntry.start = newName
                If edgeEntry.finish = oldName Then edgeEntry.finish = newName
                edgeEntry.name = edgeEntry.start & "->" & edgeEntry.finish
                Form1.edges.Add(edgeEntry.name, edgeEntry)
            End If
        Next
        If Form1.selectedPoint.Remove(oldName) Then Form1.selectedPoint.Add(newName)
        Form1.filterListBoxes()
        Form1.pb.Invalidate()
        Me.Close()
    End Sub
End Class
