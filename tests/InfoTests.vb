Imports System.Drawing.Imaging
Imports sectionR18

''' <summary>
''' Drives the profile info dialog on a calculated hollow rectangle: saving needs both names,
''' creates the series folder, writes XML that reads back equal and asks before replacing; series
''' come from subfolders and names from their .sec files.
''' </summary>
Public Class InfoTests
    Private Shared Function Saved(ByVal file As String) As xcProperty.xcProperty
        Using s As IO.Stream = IO.File.OpenRead(file)
            Return New Xml.Serialization.XmlSerializer(GetType(xcProperty.xcProperty)).Deserialize(s)
        End Using
    End Function

    Private Shared Function Fill(ByVal series As String, ByVal name As String, Optional ByVal check As Action = Nothing) As Func(Of Form, Action)
        Return OnForm("info", Sub(f)
                                  If check IsNot Nothing Then check()
                                  Find(Of ComboBox)(f, "xcXL").Text = series
                                  Find(Of ComboBox)(f, "xcName").Text = name
                                  Press(f, "保 存")
                              End Sub)
    End Function

    <Fact>
    Sub SaveAsksForBothNamesAndBeforeReplacing()
        Dim folder As String = Open(Hollow)
        Dim xc As showInfo = Calculated(folder)
        Dim file As String = IO.Path.Combine(folder, "new series", "p1.sec")
        ' Five saves follow: a blank series and then a blank name each warn, the third creates the
        ' folder, the fourth (after Area is set to 1) is refused with No, and the fifth is
        ' accepted with Yes.
        Dim seen = Ui.Run(AddressOf xc.showXcInfo,
            Fill("", "p1"), Answer(DialogResult.OK),
            Fill("new series", ""), Answer(DialogResult.OK),
            Fill("new series", "p1", Sub() Assert.False(IO.Directory.Exists(IO.Path.GetDirectoryName(file)))),
            Fill("new series", "p1", Sub()
                                         Dim back = Saved(file)
                                         ' Hollow is 60×100 less 40×80, so area is 6000 − 3200 =
                                         ' 2800 and Ix = (60·100³ − 40·80³)/12 = 3,293,333, shown
                                         ' as 329.333; Wx2 is that over 50, and Sy1 = 3000·15 −
                                         ' 1600·10 = 29,000, shown as 29.
                                         Assert.Equal({2800, 329.333, 65.867, 29}, {back.Area, back.Ix, back.Wx2, back.Sy1})
                                         Assert.Equal(xc.acXc.xcImage, back.xcImage)
                                         xc.acXc.Area = 1
                                     End Sub), Answer(DialogResult.No),
            Fill("new series", "p1", Sub() Assert.Equal(2800, Saved(file).Area)), Answer(DialogResult.Yes),
            OnForm("info", Sub(f) Press(f, "关 闭")))
        Assert.Equal({"参数填写不完整!", "参数填写不完整!", "文件已存在,是否替换现有文件?", "文件已存在,是否替换现有文件?"}, seen)
        Assert.Equal(1, Saved(file).Area)
    End Sub

    <Fact>
    Sub ListsSeriesAndTheirNamesAndShowsThePreview()
        Dim folder As String = Open(Hollow)
        Dim xc As showInfo = Calculated(folder)
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "B"))
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "A"))
        ' Because notes.txt sits among the .sec files and only two names are listed, only .sec
        ' files count, and they appear without their extension.
        For Each name As String In {"p1.sec", "p2.sec", "notes.txt"}
            IO.File.WriteAllText(IO.Path.Combine(folder, "A", name), "")
        Next
        Ui.Run(AddressOf xc.showXcInfo, OnForm("info",
            Sub(f)
                Dim series = Find(Of ComboBox)(f, "xcXL"), names = Find(Of ComboBox)(f, "xcName")
                Assert.Equal({"A", "B"}, series.Items.Cast(Of String).OrderBy(Function(s) s))
                Assert.IsType(Of Metafile)(Find(Of PictureBox)(f, "xcImage").Image)
                series.SelectedItem = "A"
                Assert.Equal({"p1", "p2"}, names.Items.Cast(Of String).OrderBy(Function(s) s))
                ' Typing a series that has no folder leaves the previous names in the list.
                series.Text = "C"
                Assert.Equal(2, names.Items.Count)
                Press(f, "关 闭")
            End Sub))
    End Sub

    <Fact>
    Sub MissingProfileFolderClosesTheDialog()
        Dim folder As String = Open(Hollow)
        Dim xc As showInfo = Calculated(folder)
        ' Once the folder is gone, one message box is answered and no info form step is needed.
        IO.Directory.Delete(folder, True)
        Assert.Equal({"指定型材存储目录不存在!"}, Ui.Run(AddressOf xc.showXcInfo, Answer(DialogResult.OK)))
    End Sub
End Class
