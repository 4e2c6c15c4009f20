Imports System.Drawing.Imaging
Imports sectionR18

''' <summary>
''' Checks the section calculation on drawings whose picks follow file order: all eleven values for
''' a hollow and a T section, a skipped line, a cancelled pick, and the warning when no drawing is
''' open.
''' </summary>
Public Class ShowInfoTests
    Private Shared Function Values(ByVal xc As xcProperty.xcProperty) As Double()
        Return {xc.Area, xc.Ix, xc.Iy, xc.Wx1, xc.Wx2, xc.Wy1, xc.Wy2, xc.Sx1, xc.Sx2, xc.Sy1, xc.Sy2}
    End Function

    <Fact>
    Sub WithoutAutoCadWarnsAndDoesNothing()
        ' With ACAD_DRAWING cleared, attaching fails, so one message box appears, hasRun is false,
        ' and Area stays 0.
        Environment.SetEnvironmentVariable("ACAD_DRAWING", Nothing)
        Dim xc As showInfo = Nothing
        Dim seen = Ui.Run(Sub()
                              xc = New showInfo(IO.Path.GetTempPath())
                              xc.Run()
                              xc.showXcInfo()
                          End Sub, Answer(DialogResult.OK))
        Assert.Equal({"计算截面特性,请先运行Auto CAD!"}, seen)
        Assert.False(xc.hasRun)
        Assert.Equal(0, xc.acXc.Area)
    End Sub

    <Fact>
    Sub RunPassesOverALineAndComputesTheRegion()
        ' The line is picked first and passed over. Afterwards model space still holds just two
        ' entities, the region's box stays at 0,0 to 60,100, and no xc.wmf is left behind.
        Dim folder As String = Open("line -100,0 -40,0", Hollow)
        Dim xc As showInfo = Calculated(folder)
        Assert.Equal({2800, 329.333, 137.333, 65.867, 65.867, 45.778, 45.778, 43, 43, 29, 29}, Values(xc.acXc))
        Assert.IsType(Of Metafile)(Image.FromStream(New IO.MemoryStream(xc.acXc.xcImage)))
        Dim space = RunningCad().ActiveDocument.ModelSpace
        Assert.Equal(2, space.Count)
        Dim region As Autodesk.AutoCAD.Interop.Common.AcadRegion = space.Item(1)
        Dim min As Object = Nothing, max As Object = Nothing
        region.GetBoundingBox(min, max)
        Assert.Equal({0.0, 0.0, 60.0, 100.0}, {min(0), min(1), max(0), max(1)})
        Assert.False(IO.File.Exists(IO.Path.Combine(folder, "xc.wmf")))
    End Sub

    <Theory>
    <InlineData("region 0,0 100,0 100,60 0,60 | 10,10 90,10 90,50 10,50", 2800, 137.333, 329.333, 45.778, 45.778, 65.867, 65.867, 29, 29, 43, 43)>
    <InlineData("region 40,0 60,0 60,80 100,80 100,100 0,100 0,80 40,80", 3600, 314.222, 172, 97.517, 46.361, 34.4, 34.4, 45.938, 45.938, 29, 29)>
    Sub RunTakesEachMomentAboutItsOwnAxis(ByVal section As String, ByVal ParamArray expected() As Double)
        ' In the T, a 100×20 flange at y 90 and a 20×80 stem at y 40 put the centroid at
        ' 244,000/3600 ≈ 67.78, so Wx1 = 3,142,222/32.22 ≈ 97,517 (shown as 97.517), and Wx2
        ' divides by 67.78 instead.
        Assert.Equal(expected, Values(Calculated(Open(section)).acXc))
    End Sub

    <Fact>
    Sub RunEndsWhenThePickIsCancelled()
        ' The line is picked and then the empty pick queue cancels, so Area stays 0.
        Assert.Equal(0, Calculated(Open("layer 0", "line 0,0 10,10")).acXc.Area)
    End Sub

    <Fact>
    Sub SecondRunReplacesTheSelectionSetLeftByTheFirst()
        Dim xc As showInfo = Calculated(Open(Hollow, "region 0,0 10,0 10,10 0,10"))
        Ui.Run(Sub() xc.Run(), Answer(DialogResult.OK))
        ' The second Run gets the next pick, the 10×10 square.
        Assert.Equal(100, xc.acXc.Area)
    End Sub
End Class
