Imports sectionR18

''' <summary>
''' Checks that each of the layer dialog's five boxes lists the drawing's layers in file order with
''' nothing selected, and that the pressed button's result comes back from ShowDialog.
''' </summary>
Public Class LayerSelectTests
    <Theory>
    <InlineData("确 定", DialogResult.OK)>
    <InlineData("取 消", DialogResult.Cancel)>
    Sub ListsTheDrawingsLayersInEachBox(ByVal button As String, ByVal result As DialogResult)
        Open("layer 0", "layer frame", "layer mullion", Hollow)
        Dim layers As New layerSelect With {.myCad = RunningCad()}
        Dim answer As DialogResult
        Ui.Run(Sub() answer = layers.ShowDialog(), OnForm("layerSelect",
            Sub(f)
                Dim boxes = f.Controls.OfType(Of ComboBox).ToList()
                Assert.Equal(5, boxes.Count)
                For Each box In boxes
                    Assert.Equal({"0", "frame", "mullion"}, box.Items.Cast(Of String))
                    Assert.Equal(-1, box.SelectedIndex)
                Next
                ' The button pressed here decides the DialogResult that is checked after the
                ' dialog closes.
                Press(f, button)
            End Sub))
        Assert.Equal(result, answer)
    End Sub
End Class
