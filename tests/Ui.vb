Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a job as the caller would, on a thread of its own, and plays the user: a timer hands the
''' newest open form to each step in turn. A step returns what to do with that form, or Nothing
''' to wait for another. The job fails when it outlasts its time or leaves a step unused.
''' </summary>
Module Ui
    Private messages As List(Of String)

    Function Run(ByVal job As Action, ByVal ParamArray steps() As Func(Of Form, Action)) As List(Of String)
        messages = New List(Of String)
        Dim done As Integer = 0
        Dim failure As Exception = Nothing
        Dim worker As New Thread(
            Sub()
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler timer.Tick,
                    Sub()
                        Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
                        If top Is Nothing OrElse done >= steps.Length Then Return
                        Dim act As Action = steps(done)(top)
                        If act Is Nothing Then Return
                        done += 1
                        ' Acting after the tick lets the timer tick again inside a dialog it opens.
                        top.BeginInvoke(New MethodInvoker(
                            Sub()
                                Try
                                    act()
                                Catch ex As Exception
                                    failure = ex
                                    done = steps.Length
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        f.Close()
                                    Next
                                End Try
                            End Sub))
                    End Sub
                timer.Start()
                Try
                    job()
                Catch ex As Exception
                    failure = ex
                End Try
                timer.Dispose()
            End Sub) With {.IsBackground = True}
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        Assert.True(worker.Join(TimeSpan.FromSeconds(30)), "timed out with a dialog open")
        Assert.True(failure Is Nothing, failure?.ToString())
        Assert.Equal(steps.Length, done)
        Return messages
    End Function

    ' Notes a message box's text and answers it.
    Function Answer(ByVal result As DialogResult) As Func(Of Form, Action)
        Return Function(f) If(f.GetType().Name <> "MessageBoxForm", Nothing, CType(
            Sub()
                messages.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                f.DialogResult = result
            End Sub, Action))
    End Function

    Function OnForm(ByVal name As String, ByVal act As Action(Of Form)) As Func(Of Form, Action)
        Return Function(f) If(f.Name <> name, Nothing, CType(Sub() act(f), Action))
    End Function

    Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return f.Controls.Find(name, True).Single()
    End Function

    Sub Press(ByVal f As Form, ByVal text As String)
        f.Controls.OfType(Of Button).Single(Function(b) b.Text = text).PerformClick()
    End Sub
End Module

Module Drawings
    Public Const Hollow As String = "region 0,0 60,0 60,100 0,100 | 10,10 50,10 50,90 10,90"

    ''' <summary>
    ''' Opens the drawing in the stand-in AutoCAD and returns a new, empty profile folder.
    ''' </summary>
    Function Open(ByVal ParamArray rows() As String) As String
        Dim drawing As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(drawing, rows)
        Environment.SetEnvironmentVariable("ACAD_DRAWING", drawing)
        Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    End Function

    Function RunningCad() As Autodesk.AutoCAD.Interop.AcadApplication
        Return Autodesk.AutoCAD.Interop.GetObject(, "AutoCAD.Application.18")
    End Function

    ''' <summary>
    ''' Calculates the first region of the drawing, answering Run's information box.
    ''' </summary>
    Function Calculated(ByVal folder As String) As sectionR18.showInfo
        Dim xc As sectionR18.showInfo = Nothing
        Ui.Run(Sub()
                   xc = New sectionR18.showInfo(folder)
                   xc.Run()
               End Sub, Answer(DialogResult.OK))
        Return xc
    End Function
End Module
