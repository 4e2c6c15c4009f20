' A dialog that lists the subfolders of xcPath and the .sec files in the chosen one, shows acXc in
' a property grid with its preview image, and saves acXc as a .sec file. xcPath and acXc must be
' set before the form loads: loading fills the folder list, choosing a folder fills the name list,
' and Save writes the file.
Imports System.IO

Public Class info
    Public xcPath As String
    Public acXc As xcProperty.xcProperty

    Private Sub info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Directory.Exists(xcPath) = True Then
            Dim aDir() As String = Directory.GetDirectories(xcPath)
            For Each xcdir As String In aDir
                ' Only the last path segment is listed, so "D:\sec\Steel" becomes "Steel"; later
                ' paths rebuild the full path from xcPath.
                Dim sWork() As String = xcdir.Split(Path.DirectorySeparatorChar)
                xcXL.Items.Add(sWork(sWork.Length - 1))
            Next
        Else
            MsgBox("指定型材存储目录不存在!", MsgBoxStyle.Exclamation, "系统提示")
            Me.Close()
            ' Closing inside Load does not stop this handler, so without this exit the grid and
            ' preview steps would run against the missing folder.
            Exit Sub
        End If
        xcPro.SelectedObject = acXc
        xcPro.Refresh()

        ' The preview bytes go through temp.wmf in xcPath, which overwrites any file of that name.
        ' The image is read from memory, so it holds no lock on the file that is deleted next.
        Dim xcWmf As New FileStream(xcPath + "\temp.wmf", FileMode.Create, FileAccess.Write)
        Dim xcWri As New BinaryWriter(xcWmf)
        xcWri.Write(acXc.xcImage)
        xcWri.Close()
        xcWmf.Close()
        xcWmf = Nothing
        xcImage.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(Path.Combine(xcPath, "temp.wmf"))))
        If File.Exists(xcPath + "\temp.wmf") = True Then File.Delete(xcPath + "\temp.wmf")

    End Sub

    Private Sub xcXL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcXL.SelectedIndexChanged
        ' The folder box can hold typed text, so a folder that does not exist leaves the name list
        ' as it was.
        If Directory.Exists(xcPath + "\" + xcXL.Text) = True Then
            xcName.Items.Clear()
            Dim aFile() As String = Directory.GetFiles(xcPath + "\" + xcXL.Text, "*.sec")
            For Each xcFile As String In aFile
                xcName.Items.Add(Path.GetFileNameWithoutExtension(xcFile))
            Next
        End If
    End Sub

    Private Sub coClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles coClose.Click
        Me.Close()
    End Sub

    Private Sub coSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles coSave.Click
        If xcXL.Text = "" OrElse xcName.Text = "" Then
            MsgBox("参数填写不完整!", MsgBoxStyle.Exclamation, "系统提示")
        Else
            ' A typed folder name that does not exist yet is created here, so saving can start a
            ' new folder.
            If Directory.Exists(xcPath + "\" + xcXL.Text) = False Then Directory.CreateDirectory(xcPath + "\" + xcXL.Text)
            Dim acXcFile As String = xcPath + "\" + xcXL.Text + "\" + xcName.Text + ".sec"
            If File.Exists(acXcFile) = True Then
                ' Choosing No returns without saving and keeps the existing file.
                If MsgBox("文件已存在,是否替换现有文件?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "系统提示") = MsgBoxResult.Yes Then
                    File.Delete(acXcFile)
                Else
                    Exit Sub
                End If
            End If
            acXc.SaveToFile(acXcFile)
        End If
    End Sub
End Class
