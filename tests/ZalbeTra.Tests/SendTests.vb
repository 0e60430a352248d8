Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class SendTests

    <Fact>
    Public Sub SendToGoogleEarth_Unregistered_ShowsTheDemoMessageAndWritesNothing()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            run.Post(Sub() main.miCreateGoogle.PerformClick())
            Assert.Equal("This feature is not enabled in the demo version.", run.AnswerMessage())
            run.Idle(main)
            ' Nothing is written: there is no GIF in the cache and no KML in the working folder.
            Assert.Empty(Directory.GetFiles(main.m_strCache, "*.gif"))
            Assert.Empty(Directory.GetFiles(run.Folder, "*.kml"))
        End Using
    End Sub

    <Fact>
    Public Sub RecolorGif_KeepsPaletteColoursAndMakesTheRestTransparent()
        Dim source As New Bitmap(4, 2, PixelFormat.Format32bppArgb)
        source.SetPixel(0, 0, Color.Red)
        source.SetPixel(1, 0, Color.FromArgb(255, 1, 2, 3))
        source.SetPixel(2, 0, Color.Transparent)
        source.SetPixel(3, 1, Color.DarkMagenta)
        ' RecolorGif shows a message box on an error, so it runs where a hang can be timed out.
        Dim work As Threading.Tasks.Task(Of Bitmap) = Threading.Tasks.Task.Run(Function() New TransparentGIF().RecolorGif(source))
        Assert.True(work.Wait(30000), "RecolorGif did not return")
        Dim gif As Bitmap = work.Result

        Assert.Equal(source.Size, gif.Size)
        Assert.Equal(PixelFormat.Format8bppIndexed, gif.PixelFormat)
        ' Palette entry 255 is the fully transparent one.
        Assert.Equal(0, gif.Palette.Entries(255).A)
        Dim data As BitmapData = gif.LockBits(New Rectangle(0, 0, 4, 2), ImageLockMode.ReadOnly, PixelFormat.Format8bppIndexed)
        ' LockBits pads each row to Stride bytes, so two rows need Stride × 2 bytes and pixel (3,
        ' 1) sits at Stride + 3.
        Dim indexes(data.Stride * 2 - 1) As Byte
        Marshal.Copy(data.Scan0, indexes, 0, indexes.Length)
        gif.UnlockBits(data)
        ' Pure red keeps palette slot 4 and DarkMagenta gets 15; the near-black (1, 2, 3), the
        ' transparent pixel and the never-set (3, 0) match no palette colour and become 255.
        Assert.Equal(New Byte() {4, 255, 255, 255}, indexes.Take(4).ToArray)
        Assert.Equal(15, indexes(data.Stride + 3))
    End Sub

    <Fact>
    Public Sub NameDialog_RefusesABlankName_AsksBeforeOverwriting_AndNamesTheGifInTheCache()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            ' The dialog is made on the UI thread and shown by Post, because ShowDialog blocks
            ' until it closes.
            Dim dialog As frmName = run.Ui(Function() New frmName With {.MainForm = main})
            run.Post(Sub() dialog.ShowDialog(main))
            run.WaitFor(Of frmName)()

            run.Ui(Sub() dialog.txtName.Text = "   ")
            run.Post(Sub() dialog.btnOK.PerformClick())
            Assert.Equal("Invalid name.", run.AnswerMessage())
            Assert.True(run.Ui(Function() dialog.Visible))

            ' An empty file named sketch.gif in the cache is enough to make the name taken.
            File.WriteAllText(Path.Combine(main.m_strCache, "sketch.gif"), "")
            run.Ui(Sub() dialog.txtName.Text = "sketch")
            run.Post(Sub() dialog.btnOK.PerformClick())
            Assert.Equal("Overwrite existing image?", run.AnswerMessage("No"))
            ' Answering No keeps the dialog open for another name; after Yes it closes with OK.
            Assert.True(run.Ui(Function() dialog.Visible))

            run.Post(Sub() dialog.btnOK.PerformClick())
            run.AnswerMessage("Yes")
            run.WaitUntil(Function() Not dialog.Visible, "the name dialog to close")
            Assert.Equal(DialogResult.OK, run.Ui(Function() dialog.DialogResult))
            ' The expected path is plain concatenation, so m_strCache ends in a path separator.
            Assert.Equal(main.m_strCache & "sketch.gif", run.Ui(Function() dialog.FileName))
        End Using
    End Sub

End Class
