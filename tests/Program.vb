' Test helper: starts the program as its start does (My.Application with the default instance of
' MiriDex as main form) on a UI thread of its own, runs test code on that thread, raises the mouse
' and scroll events a user makes and answers file dialogs on the Xvfb display.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Program
    Public App As Global.PanoExif.My.MyApplication
    ' One UI thread runs every start in turn, and a timer on it runs the tests' calls there:
    ' Mono's Control.Invoke at times runs a call on the calling thread, whose default
    ' instances are other forms.
    Private ReadOnly starts As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly calls As New Concurrent.ConcurrentQueue(Of UiCall)
    Private uiThread As Threading.Thread
    Private ReadOnly ended As New Threading.AutoResetEvent(False)

    Public Class UiCall
        Public Work As Action
        Public Err As Exception
        Public ReadOnly Done As New Threading.ManualResetEventSlim()

        ''' <summary>Waits for the call and hands on what it threw.</summary>
        Public Sub Wait()
            If Not Done.Wait(180000) Then Throw New TimeoutException("no answer from the UI thread")
            If Err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Err).Throw()
        End Sub
    End Class

    ''' <summary>Starts the program anew; clean drops the stored settings first.</summary>
    Public Sub Start(Optional ByVal locale As String = "en_US.UTF-8", Optional ByVal clean As Boolean = True)
        Quit()
        If clean Then Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\SymeRio", False)
        LocaleName.Write(locale)
        ' A new process would start with the module's first values.
        GetType(Init).TypeInitializer.Invoke(Nothing, Nothing)
        Init.Flag = Nothing
        If uiThread Is Nothing Then
            uiThread = New Threading.Thread(AddressOf UiLoop) With {.IsBackground = True}
            uiThread.SetApartmentState(Threading.ApartmentState.STA)
            uiThread.Start()
        End If
        Dim a As New Global.PanoExif.My.MyApplication()
        starts.Add(Sub()
                       a.Run(New String() {})
                       ' The process would end here, and with it every other window.
                       For Each f In Application.OpenForms.Cast(Of Form).ToList()
                           f.Dispose()
                       Next
                       ended.Set()
                   End Sub)
        App = a
        ' The timer runs calls only from the message loop, so Load is over by then.
        Ui(Sub() Assert.EndsWith(Init.version, Main.Text))
    End Sub

    Private Sub UiLoop()
        Dim t As New Timer() With {.Interval = 20}
        AddHandler t.Tick, Sub()
                               Dim c As UiCall = Nothing
                               While calls.TryDequeue(c)
                                   Try
                                       c.Work()
                                   Catch ex As Exception
                                       c.Err = ex
                                   End Try
                                   c.Done.Set()
                               End While
                           End Sub
        t.Start()
        For Each run In starts.GetConsumingEnumerable()
            run()
        Next
    End Sub

    ''' <summary>Closes the main window as a user does, which ends the program.</summary>
    Public Sub Quit()
        If App Is Nothing Then Return
        Post(Sub() Main.Close())
        ended.WaitOne(30000)
        App = Nothing
    End Sub

    Public ReadOnly Property Main As Global.PanoExif.MiriDex
        Get
            Return CType(App.ApplicationContext.MainForm, Global.PanoExif.MiriDex)
        End Get
    End Property

    ''' <summary>Runs work on the UI thread without waiting for it.</summary>
    Public Function Post(ByVal work As Action) As UiCall
        Dim c As New UiCall With {.Work = work}
        calls.Enqueue(c)
        Return c
    End Function

    Public Sub Ui(ByVal work As Action)
        Post(work).Wait()
    End Sub

    Public Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Dim r As T
        Ui(Sub() r = f())
        Return r
    End Function

    ''' <summary>Runs work, which opens a file dialog, and types path into that dialog.</summary>
    Public Sub Answer(ByVal work As Action, ByVal path As String)
        Dim c = Post(work)
        Threading.Thread.Sleep(2000)
        Xdo("type --delay 20 """ & path & """")
        Xdo("key Return")
        c.Wait()
    End Sub

    Private Sub Xdo(ByVal args As String)
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>Raises a mouse event ("Down", "Move", "Up", "Wheel") on a control as a user makes it.</summary>
    Public Sub Mouse(ByVal c As Control, ByVal what As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal delta As Integer = 0)
        Dim b = If(what = "Move" Or what = "Wheel", MouseButtons.None, MouseButtons.Left)
        Raise(c, "OnMouse" & what, New MouseEventArgs(b, 1, x, y, delta))
    End Sub

    ''' <summary>Drags from one point to another in steps, as a user does.</summary>
    Public Sub Drag(ByVal c As Control, ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer)
        Mouse(c, "Move", x0, y0)
        Mouse(c, "Down", x0, y0)
        For s = 1 To 4
            Mouse(c, "Move", x0 + (x1 - x0) * s \ 4, y0 + (y1 - y0) * s \ 4)
        Next
        Mouse(c, "Up", x1, y1)
    End Sub

    ''' <summary>Raises an event of a control through its protected On... method, as Windows Forms does.</summary>
    Public Sub Raise(ByVal c As Control, ByVal onEvent As String, ByVal e As EventArgs)
        c.GetType().GetMethod(onEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>Raises a click on a control as a user's click does.</summary>
    Public Sub Click(ByVal c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Clicks a tab of the main window: the tab is selected, then the click is raised.</summary>
    Public Sub Choose(ByVal tab As Integer)
        Main.TabControl.SelectedIndex = tab
        Click(Main.TabControl)
    End Sub

    ''' <summary>Reads a private field of the program.</summary>
    Public Function Field(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(o)
    End Function

    ''' <summary>Writes a test picture (PNG, or JPEG for a .jpg name) in a folder of its own.</summary>
    Public Function Picture(ByVal name As String, ByVal w As Integer, ByVal h As Integer, ByVal draw As Action(Of Graphics)) As String
        Dim path = IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "panotest", Guid.NewGuid().ToString("N"))).FullName, name)
        Using b As New Bitmap(w, h), g = Graphics.FromImage(b)
            draw(g)
            b.Save(path, If(path.EndsWith(".jpg"), Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Png))
        End Using
        Return path
    End Function

    ''' <summary>Runs the machine's ExifTool and returns what it prints.</summary>
    Public Function ExifTool(ByVal ParamArray args As String()) As String
        Dim i = New ProcessStartInfo("exiftool", String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(i)
            Dim o = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return o
        End Using
    End Function

    ''' <summary>Waits up to 30 s for a file that ExifTool makes in the background.</summary>
    Public Function Made(ByVal path As String) As Boolean
        For i = 1 To 300
            If IO.File.Exists(path) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(300)
        Return IO.File.Exists(path)
    End Function

    ''' <summary>Loads a panorama as "select Panorama source" does once its dialog is answered.</summary>
    Public Sub Load(ByVal path As String)
        Ui(Sub()
               Init.fo = path
               Main.load2()
           End Sub)
    End Sub

    ''' <summary>Moves a track bar to value as a user's scroll does.</summary>
    Public Sub Scroll(ByVal t As TrackBar, ByVal value As Integer)
        t.Value = value
        Raise(t, "OnScroll", EventArgs.Empty)
    End Sub
End Module
