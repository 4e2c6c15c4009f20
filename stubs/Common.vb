' Stand-in for AutoCAD 2010's automation types (Autodesk.AutoCAD.Interop.Common): the entities
' of the stand-in drawing, with regions computed from their loops. See README.md.
Namespace Autodesk.AutoCAD.Interop.Common

    Public Enum AcBooleanType
        acSubtraction
    End Enum

    Public Enum AcSelect
        acSelectionSetWindow
    End Enum

    Public Enum AcWindowState
        acMin = 1
    End Enum

    ''' <summary>
    ''' An entity of model space, held as loops of {x, y} points.
    ''' </summary>
    Public Class AcadEntity
        Friend Owner As AcadModelSpace
        Friend Loops As List(Of List(Of Double()))
        Public ReadOnly Property ObjectName As String

        Friend Sub New(ByVal name As String, ByVal loops As IEnumerable(Of List(Of Double())))
            ObjectName = name
            Me.Loops = loops.Select(Function(l) l.ToList()).ToList()
        End Sub

        ''' <summary>
        ''' Returns {xmin, ymin, xmax, ymax}.
        ''' </summary>
        Friend Function Bounds() As Double()
            Dim pts = Loops.SelectMany(Function(l) l)
            Return {pts.Min(Function(p) p(0)), pts.Min(Function(p) p(1)), pts.Max(Function(p) p(0)), pts.Max(Function(p) p(1))}
        End Function

        Public Sub Delete()
            Owner.Items.Remove(Me)
        End Sub
    End Class

    Public Class AcadLWPolyline
        Inherits AcadEntity
        Public Property Closed As Boolean

        Friend Sub New(ByVal points As List(Of Double()))
            MyBase.New("AcDbPolyline", {points})
        End Sub
    End Class

    ''' <summary>
    ''' A region: its first loop is the outline and the others are holes. Outlines run
    ''' anticlockwise and holes clockwise, so that each integral is a plain sum over the loops.
    ''' </summary>
    Public Class AcadRegion
        Inherits AcadEntity

        Friend Sub New(ByVal loops As IEnumerable(Of List(Of Double())), ByVal orient As Boolean)
            MyBase.New("AcDbRegion", loops)
            For i As Integer = 0 To Me.Loops.Count - 1
                If orient AndAlso (Integrals({Me.Loops(i)})(0) > 0) <> (i = 0) Then Me.Loops(i).Reverse()
            Next
        End Sub

        ''' <summary>
        ''' Returns the integrals of 1, x, y, x², y² and xy over the loops.
        ''' </summary>
        Private Shared Function Integrals(ByVal loops As IEnumerable(Of List(Of Double()))) As Double()
            Dim s(5) As Double
            For Each l In loops
                For i As Integer = 0 To l.Count - 1
                    Dim x0 As Double = l(i)(0), y0 As Double = l(i)(1)
                    Dim x1 As Double = l((i + 1) Mod l.Count)(0), y1 As Double = l((i + 1) Mod l.Count)(1)
                    Dim c As Double = x0 * y1 - x1 * y0
                    s(0) += c / 2
                    s(1) += (x0 + x1) * c / 6
                    s(2) += (y0 + y1) * c / 6
                    s(3) += (x0 * x0 + x0 * x1 + x1 * x1) * c / 12
                    s(4) += (y0 * y0 + y0 * y1 + y1 * y1) * c / 12
                    s(5) += (x0 * y1 + 2 * x0 * y0 + 2 * x1 * y1 + x1 * y0) * c / 24
                Next
            Next
            Return s
        End Function

        Public ReadOnly Property Area As Double
            Get
                Return Integrals(Loops)(0)
            End Get
        End Property

        Public ReadOnly Property Centroid As Double()
            Get
                Dim s() As Double = Integrals(Loops)
                Return {s(1) / s(0), s(2) / s(0)}
            End Get
        End Property

        ''' <summary>
        ''' Returns the angle of the axis of the largest moment, and the moments about the
        ''' centroid's axes: {angle, Ixx, Iyy, Ixy}.
        ''' </summary>
        Private Function Axes() As Double()
            Dim s() As Double = Integrals(Loops)
            Dim ixx As Double = s(4) - s(2) * s(2) / s(0), iyy As Double = s(3) - s(1) * s(1) / s(0)
            Dim ixy As Double = s(5) - s(1) * s(2) / s(0)
            Return {Math.Atan2(-2 * ixy, ixx - iyy) / 2, ixx, iyy, ixy}
        End Function

        ' The moments about the principal axes through the centroid, largest first.
        Public ReadOnly Property PrincipalMoments As Double()
            Get
                Dim a() As Double = Axes()
                Dim c As Double = Math.Cos(a(0)), s As Double = Math.Sin(a(0))
                Dim largest As Double = a(1) * c * c + a(2) * s * s - 2 * a(3) * c * s
                Return {largest, a(1) + a(2) - largest}
            End Get
        End Property

        ' The principal axes, in the order of PrincipalMoments: x1, y1, x2, y2.
        Public ReadOnly Property PrincipalDirections As Double()
            Get
                Dim angle As Double = Axes()(0)
                Return {Math.Cos(angle), Math.Sin(angle), -Math.Sin(angle), Math.Cos(angle)}
            End Get
        End Property

        Public Sub Move(ByVal FromPoint As Object, ByVal ToPoint As Object)
            Dim dx As Double = ToPoint(0) - FromPoint(0), dy As Double = ToPoint(1) - FromPoint(1)
            Loops = Loops.Select(Function(l) l.Select(Function(p) New Double() {p(0) + dx, p(1) + dy}).ToList()).ToList()
        End Sub

        Public Sub GetBoundingBox(ByRef MinPoint As Object, ByRef MaxPoint As Object)
            Dim b() As Double = Bounds()
            MinPoint = New Double() {b(0), b(1), 0}
            MaxPoint = New Double() {b(2), b(3), 0}
        End Sub

        Public Function Copy() As Object
            Return Owner.Append(New AcadRegion(Loops, False))
        End Function

        ''' <summary>
        ''' Leaves this region less a convex one, in place, and erases that one. The difference is
        ''' taken in pieces: each lies outside one edge of the cutter and inside the edges before it.
        ''' </summary>
        Public Sub [Boolean](ByVal Operation As AcBooleanType, ByVal [Object] As AcadRegion)
            Dim cut As List(Of Double()) = [Object].Loops(0)
            Dim pieces As New List(Of List(Of Double()))
            For i As Integer = 0 To cut.Count - 1
                For Each l In Loops
                    Dim piece As List(Of Double()) = Clip(l, cut((i + 1) Mod cut.Count), cut(i))
                    For j As Integer = 0 To i - 1
                        piece = Clip(piece, cut(j), cut(j + 1))
                    Next
                    If piece.Count > 2 Then pieces.Add(piece)
                Next
            Next
            Loops = pieces
            [Object].Delete()
        End Sub

        ''' <summary>
        ''' Keeps the part of a loop that lies left of the line from a to b.
        ''' </summary>
        Private Shared Function Clip(ByVal l As List(Of Double()), ByVal a() As Double, ByVal b() As Double) As List(Of Double())
            Dim side = Function(p() As Double) (b(0) - a(0)) * (p(1) - a(1)) - (b(1) - a(1)) * (p(0) - a(0))
            Dim kept As New List(Of Double())
            For i As Integer = 0 To l.Count - 1
                Dim p() As Double = l(i), q() As Double = l((i + 1) Mod l.Count)
                Dim sp As Double = side(p), sq As Double = side(q)
                If sp >= 0 Then kept.Add(p)
                If (sp >= 0) <> (sq >= 0) Then
                    Dim t As Double = sp / (sp - sq)
                    kept.Add({p(0) + t * (q(0) - p(0)), p(1) + t * (q(1) - p(1))})
                End If
            Next
            Return kept
        End Function
    End Class
End Namespace
