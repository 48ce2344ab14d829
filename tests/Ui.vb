Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Threading
Imports Microsoft.VisualBasic.ApplicationServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's forms as a user would: one UI thread, named controls, clicks.</summary>
Friend Module Ui
    ''' <summary>Runs the body on a single-threaded apartment thread and rethrows what it throws.</summary>
    Sub RunSta(body As Action)
        Dim failure As Exception = Nothing
        Dim worker As New Thread(Sub()
                                     Try
                                         body()
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                 End Sub)
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        worker.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ''' <summary>Gives the program the command line it would have been started with.</summary>
    Sub SetCommandLine(ParamArray args As String())
        Dim myProject = GetType(fileEnveloped.Form1).Assembly.GetType("fileEnveloped.My.MyProject")
        Dim app = myProject.GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).
            SetValue(app, New ReadOnlyCollection(Of String)(args))
    End Sub

    ''' <summary>Opens the main window as the program does, started with the given arguments.</summary>
    Function OpenMainWindow(ParamArray args As String()) As fileEnveloped.Form1
        SetCommandLine(args)
        Dim form As New fileEnveloped.Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Clicks the stop button once, at the first DoEvents of the next run (its scan's first file).</summary>
    Sub StopDuringNextRun(form As Form, stopButton As String)
        form.BeginInvoke(New Action(Sub() Find(Of Button)(form, stopButton).PerformClick()))
    End Sub

    ''' <summary>
    ''' Clicks the button; every message box the click opens is read and closed by a timer that
    ''' ticks inside the box's own loop. Returns the boxes' texts in order.
    ''' </summary>
    Function Click(form As Form, button As String) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form).ToList()
                                       Dim text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       texts.Add(If(text Is Nothing, box.Text, CStr(text.GetValue(box))))
                                       box.Close()
                                   Next
                               End Sub
        timer.Start()
        Find(Of Button)(form, button).PerformClick()
        timer.Stop()
        Return texts
    End Function
End Module
