Public Class StartTests

    <Fact>
    Public Sub Start_SizesTheLayerToTheScreenshotAndShowsItAsBackground()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            Dim shot As Size = Image.FromFile(Path.Combine(main.m_strCache, "initialize.jpg")).Size
            Assert.Equal(shot, run.Ui(Function() main.picPaint.Image.Size))
            Assert.Equal(shot, run.Ui(Function() main.picPaint.BackgroundImage.Size))
            Assert.Equal(0, run.Layer(main).GetPixel(10, 10).A)
        End Using
    End Sub

End Class
