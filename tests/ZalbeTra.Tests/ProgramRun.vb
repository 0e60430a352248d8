Imports System.Reflection
Imports System.Threading
Imports EARTHLib

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as a user does, through Module1.Main on a UI thread of its own, in a fresh
''' working folder, with the globe stand-in back at its starting view. The test acts on the forms
''' from its own thread and answers the dialogs as a user would.
''' </summary>
Friend NotInheritable Class ProgramRun
    Implements IDisposable

    Private Const TimeoutMs As Integer = 30000
    Private ReadOnly m_thread As Thread
    Private ReadOnly m_ready As New ManualResetEventSlim
    Private m_helper As Control
    Private m_error As Exception
    Public ReadOnly Folder As String
    Public ReadOnly Globe As New KHInterface

    Public Sub New(Optional ByVal licence As String() = Nothing)
        Folder = Path.Combine(Path.GetTempPath(), "zalbetra-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        If licence IsNot Nothing Then File.WriteAllLines(Path.Combine(Folder, "eps.lic"), licence)
        Environment.CurrentDirectory = Folder
        SetView(0, 0, 10000000, 0, 0)
        m_thread = New Thread(AddressOf UiThread)
        m_thread.SetApartmentState(ApartmentState.STA)
        m_thread.Start()
        m_ready.Wait()
    End Sub

    Private Sub UiThread()
        m_helper = New Control
        m_helper.CreateControl()
        Dim handle As IntPtr = m_helper.Handle
        AddHandler Application.ThreadException, Sub(sender, e) m_error = e.Exception
        m_ready.Set()
        Try
            Module1.Main()
        Catch ex As Exception
            m_error = ex
        End Try
    End Sub

    Public Sub SetView(ByVal longitude As Double, ByVal latitude As Double, ByVal range As Double, ByVal tilt As Double, ByVal azimuth As Double)
        Globe.setView(New KHViewInfo With {.Longitude = longitude, .Latitude = latitude, .Range = range, .Tilt = tilt, .Azimuth = azimuth}, CoordinateSystemEnum.KH_CS_LATLON, 0)
    End Sub

    ''' <summary>Runs f on the UI thread and returns its result; f must not open a modal dialog.</summary>
    Public Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return DirectCast(m_helper.Invoke(f), T)
    End Function

    Public Sub Ui(ByVal a As Action)
        m_helper.Invoke(a)
    End Sub

    ''' <summary>Starts a on the UI thread and returns at once, for a user's action that opens a dialog.</summary>
    Public Sub Post(ByVal a As Action)
        m_helper.BeginInvoke(a)
    End Sub

    Public Sub WaitUntil(ByVal condition As Func(Of Boolean), Optional ByVal what As String = "condition")
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Do Until Ui(condition)
            If m_error IsNot Nothing Then Throw New Exception("The program failed.", m_error)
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
        WaitUntil(Function() Not box.Visible, "the message box to close")
        Return text
    End Function

    ''' <summary>Waits for the main window once the start's dialogs are done with.</summary>
    Public Function Idle(ByVal main As frmMain) As frmMain
        WaitUntil(Function() main.tbMain.Enabled AndAlso main.miFile.Enabled AndAlso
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

    ''' <summary>A copy of the draw layer as picPaint shows it.</summary>
    Public Function Layer(ByVal main As frmMain) As Bitmap
        Return Ui(Function() New Bitmap(main.picPaint.Image))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_thread.IsAlive Then Post(Sub() Application.ExitThread())
        m_thread.Join(TimeoutMs)
        Environment.CurrentDirectory = Path.GetTempPath()
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
        If m_error IsNot Nothing Then Throw New Exception("The program failed.", m_error)
    End Sub

End Class
