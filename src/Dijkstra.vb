Imports System.Xml

Namespace Global.Djisktra.Dijkstra
    ''' <summary>
    ''' A point of the route graph. Distance and Previous hold the result of Graph.Calculate.
    ''' </summary>
    Public Class Vertex
        Public Property Key As String
        ''' <summary>
        ''' Neighbour -&gt; length of the path to it.
        ''' </summary>
        Public Property Edges As New Dictionary(Of Vertex, Double)
        Public Property Distance As Double
        Public Property Previous As Vertex
    End Class

    ''' <summary>
    ''' Route graph read from the file that Form1.genRecorderXML writes. Paths can be walked both
    ''' ways, so each edge links its two vertices both ways.
    ''' </summary>
    Public Class Graph
        ''' <summary>
        ''' Vertex key (point name) -&gt; Vertex.
        ''' </summary>
        Public Property Verticies As New Dictionary(Of String, Vertex)

        Public Function Load(ByVal path As String) As Graph
            Dim doc As New XmlDocument
            doc.Load(path)
            For Each node As XmlNode In doc.SelectNodes("/root/vertex")
                Dim v As New Vertex With {.Key = node("key").InnerText}
                Verticies.Add(v.Key, v)
            Next
            For Each node As XmlNode In doc.SelectNodes("/root/edge")
                Dim first As Vertex = Verticies(node("firstKey").InnerText)
                Dim second As Vertex = Verticies(node("secondKey").InnerText)
                ' Written with the current culture's decimal separator, so read the same way.
                Dim distance As Double = CDbl(node("distance").InnerText)
                first.Edges(second) = distance
                second.Edges(first) = distance
            Next
            Return Me
        End Function

        ''' <summary>
        ''' Dijkstra's shortest distances from source to every vertex.
        ''' </summary>
        Public Sub Calculate(ByVal source As Vertex)
            Dim unvisited As New List(Of Vertex)(Verticies.Values)
            For Each v As Vertex In unvisited
                v.Distance = Double.PositiveInfinity
                v.Previous = Nothing
            Next
            source.Distance = 0
            While unvisited.Count > 0
                Dim nearest As Vertex = unvisited.OrderBy(Function(v) v.Distance).First
                If Double.IsInfinity(nearest.Distance) Then Exit While
                unvisited.Remove(nearest)
                For Each edge As KeyValuePair(Of Vertex, Double) In nearest.Edges
                    If nearest.Distance + edge.Value < edge.Key.Distance Then
                        edge.Key.Distance = nearest.Distance + edge.Value
                        edge.Key.Previous = nearest
                    End If
                Next
            End While
        End Sub

        ''' <summary>
        ''' The route found by Calculate(source), source first and target last; empty where target
        ''' can't be reached.
        ''' </summary>
        Public Function GetVerticies(ByVal source As Vertex, ByVal target As Vertex) As Vertex()
            Dim route As New List(Of Vertex)
            If Double.IsInfinity(target.Distance) Then Return route.ToArray
            Dim v As Vertex = target
            While v IsNot Nothing
                route.Insert(0, v)
                v = v.Previous
            End While
            Return route.ToArray
        End Function

        Public Function GetPath(ByVal source As Vertex, ByVal target As Vertex) As String
            Return String.Join(" -> ", GetVerticies(source, target).Select(Function(v) v.Key))
        End Function
    End Class
End Namespace
