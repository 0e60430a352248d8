''' <summary>
''' Checks what the program shows once started unregistered: the draw layer and picPaint's
''' background both take the size of the screenshot initialize.jpg written to the cache, the layer
''' starts fully transparent, and About names EarthPaint, shows an icon and reports Unregistered.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_SizesTheLayerToTheScreenshotAndShowsItAsBackground()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            Dim shot As Size = Image.FromFile(Path.Combine(main.m_strCache, "initialize.jpg")).Size
            Assert.Equal(shot, run.Ui(Function() main.picPaint.Image.Size))
            Assert.Equal(shot, run.Ui(Function() main.picPaint.BackgroundImage.Size))
            ' Alpha 0 at (10, 10) means the layer is transparent, not a copy of the screenshot.
            Assert.Equal(0, run.Layer(main).GetPixel(10, 10).A)
        End Using
    End Sub

    <Fact>
    Public Sub ContinueUnregistered_AboutShowsProgramNameIconAndUnregistered()
        Using run As New ProgramRun
            Dim register As frmRegister = run.WaitFor(Of frmRegister)()
            Assert.Equal("EarthPaint Registration", run.Ui(Function() register.Text))
            Dim main As frmMain = run.StartUnregistered()
            ' This is posted because the About dialog is modal and would block Ui.
            run.Post(Sub() main.miHelpAbout.PerformClick())
            Dim about As frmAbout = run.WaitFor(Of frmAbout)()
            Assert.Equal("About EarthPaint", run.Ui(Function() about.Text))
            Assert.Equal("EarthPaint", run.Ui(Function() about.lblProgramName.Text))
            Assert.Equal("Unregistered", run.Ui(Function() about.lblUserName.Text))
            Assert.NotNull(run.Ui(Function() about.picIcon.Image))
            run.Ui(Sub() about.btnOK.PerformClick())
        End Using
    End Sub

End Class
