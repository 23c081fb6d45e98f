' Helpers for the tests: every test body runs beside the program's own folders,
' with a timer that answers message boxes and dialogs as a user does.
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Album

    Private ReadOnly Steps As New List(Of Object)()
    Private OpenTicks As Integer

    ''' <summary>The texts of the message boxes answered in this test; one nobody expected starts with "!".</summary>
    Public ReadOnly Texts As New List(Of String)()

    Public ReadOnly Property AppDir() As String
        Get
            Return GetAppPath()
        End Get
    End Property

    Public ReadOnly Property AlbumDir() As String
        Get
            Return Path.Combine(AppDir, "Picture", "Trip", "Beach")
        End Get
    End Property

    Public Function DataFile(ByVal Name As String) As String
        Return Path.Combine(Path.GetDirectoryName(GetType(Album).Assembly.Location), "data", Name)
    End Function

    ''' <summary>Runs a test body, after clearing what earlier tests left, with the timer answering.</summary>
    Public Sub OnUi(ByVal Body As Action)
        Reset()
        Environment.CurrentDirectory = AppDir
        Dim Invoker As New Control()
        Invoker.CreateControl()
        Dim Poster As New TickPoster With {.Owner = Invoker}
        Dim Posting As New Thread(AddressOf Poster.Run) With {.IsBackground = True}
        Posting.Start()
        Try
            Body()
        Finally
            Invoker.Dispose()
            Reset()
        End Try
    End Sub

    Private Sub Reset()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Dispose()
        Next
        For Each d As String In {"Picture", "Temp"}
            If Directory.Exists(Path.Combine(AppDir, d)) Then Directory.Delete(Path.Combine(AppDir, d), True)
        Next
        File.Delete(Path.Combine(AppDir, "salbum.ini"))
        File.Delete(Path.Combine(AppDir, "autorun.inf"))
        Steps.Clear()
        Texts.Clear()
        Tool.lngErrNo = 0
        Tool.CateOKF = False
        Tool.AlbumOKF = False
    End Sub

    ''' <summary>
    ''' What the user does next, in order: a String answers the next message box with that button,
    ''' a Func(Of Boolean) is called on each tick until it returns True.
    ''' </summary>
    Public Sub Expect(ByVal ParamArray Items() As Object)
        Steps.AddRange(Items)
    End Sub

    Public Function Pending() As Integer
        Return Steps.Count
    End Function

    Friend Sub Tick()
        Dim Box As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
        If Steps.Count > 0 AndAlso TypeOf Steps(0) Is String Then
            If Box Is Nothing Then Exit Sub
            Dim Button As String = CStr(Steps(0))
            Steps.RemoveAt(0)
            Texts.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
            Click(Box, Button)
        ElseIf Box IsNot Nothing Then
            ' A message box that no step expects is answered after a second, so no test hangs.
            OpenTicks += 1
            If OpenTicks < 10 Then Exit Sub
            OpenTicks = 0
            Texts.Add("!" & CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
            Box.Close()
        ElseIf Steps.Count > 0 Then
            Dim Action As Func(Of Boolean) = CType(Steps(0), Func(Of Boolean))
            Steps.RemoveAt(0)
            If Not Action() Then Steps.Insert(0, Action)
        End If
    End Sub

    ''' <summary>Clicks the button with this text among the form's controls.</summary>
    Public Sub Click(ByVal Owner As Control, ByVal Text As String)
        Dim Found As Button = FindControls(Of Button)(Owner).First(Function(b) b.Text.Replace("&", "") = Text)
        Found.PerformClick()
    End Sub

    Public Function FindControls(Of T As Control)(ByVal Owner As Control) As List(Of T)
        Dim Found As New List(Of T)()
        For Each c As Control In Owner.Controls
            If TypeOf c Is T Then Found.Add(DirectCast(c, T))
            Found.AddRange(FindControls(Of T)(c))
        Next
        Return Found
    End Function

    ''' <summary>A step that waits for an open form of this type (and type name or title) and then acts on it.</summary>
    Public Function OnForm(Of T As Form)(ByVal Act As Action(Of T), Optional ByVal Name As String = Nothing) As Func(Of Boolean)
        Return Function()
                   Dim f As T = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(o) Name Is Nothing OrElse o.GetType().Name = Name OrElse o.Text = Name)
                   If f Is Nothing OrElse Not f.Visible Then Return False
                   Act(f)
                   Return True
               End Function
    End Function

    ''' <summary>Runs the message loop until the condition holds, for five seconds at most.</summary>
    Public Sub PumpUntil(ByVal Condition As Func(Of Boolean))
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        While Not Condition() AndAlso Watch.ElapsedMilliseconds < 5000
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Writes a file of the given size, making its folders.</summary>
    Public Sub WriteBytes(ByVal FilePath As String, ByVal Size As Integer)
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
        File.WriteAllBytes(FilePath, New Byte(Size - 1) {})
    End Sub

    ''' <summary>Puts a photo (one of data/) into the album as number No, with an optional comment.</summary>
    Public Sub AddPhoto(ByVal No As Integer, Optional ByVal Photo As String = "exif.jpg", Optional ByVal Comment As String = Nothing)
        Directory.CreateDirectory(AlbumDir)
        File.Copy(DataFile(Photo), Path.Combine(AlbumDir, Format(No, "000") & "P.jpg"), True)
        If Comment IsNot Nothing Then File.WriteAllText(Path.Combine(AlbumDir, Format(No, "000") & "C.txt"), Comment)
    End Sub

    ''' <summary>A blue JPEG with a red left tenth, outside the program's folder, for shapes data/ lacks.</summary>
    Public Function DrawnPhoto(ByVal Name As String, ByVal Width As Integer, ByVal Height As Integer) As String
        Dim FilePath As String = Path.Combine(Path.GetTempPath(), "salbum-tests", Name)
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
        Using Photo As New Bitmap(Width, Height)
            Using g As Graphics = Graphics.FromImage(Photo)
                g.Clear(Color.Blue)
                g.FillRectangle(Brushes.Red, 0, 0, Width \ 10, Height)
            End Using
            Photo.Save(FilePath, Imaging.ImageFormat.Jpeg)
        End Using
        Return FilePath
    End Function

    ''' <summary>Starts the program as FormLaunch.Main does and returns its top screen.</summary>
    Public Function OpenTop() As FormTop
        Dim Launcher As New FormLaunch()
        Launcher.Show()
        Return Application.OpenForms.OfType(Of FormTop)().Last()
    End Function

    ''' <summary>Selects Trip\Beach on the top screen, presses 決定 and activates the album screen.</summary>
    Public Function OpenAlbum() As FormMain
        Directory.CreateDirectory(AlbumDir)
        Dim Top As FormTop = OpenTop()
        Top.TView.SelectedNode = Top.TView.Nodes(0).Nodes(0)
        Top.BtnOK.PerformClick()
        Dim Main As FormMain = Application.OpenForms.OfType(Of FormMain)().Last()
        Raise(Main, "OnActivated", EventArgs.Empty)
        Return Main
    End Function

    ''' <summary>Raises a control's own event through its protected On... method.</summary>
    Public Sub Raise(ByVal Target As Control, ByVal Method As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {Args.GetType()}, Nothing).Invoke(Target, {Args})
    End Sub

    ''' <summary>Drops files on a control as a FileDrop, the way Explorer or a photo box drags them.</summary>
    Public Sub DropFiles(ByVal Target As Control, ByVal ParamArray Files() As String)
        Raise(Target, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, Files), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy))
    End Sub

    ''' <summary>Calls a private method of the program.</summary>
    Public Function CallPrivate(ByVal Target As Object, ByVal Method As String, ByVal ParamArray Args() As Object) As Object
        Return Target.GetType().GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Target, Args)
    End Function

    Public Function GetPrivate(ByVal Target As Object, ByVal Field As String) As Object
        Return Target.GetType().GetField(Field, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Target)
    End Function

End Module

''' <summary>
''' Asks the UI thread to look at the open forms every 100 ms, through a control of that thread:
''' any message loop there serves the request, the modal ones of message boxes and dialogs too.
''' </summary>
Friend Class TickPoster

    Public Owner As Control
    Private Posted As Integer

    Public Sub Run()
        While Not Owner.IsDisposed
            Thread.Sleep(100)
            If Not Owner.IsDisposed AndAlso Interlocked.Exchange(Posted, 1) = 0 Then Owner.BeginInvoke(New MethodInvoker(AddressOf Fire))
        End While
    End Sub

    Private Sub Fire()
        Posted = 0
        Album.Tick()
    End Sub

End Class
