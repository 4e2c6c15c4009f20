Namespace xcProperty
    ''' <summary>
    ''' The section properties of one profile, shown in the info dialog and saved as its .sec file.
    ''' </summary>
    Public Class xcProperty
        Public Property Ix As Double
        Public Property Iy As Double
        Public Property Wx1 As Double
        Public Property Wx2 As Double
        Public Property Wy1 As Double
        Public Property Wy2 As Double
        Public Property Sx1 As Double
        Public Property Sx2 As Double
        Public Property Sy1 As Double
        Public Property Sy2 As Double
        Public Property Area As Double
        Public Property xcImage As Byte()

        Public Sub SaveToFile(ByVal path As String)
            Using xcFs As System.IO.FileStream = System.IO.File.Create(path)
                Dim xcXml As New System.Xml.Serialization.XmlSerializer(GetType(xcProperty))
                xcXml.Serialize(xcFs, Me)
            End Using
        End Sub
    End Class
End Namespace
