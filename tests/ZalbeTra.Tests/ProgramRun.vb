Imports System.Reflection
Imports System.Threading
Imports EARTHLib

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as a user does, through Module1.Main on a UI thread, in a fresh
''' working folder, with the globe stand-in back at its starting view. The test acts on the forms
''' from its own thread and answers the dialogs as a user would.
''' </summary>
Friend NotInheritable Class ProgramRun
    Implements IDisposable

    Private Const TimeoutMs As Integer = 30000
    ' One UI thread serves every run: under Mono a new thread may inherit another's stale state.
    Private Shared ReadOnly s_jobs As New Concurrent.BlockingCollection(Of Action)
    Private Shared s_helper As Control
    Private Shared s_current As ProgramRun
    Private Shared s_thread As Thread
    Private ReadOnly m_done As New ManualResetEventSlim
    Private m_error As Exception
    Public ReadOnly Folder As String
    Public ReadOnly Globe As New KHInterface

    Public Sub New(Optional ByVal licence As String() = Nothing)
        Folder = Path.Combine(Path.GetTempPath(), "zalbetra-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        If licence IsNot Nothing Then File.WriteAllLines(Path.Combine(Folder, "eps.lic"), licence)
        Environment.CurrentDirectory = Folder
        SetView(0, 0, 10000000, 0, 0)
        s_current = Me
        If s_thread Is Nothing Then s_thread = StartUiThread()
        s_jobs.Add(Sub()
                       Try
                           Module1.Main()
                       Catch ex As Exception
                           m_error = ex
                       Finally
                           m_done.Set()
                       End Try
                   End Sub)
    End Sub

    Private Shared Function StartUiThread() As Thread
        Dim ready As New ManualResetEventSlim
        Dim ui As New Thread(Sub()
                                 s_helper = New Control
                                 Dim handle As IntPtr = s_helper.Handle
                                 AddHandler Application.ThreadException, Sub(sender, e) s_current.m_error = e.Exception
                                 ready.Set()
                                 For Each job As Action In s_jobs.GetConsumingEnumerable
                                     job()
                                 Next
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ready.Wait()
        Return ui
    End Function

    Public Sub SetView(ByVal longitude As Double, ByVal latitude As Double, ByVal range As Double, ByVal tilt As Double, ByVal azimuth As Double)
        Globe.setView(New KHViewInfo With {.Longitude = longitude, .Latitude = latitude, .Range = range, .Tilt = tilt, .Azimuth = azimuth}, CoordinateSystemEnum.KH_CS_LATLON, 0)
    End Sub

    ''' <summary>Runs f on the UI thread and returns its result; f must not open a modal dialog.</summary>
    Public Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return DirectCast(s_helper.Invoke(f), T)
    End Function

    Public Sub Ui(ByVal a As Action)
        s_helper.Invoke(a)
    End Sub

    ''' <summary>Starts a on the UI thread and returns at once, for a user's action that opens a dialog.</summary>
    Public Sub Post(ByVal a As Action)
        s_helper.BeginInvoke(a)
    End Sub

    Public Sub WaitUntil(ByVal condition As Func(Of Boolean), Optional ByVal what As String = "condition")
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Do Until Ui(condition)
            If m_error IsNot Nothing Then Throw New Exception("The program failed: " & m_error.ToString, m_error)
            If sw.ElapsedMilliseconds > TimeoutMs Then Throw New TimeoutException("Waited in vain for " & what)
            Thread.Sleep(20)
        Loop
    End Sub

    Private Function OpenForm(Of T As Form)(ByVal typeName As String) As T
        Return Application.OpenForms.Cast(Of Form).OfType(Of T).LastOrDefault(Function(f) f.Visible AndAlso (typeName Is Nothing OrElse f.GetType.Name = typeName))
    End Function

    ''' <summary>Waits until a form of type T is shown and returns it.</summary>
    Public Function WaitFor(Of T As Form)() As T
        WaitUntil(Function() OpenForm(Of T)(Nothing) IsNot Nothing, GetType(T).Name)
        Return Ui(Function() OpenForm(Of T)(Nothing))
    End Function

    ''' <summary>Waits for a message box, answers it with the named button and returns its message.</summary>
    Public Function AnswerMessage(Optional ByVal button As String = "OK") As String
        WaitUntil(Function() OpenForm(Of Form)("MessageBoxForm") IsNot Nothing, "a message box")
        Dim box As Form = Ui(Function() OpenForm(Of Form)("MessageBoxForm"))
        Dim text As String = Ui(Function() CStr(box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
        Post(Sub() box.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick())
        ' Once its window is gone the box's own message loop has ended too.
        WaitUntil(Function() Not box.IsHandleCreated, "the message box to close")
        Return text
    End Function

    ''' <summary>
    ''' True on the UI thread when it runs the main window's own message loop, not a dialog's: what
    ''' opened the dialog has then run to its end.
    ''' </summary>
    Private Shared Function InMainLoop() As Boolean
        Return New Diagnostics.StackTrace().GetFrames().Count(Function(f) f.GetMethod().Name = "RunLoop") = 1
    End Function

    ''' <summary>Waits for the main window once the start's dialogs are done with.</summary>
    Public Function Idle(ByVal main As frmMain) As frmMain
        WaitUntil(Function() InMainLoop() AndAlso main.tbMain.Enabled AndAlso main.miFile.Enabled AndAlso
                      Application.OpenForms.Cast(Of Form).All(Function(f) f Is main OrElse Not f.Visible), "the main window")
        Return main
    End Function

    ''' <summary>
    ''' Starts as a user who has not bought the program: Continue Unregistered, then Synchronize View
    ''' with the current location, answering the range message; returns the main window.
    ''' </summary>
    Public Function StartUnregistered() As frmMain
        Dim register As frmRegister = WaitFor(Of frmRegister)()
        Ui(Sub() register.btnCancel.PerformClick())
        Dim synch As frmSynch = WaitFor(Of frmSynch)()
        Post(Sub() synch.btnOK.PerformClick())
        AnswerMessage()
        Return Idle(synch.MainForm)
    End Function

    ''' <summary>Raises one of picPaint's own mouse events (MouseDown, MouseMove, MouseUp) at x, y.</summary>
    Public Sub Mouse(ByVal main As frmMain, ByVal name As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal post As Boolean = False)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
        Dim raise As Action = Sub() GetType(Control).GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.picPaint, New Object() {args})
        If post Then Me.Post(raise) Else Ui(raise)
    End Sub

    ''' <summary>Raises picPaint's Click or DoubleClick.</summary>
    Public Sub Raise(ByVal main As frmMain, ByVal name As String)
        Ui(Sub() GetType(Control).GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.picPaint, New Object() {EventArgs.Empty}))
    End Sub

    Public Sub Drag(ByVal main As frmMain, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Mouse(main, "MouseDown", x1, y1)
        Mouse(main, "MouseMove", x2, y2)
        Mouse(main, "MouseUp", x2, y2)
    End Sub

    ''' <summary>Clicks a toolbar button: raises tbMain's own ButtonClick, without waiting for it.</summary>
    Public Sub Toolbar(ByVal main As frmMain, ByVal button As ToolBarButton)
        Post(Sub() GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.tbMain, New Object() {New ToolBarButtonClickEventArgs(button)}))
    End Sub

    ''' <summary>Counts the drawn (not fully transparent) pixels of the layer inside the area.</summary>
    Public Shared Function Ink(ByVal layer As Bitmap, ByVal area As Rectangle) As Integer
        Dim count As Integer
        For x As Integer = Math.Max(area.Left, 0) To Math.Min(area.Right, layer.Width) - 1
            For y As Integer = Math.Max(area.Top, 0) To Math.Min(area.Bottom, layer.Height) - 1
                If layer.GetPixel(x, y).A > 0 Then count += 1
            Next
        Next
        Return count
    End Function

    ''' <summary>A copy of the draw layer as picPaint shows it.</summary>
    Public Function Layer(ByVal main As frmMain) As Bitmap
        Return Ui(Function() New Bitmap(main.picPaint.Image))
    End Function

    ''' <summary>Closes the topmost window: a dialog as its Cancel does, then the main window.</summary>
    Private Sub CloseTopWindow()
        Dim top As Form = OpenForm(Of Form)(Nothing)
        If top Is Nothing Then Return
        If top.Modal Then
            top.DialogResult = DialogResult.Cancel
        ElseIf InMainLoop() Then
            ' Only from the main window's own message loop: Mono does not end it when the main window
            ' closes inside a dialog's loop.
            top.Close()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Do Until m_done.IsSet
            If sw.ElapsedMilliseconds > TimeoutMs Then Throw New TimeoutException("The program did not close.")
            Post(AddressOf CloseTopWindow)
            m_done.Wait(200)
        Loop
        Environment.CurrentDirectory = Path.GetTempPath()
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
        If m_error IsNot Nothing Then Throw New Exception("The program failed: " & m_error.ToString, m_error)
    End Sub

End Class
