''' <summary>
''' Lets the user pick layers: on load it lists the active drawing's layer names in five combo
''' boxes, and its buttons close it with an OK or Cancel DialogResult for the caller to read.
''' </summary>
Public Class layerSelect
    ''' <summary>
    ''' Must be set before the form loads, since the Load handler reads the layers through it.
    ''' </summary>
    Public myCad As Autodesk.AutoCAD.Interop.AcadApplication

    Private Sub layerSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Layers are read by index from 0 to Count - 1, and each name goes into all five boxes in
        ' drawing order.
        For i As Integer = 0 To myCad.ActiveDocument.Layers.Count - 1

            ComboBox1.Items.Add(myCad.ActiveDocument.Layers.Item(i).Name)
            ComboBox2.Items.Add(myCad.ActiveDocument.Layers.Item(i).Name)
            ComboBox3.Items.Add(myCad.ActiveDocument.Layers.Item(i).Name)
            ComboBox4.Items.Add(myCad.ActiveDocument.Layers.Item(i).Name)
            ComboBox5.Items.Add(myCad.ActiveDocument.Layers.Item(i).Name)
        Next
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
