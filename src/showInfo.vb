' Measures the section properties of a planar region that the user picks in a running AutoCAD
' drawing, and stores them with a metafile image of the section in an xcProperty object. The
' constructor attaches to AutoCAD and records whether that worked, and Run only proceeds when it
' did. Run moves the region so its centroid sits at the origin, reads the principal moments and
' the bounding-box fibre distances, then cuts copies of the region into halves to get first
' moments of area. After exporting and reading back the image, it moves the region back and
' minimizes AutoCAD. acXc exposes the filled object, and showXcInfo opens the info dialog once a
' positive area is stored.
Imports System.Math
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Public Class showInfo
    Dim myCad As AcadApplication
    Dim myDoc As AcadDocument
    ''' <summary>
    ''' True only when the constructor obtained both the AutoCAD application and its active
    ''' document; hasRun and Run both rely on it.
    ''' </summary>
    Dim m_hasRun As Boolean
    ''' <summary>
    ''' Result object that Run fills and that the info dialog receives through acXc and showXcInfo.
    ''' </summary>
    Dim myXc As xcProperty.xcProperty
    ''' <summary>
    ''' Folder where the temporary xc.wmf export is written and read back; it is also passed to the
    ''' dialog.
    ''' </summary>
    Dim m_path As String
    Sub New(ByVal tkPath As String)
        m_hasRun = False
        Me.myXc = New xcProperty.xcProperty
        Try
            Me.m_path = tkPath
            ' GetObject without a path attaches to an AutoCAD instance that is already running. It
            ' throws when none is running, which lands in the Catch and leaves hasRun false.
            myCad = GetObject(, "AutoCAD.Application.18")
            myDoc = myCad.ActiveDocument
            m_hasRun = True
        Catch
            MsgBox("计算截面特性,请先运行Auto CAD!", MsgBoxStyle.Exclamation, "系统提示")
            m_hasRun = False
        End Try
    End Sub
    Public ReadOnly Property hasRun() As Boolean
        Get
            Return Me.m_hasRun
        End Get
    End Property
    Public Sub Run()
        If Not Me.m_hasRun Then
            Exit Sub
        End If
        Dim inertiaX As Double
        Dim inertiaY As Double
        Dim pickedPoint As Object = Nothing
        Dim ent As AcadEntity = Nothing
        Dim pentset As AcadSelectionSet
        MsgBox("请切换至CAD环境选择要计算的截面!", MsgBoxStyle.Information, "系统提示")
PickRegion:
        Try
            ' Cancelling the pick throws, which ends Run before anything in the drawing changes.
            myDoc.Utility.GetEntity(ent, pickedPoint, "请选择要计算的面域")
        Catch ex As Exception
            Exit Sub
        End Try
        ' Any other entity type prompts again, so this loop ends only when a region is picked or
        ' the pick is cancelled.
        If ent.ObjectName <> "AcDbRegion" Then GoTo PickRegion

        Dim region As AcadRegion = ent
        Dim movCenter(0 To 2) As Double
        Dim origin(0 To 2) As Double
        Dim ptmin, ptmax As Object
        ptmin = Nothing
        ptmax = Nothing
        Dim plist(0 To 7) As Double
        Dim outline(0 To 0) As AcadLWPolyline
        Dim cutter As Object
        Dim topFibre, rightFibre, bottomFibre, leftFibre As Double
        Dim part As AcadRegion
        Dim areaAbove, yBelow, areaBelow, yAbove As Double
        Dim areaLeft, xLeft As Double
        Dim areaRight, xRight As Double

        Try
            movCenter(0) = region.Centroid(0)
            movCenter(1) = region.Centroid(1)
            movCenter(2) = 0
            origin(0) = 0
            origin(1) = 0
            origin(2) = 0
            ' With the centroid at the origin, the x and y axes become centroidal axes.
            ' Bounding-box coordinates are then distances from the centroid, and cutting at 0
            ' splits the section at those axes.
            region.Move(movCenter, origin)
            region.GetBoundingBox(ptmin, ptmax)

            ' When the first principal direction points along Y, the moments are swapped so that
            ' inertiaX always feeds Ix and inertiaY feeds Iy.
            If Round(Abs(region.PrincipalDirections(1)), 0) = 1 Then
                inertiaX = region.PrincipalMoments(1)
                inertiaY = region.PrincipalMoments(0)
            Else
                inertiaX = region.PrincipalMoments(0)
                inertiaY = region.PrincipalMoments(1)
            End If
            ' These are extreme-fibre distances from the centroid. For a box from (-30,-50) to
            ' (30,70), topFibre=70 and bottomFibre=50.
            rightFibre = Abs(ptmax(0))
            leftFibre = Abs(ptmin(0))
            topFibre = Abs(ptmax(1))
            bottomFibre = Abs(ptmin(1))

            ' The rectangle reaches 10 units past the bounding box on each side and runs from y=0
            ' down past the bottom edge, so subtracting it leaves only the part above the x axis.
            plist(0) = ptmin(0) - 10
            plist(1) = 0
            plist(2) = ptmax(0) + 10
            plist(3) = 0
            plist(4) = ptmax(0) + 10
            plist(5) = ptmin(1) - 10
            plist(6) = ptmin(0) - 10
            plist(7) = ptmin(1) - 10
            outline(0) = myDoc.ModelSpace.AddLightWeightPolyline(plist)
            outline(0).Closed = True
            myDoc.ModelSpace.AddRegion(outline)
            outline(0).Delete()

            ' The cutter is taken as the newest model-space entity because the return value of
            ' AddRegion is not kept.
            cutter = myDoc.ModelSpace.Item(myDoc.ModelSpace.Count - 1)
            part = region.Copy()
            part.Boolean(AcBooleanType.acSubtraction, cutter)
            ' The result is read back as the newest model-space entity, and its area times its
            ' centroid distance gives the first moment of the upper part.
            part = myDoc.ModelSpace.Item(myDoc.ModelSpace.Count - 1)
            areaAbove = part.Area
            yAbove = Abs(part.Centroid(1))
            part.Delete()

            ' The same cut mirrored: a rectangle from y=0 upward removes the top, leaving the part
            ' below the axis.
            plist(0) = ptmin(0) - 10
            plist(1) = 0
            plist(2) = ptmax(0) + 10
            plist(3) = 0
            plist(4) = ptmax(0) + 10
            plist(5) = ptmax(1) + 10
            plist(6) = ptmin(0) - 10
            plist(7) = ptmax(1) + 10
            outline(0) = myDoc.ModelSpace.AddLightWeightPolyline(plist)
            outline(0).Closed = True
            myDoc.ModelSpace.AddRegion(outline)
            outline(0).Delete()

            cutter = myDoc.ModelSpace.Item(myDoc.ModelSpace.Count - 1)
            part = region.Copy()
            part.Boolean(AcBooleanType.acSubtraction, cutter)
            part = myDoc.ModelSpace.Item(myDoc.ModelSpace.Count - 1)
            areaBelow = part.Area
            yBelow = Abs(part.Centroid(1))
            part.Delete()

            ' A rectangle from x=0 rightwards removes the right side, leaving the part left of the
            ' y axis.
            plist(0) = 0
            plist(1) = ptmin(1) - 10
            plist(2) = ptmax(0) + 10
            plist(3) = ptmin(1) - 10
            plist(4) = ptmax(0) + 10
            plist(5) = ptmax(1) + 10
            plist(6) = 0
            plist(7) = ptmax(1) + 10
            outline(0) = myDoc.ModelSpace.AddLightWeightPolyline(plist)
            outline(0).Closed = True
            myDoc.ModelSpace.AddRegion(outline)
            outline(0).Delete()

            cutter = myDoc.ModelSpace.Item(myDoc.ModelSpace.Count - 1)
            part = region.Copy()
            part.Boolean(AcBooleanType.acSubtraction, cutter)
            part = myDoc.ModelSpace.Item(myDoc.ModelSpace.Count - 1)
            areaLeft = part.Area
            xLeft = Abs(part.Centroid(0))
            part.Delete()

            ' A rectangle from x=0 leftwards removes the left side, leaving the right part.
            plist(0) = 0
            plist(1) = ptmin(1) - 10
            plist(2) = ptmin(0) - 10
            plist(3) = ptmin(1) - 10
            plist(4) = ptmin(0) - 10
            plist(5) = ptmax(1) + 10
            plist(6) = 0
            plist(7) = ptmax(1) + 10
            outline(0) = myDoc.ModelSpace.AddLightWeightPolyline(plist)
            outline(0).Closed = True
            myDoc.ModelSpace.AddRegion(outline)
            outline(0).Delete()

            cutter = myDoc.ModelSpace.Item(myDoc.ModelSpace.Count - 1)
            part = region.Copy()
            part.Boolean(AcBooleanType.acSubtraction, cutter)
            part = myDoc.ModelSpace.Item(myDoc.ModelSpace.Count - 1)
            areaRight = part.Area
            xRight = Abs(part.Centroid(0))
            part.Delete()

            ' Moves the region back to its original place and reads its bounding box again in
            ' drawing coordinates, for the zoom and selection window.
            region.Move(origin, movCenter)
            region.GetBoundingBox(ptmin, ptmax)
            Try
                ' Add throws when a set named mysel already exists, so the Catch deletes it and
                ' creates it again.
                pentset = myDoc.SelectionSets.Add("mysel")
            Catch
                myDoc.SelectionSets.Item("mysel").Delete()
                pentset = myDoc.SelectionSets.Add("mysel")
            End Try
            Dim zoomwin1(0 To 2) As Double
            Dim zoomwin2(0 To 2) As Double

            Dim dposition As Double

            ' Pads each side so that the window width equals (height+20) times the constant.
            ' Example: a region 100 wide and 200 tall gives (220*1.3703703703703705-100)/2 =
            ' 100.74, so the window is 301.48 wide and 220 high.
            dposition = Round(((ptmax(1) - ptmin(1) + 20) * 1.3703703703703705 - (ptmax(0) - ptmin(0))) / 2, 2)

            zoomwin1(0) = ptmin(0) - dposition
            zoomwin1(1) = ptmin(1) - 10
            zoomwin1(2) = ptmin(2)
            zoomwin2(0) = ptmax(0) + dposition
            zoomwin2(1) = ptmax(1) + 10
            zoomwin2(2) = ptmax(2)
            myCad.ZoomWindow(zoomwin1, zoomwin2)

            ' Everything inside the zoom window is selected, so neighbouring entities are exported
            ' along with the region.
            pentset.Select(AcSelect.acSelectionSetWindow, zoomwin1, zoomwin2)
            ' Export adds the wmf extension, producing the xc.wmf file that the next lines open.
            myDoc.Export(Me.m_path & "\xc", "wmf", pentset)
            ' Loading the file as a Metafile throws on an unreadable file, which reaches the outer
            ' Catch before any values are stored; it is disposed at once so the file can be opened
            ' again.
            Dim xcMetafile As System.Drawing.Imaging.Metafile = System.Drawing.Image.FromFile(System.IO.Path.Combine(Me.m_path, "xc.wmf"))
            xcMetafile.Dispose()
            Dim objFs As New System.IO.FileStream(Me.m_path & "\xc.wmf", System.IO.FileMode.Open)
            Dim objReader As New System.IO.BinaryReader(objFs)
            Dim bytXc() As Byte = objReader.ReadBytes(objFs.Length)
            objReader.Close()
            objFs.Close()
            objFs = Nothing
            ' The image is kept only as bytes, so the temporary file is removed.
            If System.IO.File.Exists(Me.m_path & "\xc.wmf") Then
                System.IO.File.Delete(Me.m_path & "\xc.wmf")
            End If
            With Me.myXc
                ' Inertias are divided by 10000, and section moduli and first moments by 1000,
                ' then rounded to three places. Example for a centred 100×200 rectangle: Ix =
                ' 100·200³/12 ≈ 66,666,666.7 → 6666.667, Wx1 = Ix/100/1000 = 666.667, Sx1 =
                ' 10000·50/1000 = 500.
                .Ix = Round(inertiaX / 10000, 3)   '惯性矩
                .Iy = Round(inertiaY / 10000, 3)   '惯性矩
                .Wx1 = Round(inertiaX / topFibre / 1000, 3)
                .Wx2 = Round(inertiaX / bottomFibre / 1000, 3)
                .Wy1 = Round(inertiaY / rightFibre / 1000, 3)
                .Wy2 = Round(inertiaY / leftFibre / 1000, 3)
                .Sx1 = Round(areaAbove * yAbove / 1000, 3)
                .Sx2 = Round(areaAbove * yAbove / 1000, 3)
                .Sy1 = Round(areaLeft * xLeft / 1000, 3)
                .Sy2 = Round(areaRight * xRight / 1000, 3)
                .Area = Round(region.Area, 3)
                .xcImage = bytXc
            End With
            myDoc.Utility.Prompt(vbNewLine & "计算完毕,请切换到主界面进行型材管理!")
            ' Minimizing AutoCAD returns the user to the main window.
            myCad.WindowState = AcWindowState.acMin
            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "系统提示")

        End Try
    End Sub
    ''' <summary>
    ''' Returns the same instance that Run fills, so callers see the latest results.
    ''' </summary>
    Public ReadOnly Property acXc() As xcProperty.xcProperty
        Get
            Return myXc
        End Get
    End Property

    Public Sub showXcInfo()
        ' Skips the dialog unless a positive area has been stored.
        If myXc.Area <= 0 Then
            Exit Sub
        End If
        With New info
            .xcPath = Me.m_path
            .acXc = Me.myXc
            .ShowDialog()
        End With
    End Sub
End Class
