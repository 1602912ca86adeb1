' Edits a route graph over a map image calibrated from two screenshots whose file names carry a
' game position and a pixel position. imgBtn1_Click and imgBtn2_Click parse those names into proj,
' and readyBtn_Click turns the two pairs into game-units-per-pixel factors. translateCoords and
' pb_MouseMove use those factors to map a spot on pb to game X/Z. Clicks add points and chain
' directed edges into the points and edges tables, which pb_Paint draws and the list boxes mirror.
' Save and load round-trip both tables through name/parameter/value XML rows, and export writes a
' vertex/edge file with distances; choosing two points in lb3 loads that file as a Graph and draws
' the computed route.
Imports Djisktra
Imports Djisktra.Dijkstra
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports System.Xml


Public Class Form1
    ''' <summary>
    ''' Side in pixels of the square drawn for each point. pb_Paint and checkIfRect both centre it
    ''' on the point, so the drawn square is also the click target.
    ''' </summary>
    Const rectWidth As Long = 10
    ''' <summary>
    ''' 0 means clicks place and select points, and 1 means clicks draw edges. Button1_Click toggles
    ''' it and readyBtn_Click resets it to 0.
    ''' </summary>
    Dim mode As Long
    ''' <summary>
    ''' Point key to pointEntry; the key is the text shown in lb1 and lb3.
    ''' </summary>
    Public points As New Hashtable
    ''' <summary>
    ''' Edge key "start-&gt;finish" to edgeEntry, so A-&gt;B and B-&gt;A are separate edges.
    ''' </summary>
    Public edges As New Hashtable
    ''' <summary>
    ''' Keys of highlighted points. In path mode an edge is made only while this holds exactly one
    ''' key, which becomes the edge's start.
    ''' </summary>
    Public selectedPoint As New List(Of String)
    Public selectedEdge As New List(Of String)
    ''' <summary>
    ''' Point keys of the last computed route, in travel order; pb_Paint joins each neighbouring
    ''' pair.
    ''' </summary>
    Public selectedPath As New List(Of String)
    Dim proj As New Project
    Dim tt As New ToolTip()
    ''' <summary>
    ''' Game X and Z computed by the latest translateCoords call or mouse move. They are shared, so
    ''' each call overwrites them.
    ''' </summary>
    Dim gx As Double = 0
    Dim gz As Double = 0
    ''' <summary>
    ''' Game units per image pixel along X and Z, set by readyBtn_Click. Until then they are 1, so
    ''' pixel offsets are taken one to one.
    ''' </summary>
    Dim gwspX As Double = 1
    Dim gwspZ As Double = 1
    ''' <summary>
    ''' File name -&gt; loaded Graph. Each file is read once per export.
    ''' </summary>
    Public loadedGraphPaths As New Hashtable
    ''' <summary>
    ''' Cache key of the graph used for the last route, set by lb3_SelectedIndexChanged.
    ''' </summary>
    Public currentGraphPath As String
    Public curScriptPath As String = ""
    ''' <summary>
    ''' The two calibration shots. Each has its file name, full path and folder, plus the game
    ''' position GX/GY/GZ and pixel position PX/PY parsed from the name. XmlSerializer stores these
    ''' public properties as a .proj file.
    ''' </summary>
    Public Class Project
        Public Property name As String
        Public Property img1File As String
        Public Property img1FilePath As String
        ''' <summary>
        ''' Folder of the first shot; saving, loading and exporting all read and write their files
        ''' here.
        ''' </summary>
        Public Property img1DirPath As String
        Public Property img1GX As Double
        Public Property img1GY As Double
        Public Property img1GZ As Double
        Public Property img1PX As Double
        Public Property img1PY As Double

        ''' <summary>
        ''' The second shot is the image shown in pb, and its pair is the origin from which
        ''' translateCoords offsets every click.
        ''' </summary>
        Public Property img2File As String
        Public Property img2FilePath As String
        Public Property img2DirPath As String
        Public Property img2GX As Double
        Public Property img2GY As Double
        Public Property img2GZ As Double
        Public Property img2PX As Double
        Public Property img2PY As Double
    End Class
    ''' <summary>
    ''' A placed point: pbX/pbY is its pixel position on pb and gameX/gameZ its game position.
    ''' Clicks always store gameY as 0.
    ''' </summary>
    Public Class pointEntry
        Public Property gameX As Long
        Public Property gameY As Long
        Public Property gameZ As Long
        Public Property pbX As Long
        Public Property pbY As Long
        Public Property name As String
    End Class
    ''' <summary>
    ''' A directed edge whose start and finish hold point keys.
    ''' </summary>
    Public Class edgeEntry
        Public Property start As String
        Public Property finish As String
        Public Property name As String
    End Class

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Returns the distance |n1 - n2| by cases on the signs. For same sign, both negative, -10 and
    ''' -3 give 10 - 3 = 7. For same sign, non-negative, the result is max minus min. For different
    ''' signs, 5 and -3 give 5 + 3 = 8. Math.Sign(0) is 0, so 0 paired with -5 counts as different
    ''' signs and gives 0 + 5 = 5.
    ''' </summary>
    Private Function getRange(n1 As Long, n2 As Long) As Double
        Dim range As Double = 0
        If Math.Sign(n1) = Math.Sign(n2) Then 'to samo
            If n1 < 0 Then
                range = Math.Abs(Math.Min(n1, n2)) - Math.Abs(Math.Max(n1, n2))
            Else
                range = Math.Max(n1, n2) - Math.Min(n1, n2)
            End If
        Else 'różne
            range = Math.Max(n1, n2) + Math.Abs(Math.Min(n1, n2))
        End If
        Return range
    End Function
    ''' <summary>
    ''' Maps a pixel on pb to game X/Z: img2's game position plus the pixel offset from img2's pixel
    ''' position, scaled by gwspX/gwspZ, with the Z offset negated. Example: with img2 at pixel
    ''' (512, 384) and game (100, -200) and factors of 0.5, pixel (612, 284) gives X = 100 + 100*0.5
    ''' = 150 and Z = -200 + 100*0.5 = -150. The result is also stored in gx and gz.
    ''' </summary>
    Public Function translateCoords(ByVal pbX As Long, ByVal pbY As Long) As Point
        Dim img2PXY As New Point(proj.img2PX, proj.img2PY)
        Dim img2GXZ As New Point(proj.img2GX, proj.img2GZ)

        'from TOPLEFT image 2 to BOTTOMRIGHT mouse
        Dim rx As Double = getRange(pbX, img2PXY.X) * gwspX
        Dim rz As Double = getRange(pbY, img2PXY.Y) * gwspZ

        'WSP image
        Dim wspX As Double = img2GXZ.X / img2PXY.X
        Dim wspY As Double = img2GXZ.Y / img2PXY.Y
        'Musi tu być rzutowane, bo mnoży RX (wyliczone) razy WSP, by chyba uprościć pozniej porównania < > ale trzeba by sie zastanowić co jest co powstaje wiele zmiennych do przemyślenia

        Dim xDir As Integer = Math.Sign(pbX - img2PXY.X)
        Dim yDir As Integer = Math.Sign(pbY - img2PXY.Y)
        ' Image Y grows downward while game Z grows upward, so a pixel above img2 gives a positive
        ' Z offset.
        yDir *= -1
        rx *= xDir
        rz *= yDir

        gx = img2PXY.X * wspX + rx
        gz = img2PXY.Y * wspY + rz

        Return New Point(gx, gz)
    End Function
    ''' <summary>
    ''' Inverts translateCoords: pixel X = img2PX + (gX - img2GX) / gwspX, and, as image Y is
    ''' flipped to game Z, pixel Y = img2PY - (gZ - img2GZ) / gwspZ.
    ''' </summary>
    Public Function revTranslateCoords(ByVal gX As Long, ByVal gZ As Long) As Point
        Dim img2PXY As New Point(proj.img2PX, proj.img2PY)
        Dim img2GXZ As New Point(proj.img2GX, proj.img2GZ)
        Dim wspX As Double = img2GXZ.X / img2PXY.X
        Dim wspY As Double = img2GXZ.Y / img2PXY.Y
        Dim rx As Double = gX - (img2PXY.X * wspX)
        Dim rz As Double = gZ - (img2PXY.Y * wspY)
        Dim arx As Double = rx / gwspX
        Dim arz As Double = rz / gwspZ
        Dim revPB As New Point
        revPB.X = proj.img2PX + arx
        revPB.Y = proj.img2PY - arz
        Return revPB

    End Function

    ''' <summary>
    ''' Repeats the translateCoords math for the cursor, keeping the signed offsets rx/rz and the
    ''' factors so the status strip can show every step. In points mode it prefixes the name of the
    ''' point under the cursor.
    ''' </summary>
    Private Sub pb_MouseMove(sender As Object, e As MouseEventArgs) Handles pb.MouseMove
        Dim img2PXY As New Point(proj.img2PX, proj.img2PY)
        Dim img2GXZ As New Point(proj.img2GX, proj.img2GZ)

        'from TOPLEFT image 2 to BOTTOMRIGHT mouse
        Dim rx As Double = getRange(e.X, img2PXY.X) * gwspX
        Dim rz As Double = getRange(e.Y, img2PXY.Y) * gwspZ

        'WSP image
        Dim wspX As Double = img2GXZ.X / img2PXY.X
        Dim wspY As Double = img2GXZ.Y / img2PXY.Y
        'Musi tu być rzutowane, bo mnoży RX (wyliczone) razy WSP, by chyba uprościć pozniej porównania < > ale trzeba by sie zastanowić co jest co powstaje wiele zmiennych do przemyślenia

        Dim xDir As Integer = Math.Sign(e.X - img2PXY.X)
        Dim yDir As Integer = Math.Sign(e.Y - img2PXY.Y)
        yDir *= -1
        rx *= xDir
        rz *= yDir

        gx = img2PXY.X * wspX + rx
        gz = img2PXY.Y * wspY + rz
        Dim mouseXY As New Point(e.X, e.Y)
        Dim preText As String = ""
        If mode = 0 Then
            Dim pointEntry As pointEntry = checkIfRect(mouseXY)
            If pointEntry IsNot Nothing Then
                preText = pointEntry.name & " | "
            Else
            End If
        End If
        TS1.Text = preText & mouseXY.ToString & " | RX=" & rx.ToString & " RY=" & rz.ToString & " | GX=" & gx.ToString & " GZ=" & gz.ToString & " | WSPX=" & wspX.ToString & " WSPY=" & wspY.ToString & " | GWSPX=" & gwspX.ToString & " GWSPZ=" & gwspZ.ToString

    End Sub
    ''' <summary>
    ''' Resizes the form to the loaded picture, adding the status strip height so the strip does not
    ''' cover the image.
    ''' </summary>
    Private Sub pb_LoadCompleted(sender As Object, e As AsyncCompletedEventArgs)
        Debug.WriteLine("PIC LOADED")
        Me.Width = pb.Width
        Me.Height = pb.Height + SS.Height
    End Sub
    Private Sub pb_SizeChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub SS_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles SS.ItemClicked

    End Sub

    ''' <summary>
    ''' The caption names the mode just entered: ŚCIEŻKI for edges (mode 1) and PUNKTY for points
    ''' (mode 0).
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If mode = 0 Then
            mode = 1
            Button1.Text = "ŚCIEŻKI"
        Else
            mode = 0
            Button1.Text = "PUNKTY"
        End If

    End Sub
    ''' <summary>
    ''' In points mode, a left click places a new point on an empty spot or adds the clicked point
    ''' to the selection. In path mode it adds an edge from the one selected point to the clicked
    ''' one and then selects only the clicked point, so successive clicks chain A-&gt;B-&gt;C. A
    ''' right click clears the point and edge selections.
    ''' </summary>
    Private Sub pb_MouseClick(sender As Object, e As MouseEventArgs) Handles pb.MouseClick
        Dim mouseXY As New Point(e.X, e.Y)
        Dim pointEntry As pointEntry = checkIfRect(mouseXY)
        If e.Button = MouseButtons.Left Then
            If mode = 0 Then 'mode points
                If pointEntry Is Nothing Then 'mamy pusto
                    Dim gameXZ As Point = translateCoords(mouseXY.X, mouseXY.Y)
                    ' The name is the first free number from count+1 on, as a deleted point other
                    ' than the last leaves count+1 taken.
                    Dim c As Long = points.Count + 1
                    While points.ContainsKey("PLACE" & c)
                        c += 1
                    End While
                    ' The game position is fixed at placement from the current calibration;
                    ' saveBtn_Click later recomputes it from pbX/pbY.
                    Dim pe As New pointEntry With {.name = "PLACE" & c, .gameX = gameXZ.X, .gameY = 0, .gameZ = gameXZ.Y, .pbX = e.X, .pbY = e.Y}
                    points.Add(pe.name, pe)
                    lb1.Items.Add(pe.name)
                    lb3.Items.Add(pe.name)
                    ' Placing a point clears the selection, so a fresh point never silently
                    ' becomes the start of an edge.
                    selectedPoint.Clear()
                Else 'mamy tam punkt
                    If selectedPoint.Contains(pointEntry.name) = False Then 'dodajemy pod mouse only jesli nie jest selected
                        selectedPoint.Add(pointEntry.name)
                    End If

                End If
            Else ' mode path
                If pointEntry IsNot Nothing Then
                    ' Needs exactly one selected point other than the clicked one. No self-loop is
                    ' made, and a click with zero or several points selected does nothing.
                    If selectedPoint.Count = 1 And selectedPoint.Contains(pointEntry.name) = False Then
                        Dim edge As New edgeEntry With {.start = selectedPoint(0), .finish = pointEntry.name, .name = selectedPoint(0) & "->" & pointEntry.name}
                        ' An edge that already exists in this direction is ignored and the
                        ' selection stays, so a repeated click does not advance the chain.
                        If edges.ContainsKey(edge.name) = False Then
                            edges.Add(edge.name, edge)
                            lb2.Items.Add(edge.name)
                            selectedPoint.Clear()
                            selectedPoint.Add(pointEntry.name)
                        End If
                    End If
                End If
            End If
        End If
        If e.Button = MouseButtons.Right Then 'RMB
            selectedPoint.Clear()
            selectedEdge.Clear()
        End If
        pb.Invalidate()
    End Sub
    ''' <summary>
    ''' Draws point squares first, then edges as thin lines over them, then the route as a 5-pixel
    ''' line on top. Selected points are cyan and selected edges orange-red.
    ''' </summary>
    Private Sub pb_Paint(sender As Object, e As PaintEventArgs) Handles pb.Paint
        'points
        Dim hr As Long = rectWidth / 2
        Dim placeRect As New Rectangle
        For Each p As DictionaryEntry In points
            Dim placeEntry As pointEntry = p.Value
            placeRect = New Rectangle(placeEntry.pbX - hr, placeEntry.pbY - hr, rectWidth, rectWidth)
            If selectedPoint.Contains(placeEntry.name) Then
                e.Graphics.FillRectangle(Brushes.Cyan, placeRect)
            Else
                e.Graphics.FillRectangle(Brushes.BlueViolet, placeRect)
            End If


        Next

        'edges
        For Each edge As DictionaryEntry In edges
            Dim edgeEntry As edgeEntry = edge.Value
            Dim startXYZ As pointEntry = points.Item(edgeEntry.start)
            Dim finishXYZ As pointEntry = points.Item(edgeEntry.finish)

            If selectedEdge.Contains(edgeEntry.name) Then
                e.Graphics.DrawLine(Pens.OrangeRed, New Point(startXYZ.pbX, startXYZ.pbY), New Point(finishXYZ.pbX, finishXYZ.pbY))
            Else
                e.Graphics.DrawLine(Pens.MistyRose, New Point(startXYZ.pbX, startXYZ.pbY), New Point(finishXYZ.pbX, finishXYZ.pbY))
            End If

        Next
        ' The route is drawn only while lb3 keeps exactly two points selected; n keys in
        ' selectedPath give n - 1 segments.
        If lb3.SelectedItems.Count = 2 Then
            For pathStep As Integer = 0 To selectedPath.Count - 2
                Dim start As pointEntry = points(selectedPath(pathStep))
                Dim finish As pointEntry = points(selectedPath(pathStep + 1))
                ' A step to a point deleted or renamed since the export is not drawn.
                If start Is Nothing Or finish Is Nothing Then Continue For
                Dim edgePen As New Pen(Color.DarkRed)
                edgePen.Width = 5
                e.Graphics.DrawLine(edgePen, New Point(start.pbX, start.pbY), New Point(finish.pbX, finish.pbY))
                edgePen.Dispose()
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the first point, in the Hashtable's enumeration order, whose square contains the
    ''' pixel, or Nothing. The path keeps every rectangle added so far, but the loop returns on the
    ''' first hit. So when a rectangle is tested, the pixel lies in no earlier one, and where
    ''' squares overlap, enumeration order decides which point wins.
    ''' </summary>
    Private Function checkIfRect(ByVal pbXY As Point) As pointEntry
        Dim g As New Drawing2D.GraphicsPath
        Dim pbRect As New Rectangle
        Dim hr As Long = rectWidth / 2
        For Each p As DictionaryEntry In points
            Dim placeEntry As pointEntry = p.Value
            pbRect = New Rectangle(placeEntry.pbX - hr, placeEntry.pbY - hr, rectWidth, rectWidth)
            g.AddRectangle(pbRect)
            If g.IsVisible(pbXY) Then
                g.Dispose()
                Return placeEntry
            End If
        Next
        g.Dispose()
        Return Nothing
    End Function

    ''' <summary>
    ''' Recomputes game X/Z of every point from its pixel position with the current calibration,
    ''' then writes {name}_points.xml and {name}_edges.xml to the first shot's folder. The loop
    ''' enumerates a shallow clone because it writes points(k) back while running. The pointEntry
    ''' objects are shared, so they are updated in place.
    ''' </summary>
    Private Sub saveBtn_Click(sender As Object, e As EventArgs) Handles saveBtn.Click
        Dim tempPoints As Hashtable = points.Clone
        For Each k As Object In tempPoints.Keys
            Dim pe As pointEntry = tempPoints(k)
            Dim gameXZ As Point = translateCoords(pe.pbX, pe.pbY)
            pe.gameX = gameXZ.X
            pe.gameZ = gameXZ.Y
            points(k) = pe
        Next
        saveToXML(points, proj.img1DirPath, proj.name & "_points.xml")
        saveToXML(edges, proj.img1DirPath, proj.name & "_edges.xml")
    End Sub

    ''' <summary>
    ''' Flattens a table into one row per public property: key, property name and value as text.
    ''' Point PLACE1 becomes six rows all named PLACE1 (gameX, gameY, gameZ, pbX, pbY, name), and an
    ''' edge becomes three. Rows of one entry are written together, which loadBtn_Click relies on to
    ''' regroup them. File.CreateText replaces an existing file.
    ''' </summary>
    Private Sub saveToXML(h As Hashtable, path As String, fileName As String)
        Using writer As StreamWriter = File.CreateText(path & "\" & fileName)
            Dim ds As New DataSet("HashToXML")
            Dim t As New DataTable("Item")
            t.Columns.Add("name")
            t.Columns.Add("parameter")
            t.Columns.Add("value")
            ds.Tables.Add(t)
            For Each k As Object In h.Keys
                Dim o As Object = h(k)
                Dim props() = o.GetType.GetProperties
                For Each prop In props
                    Dim val As String = CallByName(o, prop.Name, CallType.Get)
                    t.Rows.Add(k.ToString, prop.Name, val)
                Next
            Next
            t.WriteXml(writer)
        End Using
    End Sub
    ''' <summary>
    ''' Rebuilds points, edges and all three lists from the two files written by saveBtn_Click. Rows
    ''' are grouped by their name column: when the name changes, the entry built so far is added
    ''' under the previous name, and the last one is added after the loop. Each row sets one
    ''' property by reflection.
    ''' </summary>
    Private Sub loadBtn_Click(sender As Object, e As EventArgs) Handles loadBtn.Click
        ' Both files must exist before anything is cleared, so a missing one leaves the map as it is.
        If File.Exists(proj.img1DirPath & "\" & proj.name & "_points.xml") = False Or File.Exists(proj.img1DirPath & "\" & proj.name & "_edges.xml") = False Then MsgBox("Brak zapisanych punktów i ścieżek") : Exit Sub
        points.Clear()
        edges.Clear()
        lb1.Items.Clear()
        lb2.Items.Clear()
        lb3.Items.Clear()
        selectedPoint.Clear()
        selectedEdge.Clear()

        Using reader As StreamReader = New StreamReader(proj.img1DirPath & "\" & proj.name & "_points.xml")

            Dim ds As New DataSet("HashToXML")
            Dim t As New DataTable("Item")
            t.Columns.Add("name")
            t.Columns.Add("parameter")
            t.Columns.Add("value")
            ds.Tables.Add(t)
            t.ReadXml(reader)
            Dim currentName As String = ""
            Dim pe As New pointEntry
            Dim rowNumber As Long = 0
            For Each row As DataRow In t.Rows
                rowNumber += 1
                ' A name seen again after another name would call points.Add with an existing key,
                ' which Hashtable rejects with an exception, so each entry's rows must be
                ' contiguous.
                If (currentName <> "" And row("name") <> currentName) Or (rowNumber > t.Rows.Count) Then
                    points.Add(currentName, pe)
                    lb1.Items.Add(currentName)
                    lb3.Items.Add(currentName)
                    pe = New pointEntry
                End If
                Dim v As Object = row("value")
                ' Numeric text becomes Long for the Long coordinate properties. A name made only
                ' of digits stays text.
                Dim prop As Reflection.PropertyInfo = pe.GetType.GetProperty(CType(row("parameter"), String))
                If IsNumeric(row("value")) And prop.PropertyType Is GetType(Long) Then v = CType(v, Long)
                prop.SetValue(pe, v, Nothing)
                currentName = row("name")
            Next
            If t.Rows.Count > 0 Then
                points.Add(currentName, pe)
                lb1.Items.Add(currentName)
                lb3.Items.Add(currentName)
            End If

        End Using

        Using reader As StreamReader = New StreamReader(proj.img1DirPath & "\" & proj.name & "_edges.xml")

            Dim ds As New DataSet("HashToXML")
            Dim t As New DataTable("Item")
            t.Columns.Add("name")
            t.Columns.Add("parameter")
            t.Columns.Add("value")
            ds.Tables.Add(t)
            t.ReadXml(reader)
            Dim currentName As String = ""
            Dim pe As New edgeEntry
            For Each row As DataRow In t.Rows

                If (currentName <> "" And row("name") <> currentName) Then
                    edges.Add(currentName, pe)
                    lb2.Items.Add(currentName)
                    pe = New edgeEntry
                End If
                Dim v As Object = row("value")
                Dim prop As Reflection.PropertyInfo = pe.GetType.GetProperty(CType(row("parameter"), String))
                ' edgeEntry has only String properties, so here every value is set as text.
                If IsNumeric(row("value")) And prop.PropertyType Is GetType(Long) Then v = CType(v, Long)
                prop.SetValue(pe, v, Nothing)
                currentName = row("name")
            Next
            If t.Rows.Count > 0 Then
                edges.Add(currentName, pe)
                lb2.Items.Add(currentName)
            End If

        End Using
        pb.Invalidate()
    End Sub

    ''' <summary>
    ''' Writes the file read back by Graph.Load: a root with vertex and edge counts, then one vertex
    ''' per point with key, x, y and z taken from name and gameX/gameY/gameZ, leaving pixel
    ''' positions out. Each edge gets both keys and its game distance. Game coordinates are written
    ''' as stored, not recomputed as saveBtn_Click does.
    ''' </summary>
    Private Sub genRecorderXML(ByVal path As String, ByVal fileName As String)
        'write root node
        Dim writer As XmlTextWriter = New XmlTextWriter(path & "\" & fileName, System.Text.Encoding.UTF8)
        writer.WriteStartDocument(True)
        writer.Formatting = Formatting.Indented
        writer.Indentation = 2

        writer.WriteStartElement("root")
        writer.WriteAttributeString("vertexCount", points.Count)
        writer.WriteAttributeString("edgeCount", edges.Count)
        'create verticies
        For Each p As DictionaryEntry In points
            writer.WriteStartElement("vertex")
            Dim placeEntry As pointEntry = p.Value
            Dim props() = placeEntry.GetType.GetProperties
            For Each prop In props
                Dim val As String = CallByName(placeEntry, prop.Name, CallType.Get)
                Dim elementName As String = prop.Name
                Dim writeProp As Boolean = False
                ' Only these four properties are written, renamed to the export's element names;
                ' every other property is skipped.
                If elementName = "name" Then elementName = "key" : writeProp = True
                If elementName = "gameX" Then elementName = "x" : writeProp = True
                If elementName = "gameY" Then elementName = "y" : writeProp = True
                If elementName = "gameZ" Then elementName = "z" : writeProp = True
                If writeProp = False Then Continue For
                writer.WriteStartElement(elementName)
                writer.WriteString(val)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
        Next
        'create edges
        For Each e As DictionaryEntry In edges
            writer.WriteStartElement("edge")
            Dim edgeEntry As edgeEntry = e.Value
            Dim startXYZ As pointEntry = points.Item(edgeEntry.start)
            Dim finishXYZ As pointEntry = points.Item(edgeEntry.finish)
            writer.WriteStartElement("firstKey")
            writer.WriteString(startXYZ.name)
            writer.WriteEndElement()
            writer.WriteStartElement("secondKey")
            writer.WriteString(finishXYZ.name)
            writer.WriteEndElement()
            Dim distance As Double = getDistance(startXYZ, finishXYZ)
            writer.WriteStartElement("distance")
            writer.WriteString(distance)
            writer.WriteEndElement()
            writer.WriteEndElement()
        Next
        writer.WriteEndElement()
        writer.WriteEndDocument()
        writer.Close()
    End Sub

    ''' <summary>
    ''' Planar distance on X and Z only, ignoring height Y; from (0, 0) to (3, 4) it is 5.
    ''' </summary>
    Private Function getDistance(ByRef s1 As pointEntry, ByRef s2 As pointEntry) As Double
        Return (Math.Sqrt(Math.Pow((s1.gameX - s2.gameX), 2) + Math.Pow((s1.gameZ - s2.gameZ), 2)))

    End Function
    ''' <summary>
    ''' Drops the cached graph for this file so the next route in lb3 reads the new export.
    ''' </summary>
    Private Sub expBtn_Click(sender As Object, e As EventArgs) Handles expBtn.Click
        genRecorderXML(proj.img1DirPath, proj.name & ".xml")
        loadedGraphPaths.Remove(proj.name & ".xml")
    End Sub

    ''' <summary>
    ''' An empty list selection leaves selectedPoint as it was, so deselecting in the list does not
    ''' clear the map highlight.
    ''' </summary>
    Private Sub lb1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lb1.SelectedIndexChanged
        If lb1.SelectedItems.Count > 0 Then
            selectedPoint.Clear()
            selectedPoint.AddRange(lb1.SelectedItems.Cast(Of String)())
            pb.Invalidate()
        End If
    End Sub

    Private Sub lb2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lb2.SelectedIndexChanged
        If lb2.SelectedItems.Count > 0 Then
            selectedEdge.Clear()
            selectedEdge.AddRange(lb2.SelectedItems.Cast(Of String)())
            pb.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' The file name must be name_GX_GY_GZ_PX_PY.ext, e.g. map_100_64_-200_512_384.bmp. The name
    ''' therefore cannot contain "_". A name with other parts or non-numeric ones gets a MsgBox.
    ''' </summary>
    Private Sub imgBtn1_Click(sender As Object, e As EventArgs) Handles imgBtn1.Click
        Dim result As Integer = OpenFileDialog1.ShowDialog
        If result <> DialogResult.OK Then Exit Sub 'cancel
        Dim imgPath As String = OpenFileDialog1.FileName
        ' Splitting on both separators finds the file name with either one.
        Dim pathArr() As String = imgPath.Split("\"c, Path.DirectorySeparatorChar)
        Dim imgFile As String = pathArr(pathArr.Count - 1)
        Dim elements() As String = imgFile.Split("_")
        If isBadShotName(elements) Then MsgBox("Niepopprawna nazwa pliku. Format: {nazwa}_{GX}_{GY}_{GZ}_{PX}_{PY}.bmp") : Exit Sub
        ' The text parts convert implicitly to the Double properties; isBadShotName has checked
        ' they are numeric, and the extension is cut at the first dot.
        proj.name = elements(0)
        proj.img1File = imgFile
        proj.img1FilePath = imgPath
        proj.img1DirPath = Path.GetDirectoryName(imgPath)
        proj.img1GX = elements(1)
        proj.img1GY = elements(2)
        proj.img1GZ = elements(3)
        proj.img1PX = elements(4)
        proj.img1PY = elements(5).Split(".")(0)

        populateInfo()
    End Sub

    ''' <summary>
    ''' True unless the shot name split at "_" has six parts with numeric GX, GY, GZ, PX and PY.
    ''' </summary>
    Private Function isBadShotName(elements() As String) As Boolean
        ' OrElse stops at the count check, so elements(5) is read only when there are six parts.
        Return elements.Count <> 6 OrElse Not elements.Skip(1).Take(4).All(Function(el) IsNumeric(el)) OrElse Not IsNumeric(elements(5).Split(".")(0))
    End Function

    Private Sub populateInfo()
        img1Path.Text = proj.img1FilePath
        img2Path.Text = proj.img2FilePath
        img1Coords.Text = proj.name & " | GX=" & proj.img1GX & " | GY=" & proj.img1GY & " | GZ=" & proj.img1GZ
        img1Coords2.Text = "PX=" & proj.img1PX & " | PY=" & proj.img1PY
        img2Coords.Text = proj.name & " | GX=" & proj.img2GX & " | GY=" & proj.img2GY & " | GZ=" & proj.img2GZ
        img2Coords2.Text = "PX=" & proj.img2PX & " | PY=" & proj.img2PY
    End Sub

    ''' <summary>
    ''' Parses the name as imgBtn1_Click does, but the part before the first "_" must match the
    ''' first shot's name. The path box is updated even when that check fails.
    ''' </summary>
    Private Sub imgBtn2_Click(sender As Object, e As EventArgs) Handles imgBtn2.Click
        If proj.img1DirPath <> "" Then
            OpenFileDialog1.InitialDirectory = proj.img1DirPath
        End If
        Dim result As Integer = OpenFileDialog1.ShowDialog
        If result <> DialogResult.OK Then Exit Sub 'cancel
        Dim imgPath As String = OpenFileDialog1.FileName
        Dim pathArr() As String = imgPath.Split("\"c, Path.DirectorySeparatorChar)
        Dim imgFile As String = pathArr(pathArr.Count - 1)
        Dim elements() As String = imgFile.Split("_")
        If isBadShotName(elements) Then MsgBox("Niepopprawna nazwa pliku. Format: {nazwa}_{X}_{Y}_{Z}.bmp") : Exit Sub
        img2Path.Text = imgPath
        If elements(0) <> proj.name Then MsgBox("Nazwa drugiego pliku {nazwa} powinna być taka sama jak pierwszego") : Exit Sub
        proj.img2File = imgFile
        proj.img2FilePath = imgPath
        proj.img2DirPath = Path.GetDirectoryName(imgPath)
        proj.img2GX = elements(1)
        proj.img2GY = elements(2)
        proj.img2GZ = elements(3)
        proj.img2PX = elements(4)
        proj.img2PY = elements(5).Split(".")(0)
        populateInfo()
    End Sub

    ''' <summary>
    ''' Requires both shots, with different file names, then loads the second into pb. It sets the
    ''' scale factors per axis as game distance over pixel distance between the two shots, X against
    ''' PX and Z against PY. For example, PX 112 and 512 with GX -100 and 100 give 200 / 400 = 0.5
    ''' game units per pixel. Equal PX or PY in both shots divides by zero and gives an infinite or
    ''' NaN factor.
    ''' </summary>
    Private Sub readyBtn_Click(sender As Object, e As EventArgs) Handles readyBtn.Click
        Dim abort As Boolean = False
        ' In Visual Basic, Nothing = "" is True, so this also stops when no shot has been chosen.
        If proj.name = "" Then abort = True
        If proj.img1File = proj.img2File Then abort = True
        If proj.img1File = "" Or proj.img2File = "" Then abort = True
        If abort = True Then MsgBox("Coś jest nie tak, popraw :(") : Exit Sub
        pb.LoadAsync(proj.img2FilePath)

        mode = 0
        Button1.Text = "PUNKTY"

        Dim img1PXY As New Point(proj.img1PX, proj.img1PY)
        Dim img2PXY As New Point(proj.img2PX, proj.img2PY)
        Dim img1GXZ As New Point(proj.img1GX, proj.img1GZ)
        Dim img2GXZ As New Point(proj.img2GX, proj.img2GZ)
        Dim gwspPixel As Double = Math.Sqrt((Math.Pow(getRange(img1PXY.X, img2PXY.X), 2)) + (Math.Pow(getRange(img1PXY.Y, img2PXY.Y), 2)))
        Dim gwspGame As Double = Math.Sqrt((Math.Pow(getRange(img1GXZ.X, img2GXZ.X), 2)) + (Math.Pow(getRange(img1GXZ.Y, img2GXZ.Y), 2)))
        ' Squaring and taking the square root just return the non-negative getRange value.
        Dim gwspPixelX As Double = Math.Sqrt((Math.Pow(getRange(img1PXY.X, img2PXY.X), 2)))
        Dim gwspPixelY As Double = Math.Sqrt((Math.Pow(getRange(img1PXY.Y, img2PXY.Y), 2)))
        Dim gwspGameX As Double = Math.Sqrt((Math.Pow(getRange(img1GXZ.X, img2GXZ.X), 2)))
        Dim gwspGameY As Double = Math.Sqrt((Math.Pow(getRange(img1GXZ.Y, img2GXZ.Y), 2)))
        gwspX = gwspGameX / gwspPixelX
        gwspZ = gwspGameY / gwspPixelY
        TabControl1.SelectTab(1)

    End Sub

    Private Sub img1ViewBtn_Click(sender As Object, e As EventArgs) Handles img1ViewBtn.Click
        imgView.PictureBox1.LoadAsync(proj.img1FilePath)
        imgView.Show()
    End Sub

    Private Sub img2ViewBtn_Click(sender As Object, e As EventArgs) Handles img2ViewBtn.Click
        imgView.PictureBox1.LoadAsync(proj.img2FilePath)
        imgView.Show()
    End Sub

    Private Sub saveProjectBtn_Click(sender As Object, e As EventArgs) Handles saveProjectBtn.Click
        SaveFileDialog1.DefaultExt = "proj"
        Dim result As Integer = SaveFileDialog1.ShowDialog
        If result <> DialogResult.OK Then Exit Sub 'cancel
        Dim savePath As String = SaveFileDialog1.FileName
        Dim writer As TextWriter = New StreamWriter(savePath)
        Dim xmlSer As New Serialization.XmlSerializer(proj.GetType)
        xmlSer.Serialize(writer, proj)
        writer.Close()
    End Sub

    ''' <summary>
    ''' Replaces proj from a .proj file; if XmlSerializer cannot read the file, proj stays as it
    ''' was. Only the info labels are refreshed, because the image and scale factors change only
    ''' when readyBtn_Click runs.
    ''' </summary>
    Private Sub loadProjectBtn_Click(sender As Object, e As EventArgs) Handles loadProjectBtn.Click
        ' The dialog is shared, so the filter is dropped again for later image selections.
        OpenFileDialog1.Filter = "Pliki projektu|*.proj"
        Dim result As Integer = OpenFileDialog1.ShowDialog
        OpenFileDialog1.Filter = ""
        If result <> DialogResult.OK Then Exit Sub 'cancel
        Dim loadPath As String = OpenFileDialog1.FileName
        Dim reader As StreamReader = New StreamReader(loadPath)
        Dim dser As New Serialization.XmlSerializer(proj.GetType)
        Try
            proj = dser.Deserialize(reader)
        Catch ex As InvalidOperationException
            MsgBox("Niepoprawny plik projektu")
        End Try
        reader.Close()

        populateInfo()

    End Sub

    ''' <summary>
    ''' Deletes the edges selected in lb2. The keys are copied first because removing items from lb2
    ''' changes SelectedItems, which must not change while it is enumerated.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        If lb2.SelectedItems.Count = 0 Then Exit Sub
        Dim selectedItems As New List(Of String)
        For Each si As Object In lb2.SelectedItems
            selectedItems.Add(si.ToString)
        Next
        For Each item As String In selectedItems
            edges.Remove(item)
            lb2.Items.Remove(item)
        Next

        pb.Invalidate()
    End Sub

    ''' <summary>
    ''' Writes to the debug output each point that no edge touches and each edge whose start equals
    ''' its finish; nothing is shown in the form.
    ''' </summary>
    Private Sub validateBtn_Click(sender As Object, e As EventArgs) Handles validateBtn.Click
        Dim pathPoints As New List(Of String)
        Dim loops As New List(Of String)
        Dim noVertex As New List(Of String)
        For Each edgeKey As Object In edges.Keys
            Dim edgeEntry As edgeEntry = edges(edgeKey)
            If pathPoints.Contains(edgeEntry.start) = False Then pathPoints.Add(edgeEntry.start)
            If pathPoints.Contains(edgeEntry.finish) = False Then pathPoints.Add(edgeEntry.finish)
            If edgeEntry.start = edgeEntry.finish Then loops.Add(edgeEntry.name)
            If points.ContainsKey(edgeEntry.start) = False Then noVertex.Add(edgeEntry.start)
            If points.ContainsKey(edgeEntry.finish) = False Then noVertex.Add(edgeEntry.finish)
        Next
        Dim err As Boolean = False
        For Each vertexKey As Object In points.Keys
            If pathPoints.Contains(vertexKey) = False Then Debug.WriteLine("Vertext " & vertexKey & " bez połączenia.") : err = True
        Next
        For Each l As Object In loops
            Debug.WriteLine("Edge " & l & " ma to samo start i finish")
            err = True
        Next
        If err = False Then Debug.WriteLine("No errors found")
    End Sub

    Private Sub addPointBtn_Click(sender As Object, e As EventArgs) Handles addPointBtn.Click
        addPointForm.Show()
    End Sub

    Private Sub pb_Click(sender As Object, e As EventArgs) Handles pb.Click

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        filterListBoxes()
    End Sub

    ''' <summary>
    ''' Refills lb1 and lb2 with the keys that contain the filter in upper case. IndexOf is
    ''' case-sensitive, so typed "place" finds PLACE1 but not a key spelt in lower case, and an
    ''' empty filter lists everything. lb3 always gets every point, and clearing the lists drops
    ''' their selections.
    ''' </summary>
    Public Sub filterListBoxes()
        lb1.Items.Clear()
        For Each entry As String In points.Keys
            If entry.IndexOf(TextBox1.Text.ToUpper) > -1 Then
                lb1.Items.Add(entry)
            End If
        Next
        lb2.Items.Clear()
        For Each entry As String In edges.Keys
            If entry.IndexOf(TextBox1.Text.ToUpper) > -1 Then
                lb2.Items.Add(entry)
            End If
        Next
        lb3.Items.Clear()
        For Each entry As String In points.Keys
            lb3.Items.Add(entry)
        Next
    End Sub

    ''' <summary>
    ''' Only a single selected point can be renamed; its key is passed through the rename form's
    ''' text box, and the form is shown modally.
    ''' </summary>
    Private Sub ZmieńNazwęToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZmieńNazwęToolStripMenuItem.Click
        If lb1.SelectedItems.Count = 1 Then
            renamePointForm.renamePointtb1.Text = lb1.SelectedItem.ToString
            renamePointForm.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected points and every edge that starts or ends at one of them. Edges are
    ''' enumerated from the unchanged table while removals go to a clone that replaces it
    ''' afterwards, because a Hashtable must not change while enumerated. The deleted keys leave
    ''' selectedPoint, and the lists are rebuilt.
    ''' </summary>
    Private Sub UsuńToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsuńToolStripMenuItem.Click
        If lb1.SelectedItems.Count = 0 Then Exit Sub
        Dim selectedItems As New List(Of String)
        For Each si As Object In lb1.SelectedItems
            selectedItems.Add(si.ToString)
        Next
        Dim tempEdges As Hashtable
        tempEdges = edges.Clone
        For Each item As String In selectedItems
            points.Remove(item)
            selectedPoint.Remove(item)

            For Each edge As DictionaryEntry In edges
                Dim edgeEntry As edgeEntry = edge.Value
                If edgeEntry.start = item Or edgeEntry.finish = item Then tempEdges.Remove(edge.Key)
            Next
        Next
        edges = tempEdges
        filterListBoxes()
    End Sub

    ''' <summary>
    ''' With exactly two points chosen, computes a route between them on the exported graph and
    ''' stores its vertex keys in selectedPath for pb_Paint. SelectedItems follows lb3's order, so
    ''' the start is whichever of the two stands higher in the list, not the one clicked first.
    ''' </summary>
    Private Sub lb3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lb3.SelectedIndexChanged
        If lb3.SelectedItems.Count = 2 Then
            Dim plistbox As New List(Of String)

            For Each si As Object In lb3.SelectedItems
                plistbox.Add(si.ToString)
            Next

            ' Without an exported file, or with a point that is not in it, nothing is computed and
            ' the previous route stays.
            If IO.File.Exists(proj.img1DirPath & "\" & proj.name & ".xml") Then
                loadGraphPath(proj.name & ".xml")
                currentGraphPath = proj.name & ".xml"
            Else
                Exit Sub
            End If
            Dim dijk As Graph = loadedGraphPaths(currentGraphPath)
            If dijk.Verticies.ContainsKey(plistbox(0)) = False Or dijk.Verticies.ContainsKey(plistbox(1)) = False Then Exit Sub
            dijk.Calculate(dijk.Verticies(plistbox(0)))
            Debug.WriteLine("Path to go: " & dijk.GetPath(dijk.Verticies(plistbox(0)), dijk.Verticies(plistbox(1))))
            Dim paths() As Vertex = dijk.GetVerticies(dijk.Verticies(plistbox(0)), dijk.Verticies(plistbox(1)))
            selectedPath.Clear()
            For i As Integer = 0 To paths.Count - 1
                selectedPath.Add(paths(i).Key)
            Next
            pb.Invalidate()
        End If
    End Sub

    Private Sub loadGraphPath(ByVal fileName As String)
        ' A graph is read once per export: expBtn_Click drops the cached one when it writes the file.
        If loadedGraphPaths.ContainsKey(fileName) = False Then
            Dim g As New Graph
            g = g.Load(proj.img1DirPath & "\" & fileName)
            loadedGraphPaths.Add(fileName, g)
        End If
    End Sub
End Class
