Imports Autodesk.AutoCAD.Interop

' The part of a larger program that calls sectionR18: calculates a section in the running AutoCAD,
' shows and saves it, then asks for the layers of the members. The argument is the profile folder.
Module Program
    Sub Main(ByVal args() As String)
        Dim xc As New sectionR18.showInfo(args(0))
        If xc.hasRun Then
            xc.Run()
            xc.showXcInfo()
        End If
        Dim layers As New sectionR18.layerSelect
        layers.myCad = GetObject(, "AutoCAD.Application.18")
        Console.WriteLine(layers.ShowDialog().ToString())
    End Sub
End Module
