' Test helper: starts the program as its start does (My.Application with the default instance of
' MiriDex as main form) on a UI thread of its own, runs test code on that thread, raises the mouse
' and scroll events a user makes and answers file dialogs on the Xvfb display.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Program
    Public App As Global.PanoExif.My.MyApplication
    Private uiThread As Threading.Thread

    ''' <summary>Starts the program anew; clean drops the stored settings first.</summary>
    Public Sub Start(Optional ByVal locale As String = "en_US.UTF-8", Optional ByVal clean As Boolean = True)
        Quit()
        If clean Then Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\SymeRio", False)
        LocaleName.Write(locale)
        ' A new process would start with the module's first values.
        GetType(Init).TypeInitializer.Invoke(Nothing, Nothing)
        Init.Flag = Nothing
        Dim a As New Global.PanoExif.My.MyApplication()
        uiThread = New Threading.Thread(Sub() a.Run(New String() {}))
        uiThread.SetApartmentState(Threading.ApartmentState.STA)
        uiThread.Start()
        For i = 1 To 600
            ' Load has filled the texts.
            If Init.msg(0, 0) IsNot Nothing Then Exit For
            Threading.Thread.Sleep(50)
        Next
        App = a
        Ui(Sub() Application.DoEvents())
    End Sub

    ''' <summary>Closes the main window as a user does, which ends the program.</summary>
    Public Sub Quit()
        If App Is Nothing Then Return
        If uiThread.IsAlive Then Main.BeginInvoke(New Action(Sub() Main.Close()))
        uiThread.Join(30000)
        App = Nothing
    End Sub

    Public ReadOnly Property Main As Global.PanoExif.MiriDex
        Get
            Return CType(App.ApplicationContext.MainForm, Global.PanoExif.MiriDex)
        End Get
    End Property

    Public Sub Ui(ByVal action As Action)
        Main.Invoke(action)
    End Sub

    Public Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Main.Invoke(f), T)
    End Function

    ''' <summary>Runs action, which opens a file dialog, and types path into that dialog.</summary>
    Public Sub Answer(ByVal action As Action, ByVal path As String)
        Dim r = Main.BeginInvoke(action)
        Threading.Thread.Sleep(2000)
        Xdo("type --delay 20 """ & path & """")
        Xdo("key Return")
        Main.EndInvoke(r)
    End Sub

    Private Sub Xdo(ByVal args As String)
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>Raises a mouse event ("Down", "Move", "Up", "Wheel") on a control as a user makes it.</summary>
    Public Sub Mouse(ByVal c As Control, ByVal what As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal delta As Integer = 0)
        Dim b = If(what = "Move" Or what = "Wheel", MouseButtons.None, MouseButtons.Left)
        GetType(Control).GetMethod("OnMouse" & what, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New MouseEventArgs(b, 1, x, y, delta)})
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

    ''' <summary>Raises a click on a control as a user's click does.</summary>
    Public Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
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
        GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(t, {EventArgs.Empty})
    End Sub
End Module
