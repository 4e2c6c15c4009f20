' Stand-in for AutoCAD 2010's automation types (Autodesk.AutoCAD.Interop), which no registry
' serves and which need AutoCAD running: the drawing named by ACAD_DRAWING, read from a plain
' text file, plays the running AutoCAD. See README.md.
Imports System.Globalization
Imports Autodesk.AutoCAD.Interop.Common

Namespace Autodesk.AutoCAD.Interop

    Public Module RunningAutoCAD
        Private ReadOnly running As New Dictionary(Of String, AcadApplication)

        ''' <summary>
        ''' Attaches to the stand-in AutoCAD that has the drawing named by ACAD_DRAWING open, the
        ''' same one for the life of the process; any other class goes to Visual Basic's GetObject.
        ''' </summary>
        Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
            If [Class] <> "AutoCAD.Application.18" Then Return Microsoft.VisualBasic.Interaction.GetObject(PathName, [Class])
            Dim drawing As String = Environment.GetEnvironmentVariable("ACAD_DRAWING")
            If String.IsNullOrEmpty(drawing) Then Throw New Exception("Cannot create ActiveX component.")
            drawing = IO.Path.GetFullPath(drawing)
            If Not running.ContainsKey(drawing) Then running(drawing) = New AcadApplication(drawing)
            Return running(drawing)
        End Function
    End Module

    Public Class AcadApplication
        Public ReadOnly Property ActiveDocument As AcadDocument
        Public Property WindowState As AcWindowState

        Friend Sub New(ByVal drawing As String)
            ActiveDocument = New AcadDocument(drawing)
        End Sub

        Public Sub ZoomWindow(ByVal LowerLeft As Object, ByVal UpperRight As Object)
            ActiveDocument.View = New Double() {LowerLeft(0), LowerLeft(1), UpperRight(0), UpperRight(1)}
        End Sub
    End Class

    Public Class AcadDocument
        Public ReadOnly Property Layers As New AcadLayers
        Public ReadOnly Property ModelSpace As New AcadModelSpace
        Public ReadOnly Property SelectionSets As AcadSelectionSets
        Public ReadOnly Property Utility As AcadUtility

        ''' <summary>
        ''' Reads the drawing, an item a line: "layer NAME", "line x,y x,y", or
        ''' "region x,y x,y x,y ..." with " | " before each hole.
        ''' </summary>
        Friend Sub New(ByVal drawing As String)
            For Each row As String In IO.File.ReadAllLines(drawing)
                Dim words() As String = row.Trim().Split(New Char() {" "c}, 2)
                Select Case words(0)
                    Case "layer" : Layers.Items.Add(New AcadLayer With {.Name = words(1)})
                    Case "line" : ModelSpace.Append(New AcadEntity("AcDbLine", {Points(words(1))}))
                    Case "region" : ModelSpace.Append(New AcadRegion(words(1).Split("|"c).Select(AddressOf Points), True))
                End Select
            Next
            SelectionSets = New AcadSelectionSets(ModelSpace)
            Utility = New AcadUtility(ModelSpace.Items)
        End Sub

        Private Shared Function Points(ByVal text As String) As List(Of Double())
            Return text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Select(
                Function(p) p.Split(","c).Select(Function(v) Double.Parse(v, CultureInfo.InvariantCulture)).ToArray()).ToList()
        End Function

        ' The window of the last ZoomWindow, {xmin, ymin, xmax, ymax}, which frames an export.
        Friend View() As Double

        ''' <summary>
        ''' Writes FileName.wmf: a placeable Windows metafile of the outlines of the set's entities,
        ''' framed by the zoomed window, as Run zooms before it exports.
        ''' </summary>
        Public Sub Export(ByVal FileName As String, ByVal Extension As String, ByVal SelectionSet As AcadSelectionSet)
            Dim left As Double = View(0), top As Double = View(3)
            Dim scale As Double = 1000 / Math.Max(View(2) - left, top - View(1))
            Dim width As Integer = Math.Ceiling((View(2) - left) * scale)
            Dim height As Integer = Math.Ceiling((top - View(1)) * scale)
            ' Records as 16-bit words: a scalable map mode, window origin and extent, a polyline an
            ' outline, end of file.
            Dim records As New List(Of Integer) From {4, 0, &H103, 8, 5, 0, &H20B, 0, 0, 5, 0, &H20C, height, width}
            Dim largest As Integer = 5
            For Each outline In SelectionSet.Entities.SelectMany(Function(en) en.Loops)
                Dim pts = If(outline.Count > 2, outline.Concat({outline(0)}).ToList(), outline)
                records.AddRange({4 + 2 * pts.Count, 0, &H325, pts.Count})
                largest = Math.Max(largest, 4 + 2 * pts.Count)
                For Each p In pts
                    records.AddRange({CInt((p(0) - left) * scale), CInt((top - p(1)) * scale)})
                Next
            Next
            records.AddRange({3, 0, 0})
            Dim words As New List(Of Integer) From {&HCDD7, &H9AC6, 0, 0, 0, width, height, 1000, 0, 0}
            words.Add(words.Aggregate(Function(a, w) a Xor w))
            words.AddRange({1, 9, &H300, (9 + records.Count) And &HFFFF, (9 + records.Count) >> 16, 0, largest, 0, 0})
            Using w As New IO.BinaryWriter(IO.File.Create(FileName & "." & Extension))
                For Each word In words.Concat(records)
                    w.Write(CUShort(word And &HFFFF))
                Next
            End Using
        End Sub
    End Class

    Public Class AcadLayer
        Public Property Name As String
    End Class

    ''' <summary>
    ''' Layers and model space: a count, and items by index from 0.
    ''' </summary>
    Public Class AcadCollection(Of T)
        Friend ReadOnly Items As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function Item(ByVal Index As Object) As T
            Return Items(Index)
        End Function
    End Class

    Public Class AcadLayers
        Inherits AcadCollection(Of AcadLayer)
    End Class

    Public Class AcadModelSpace
        Inherits AcadCollection(Of AcadEntity)

        Friend Function Append(Of T As AcadEntity)(ByVal entity As T) As T
            entity.Owner = Me
            Items.Add(entity)
            Return entity
        End Function

        Public Function AddLightWeightPolyline(ByVal VerticesList As Object) As AcadLWPolyline
            Dim v() As Double = VerticesList
            Return Append(New AcadLWPolyline(Enumerable.Range(0, v.Length \ 2).Select(Function(i) New Double() {v(2 * i), v(2 * i + 1)}).ToList()))
        End Function

        ''' <summary>
        ''' Appends a region made from each closed polyline, and returns them.
        ''' </summary>
        Public Function AddRegion(ByVal ObjectList As Object) As Object
            Return CType(ObjectList, IEnumerable).Cast(Of AcadLWPolyline)().Where(Function(p) p.Closed).Select(
                Function(p) Append(New AcadRegion(p.Loops, True))).ToArray()
        End Function
    End Class

    Public Class AcadUtility
        Private ReadOnly picks As Queue(Of AcadEntity)

        Friend Sub New(ByVal entities As IEnumerable(Of AcadEntity))
            picks = New Queue(Of AcadEntity)(entities)
        End Sub

        ''' <summary>
        ''' Hands out the drawing's own entities in file order, as if the user picked them; past
        ''' the last one the pick is cancelled.
        ''' </summary>
        Public Sub GetEntity(ByRef [Object] As Object, ByRef PickedPoint As Object, Optional ByVal Prompt As Object = Nothing)
            If picks.Count = 0 Then Throw New OperationCanceledException("The pick was cancelled.")
            Dim picked As AcadEntity = picks.Dequeue()
            [Object] = picked
            PickedPoint = picked.Loops(0)(0).Concat({0.0}).ToArray()
        End Sub

        Public Sub Prompt(ByVal Message As String)
            Console.WriteLine(Message)
        End Sub
    End Class

    Public Class AcadSelectionSets
        Private ReadOnly space As AcadModelSpace
        Private ReadOnly sets As New Dictionary(Of String, AcadSelectionSet)

        Friend Sub New(ByVal space As AcadModelSpace)
            Me.space = space
        End Sub

        ' Raises when the name is in use.
        Public Function Add(ByVal Name As String) As AcadSelectionSet
            sets.Add(Name, New AcadSelectionSet(space, Sub() sets.Remove(Name)))
            Return sets(Name)
        End Function

        Public Function Item(ByVal Index As Object) As AcadSelectionSet
            Return sets(Index)
        End Function
    End Class

    Public Class AcadSelectionSet
        Friend ReadOnly Entities As New List(Of AcadEntity)
        Private ReadOnly space As AcadModelSpace
        Private ReadOnly free As Action

        Friend Sub New(ByVal space As AcadModelSpace, ByVal free As Action)
            Me.space = space
            Me.free = free
        End Sub

        ''' <summary>
        ''' Takes the entities lying inside the window from Point1 to Point2.
        ''' </summary>
        Public Sub [Select](ByVal Mode As AcSelect, Optional ByVal Point1 As Object = Nothing, Optional ByVal Point2 As Object = Nothing)
            Entities.AddRange(space.Items.Where(Function(en)
                                                       Dim b() As Double = en.Bounds()
                                                       Return b(0) >= Math.Min(Point1(0), Point2(0)) AndAlso b(2) <= Math.Max(Point1(0), Point2(0)) AndAlso
                                                           b(1) >= Math.Min(Point1(1), Point2(1)) AndAlso b(3) <= Math.Max(Point1(1), Point2(1))
                                                   End Function))
        End Sub

        Public Sub Delete()
            free()
        End Sub
    End Class
End Namespace
