''' <summary>
''' UI tests that drive the main window through a ProgramRun helper. Each test starts the program
''' unregistered, clicks menus and toolbar buttons, drags or moves the mouse over the picture, and
''' then checks picture size, menu check marks, layer pixels, status text or files on disk. Reads
''' and ordinary clicks go through run.Ui. Clicks that open a dialog or close the window go through
''' run.Post and are then awaited with WaitFor or WaitUntil.
''' </summary>
Public Class ViewTests

    <Fact>
    Public Sub Zoom200_DoublesThePicture_AndTheMouseDrawsAtHalfItsPosition_UntilFileNew()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            Dim shot As Size = run.Ui(Function() main.picPaint.Size)
            ' Menu index 2 is the zoom that doubles the picture and index 1 the one File > New
            ' restores, and the checks below expect the context menu to follow the View menu.
            run.Ui(Sub() main.miViewZoom.MenuItems(2).PerformClick())
            Assert.Equal(New Size(shot.Width * 2, shot.Height * 2), run.Ui(Function() main.picPaint.Size))
            Assert.Equal(shot.Width * 2, run.Ui(Function() main.picPaint.BackgroundImage.Width))
            Assert.True(run.Ui(Function() main.cmZoom.MenuItems(2).Checked AndAlso Not main.cmZoom.MenuItems(1).Checked))
            run.Ui(Sub() main.miDrawLine.PerformClick())
            ' The layer keeps its unzoomed size, so a drag from x 200 to 400 at y 200 lands from
            ' 100 to 200 at y 100. The rectangle checked below covers where an unscaled stroke
            ' would have fallen.
            run.Drag(main, 200, 200, 400, 200)
            Dim layer As Bitmap = run.Layer(main)
            Assert.Equal(shot, layer.Size)
            Assert.Equal(Color.Black.ToArgb, layer.GetPixel(150, 100).ToArgb)
            Assert.Equal(0, ProgramRun.Ink(layer, New Rectangle(250, 95, 200, 110)))

            ' File > New takes a full-size screenshot: the zoom goes back to 100 % with it.
            run.Toolbar(main, main.tbbFileNew)
            Assert.Equal(shot, run.Ui(Function() main.picPaint.Size))
            Assert.True(run.Ui(Function() main.cmZoom.MenuItems(1).Checked AndAlso main.miViewZoom.MenuItems(1).Checked _
                AndAlso Not main.cmZoom.MenuItems(2).Checked AndAlso Not main.miViewZoom.MenuItems(2).Checked))
            ' Back at 100 %, the stroke lands where it is drawn. The first empty rectangle is
            ' where a halved stroke (50–150 at y 100) would land, and the second where a doubled
            ' one (200–600 at y 400) would land.
            run.Drag(main, 100, 200, 300, 200)
            layer = run.Layer(main)
            Assert.Equal(Color.Black.ToArgb, layer.GetPixel(200, 200).ToArgb)
            Assert.Equal(0, ProgramRun.Ink(layer, New Rectangle(40, 90, 120, 20)))
            Assert.Equal(0, ProgramRun.Ink(layer, New Rectangle(190, 390, 420, 20)))
        End Using
    End Sub

    <Fact>
    Public Sub PositionReadout_MapsThePictureOntoTheExtents_AtAnyZoom_AndOnlyNorthUp()
        Using run As New ProgramRun
            run.SetView(10, 20, 10000000, 0, 0)
            Dim main As frmMain = run.StartUnregistered()
            Dim extents As EARTHLib.KHViewExtents = run.Globe.currentViewExtents
            run.Mouse(main, "MouseMove", 0, 0)
            ' The top-left pixel reads as the extents' West and North, formatted to three
            ' decimals.
            Assert.Equal("Longitude = " & extents.West.ToString("0.000") & "°, Latitude = " & extents.North.ToString("0.000") & "°", run.Ui(Function() main.sbpStatus.Text))
            run.Ui(Sub() main.miViewZoom.MenuItems(2).PerformClick())
            Dim centre As Size = run.Ui(Function() main.picPaint.Size)
            ' At 200 % the picture's centre still reads as the view's centre (10, 20), so the
            ' mapping scales with the zoom.
            run.Mouse(main, "MouseMove", centre.Width \ 2, centre.Height \ 2)
            Assert.Equal("Longitude = 10.000°, Latitude = 20.000°", run.Ui(Function() main.sbpStatus.Text))

            run.SetView(10, 20, 100000, 0, 30)
            ' Posted so the test can reach the frmSynch dialog this click opens. The view set just
            ' before differs only in its last argument.
            run.Post(Sub() main.miViewSynch.PerformClick())
            Dim synch As frmSynch = run.WaitFor(Of frmSynch)()
            run.Ui(Sub() synch.btnOK.PerformClick())
            run.Idle(main)
            run.Mouse(main, "MouseMove", 10, 10)
            ' After synchronising to that view, the readout stays empty.
            Assert.Equal("", run.Ui(Function() main.sbpStatus.Text))
        End Using
    End Sub

    <Fact>
    Public Sub FileNew_ClearsTheLayerAndRecapturesTheView()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            run.Ui(Sub() main.miDrawFilledRectangle.PerformClick())
            run.Drag(main, 10, 10, 200, 200)
            Dim before As Image = run.Ui(Function() main.picPaint.BackgroundImage)
            run.Toolbar(main, main.tbbFileNew)
            Dim layer As Bitmap = run.Layer(main)
            Assert.Equal(0, ProgramRun.Ink(layer, New Rectangle(Point.Empty, layer.Size)))
            ' File > New puts a new image instance behind the picture and leaves nothing to undo.
            Assert.NotSame(before, run.Ui(Function() main.picPaint.BackgroundImage))
            Assert.False(run.Ui(Function() main.miEditUndo.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub FileExit_ClosesAndDeletesTheScreenshotsAndTheWorkingFoldersKml_AndNothingElse()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            Dim kml As String = Path.Combine(run.Folder, "old.kml")
            File.WriteAllText(kml, "<kml/>")
            Dim code As String = Path.Combine(run.Folder, "Mine.vb")
            File.WriteAllText(code, "Module Mine" & vbCrLf & "End Module")
            ' The cache must hold screenshots first, or the emptiness check after exit would prove
            ' nothing.
            Assert.NotEmpty(Directory.GetFiles(main.m_strCache, "*.jpg"))
            run.Post(Sub() main.miFileExit.PerformClick())
            run.WaitUntil(Function() main.IsDisposed OrElse Not main.Visible, "the main window to close")
            Assert.Empty(Directory.GetFiles(main.m_strCache, "*.jpg"))
            Assert.False(File.Exists(kml))
            ' Only the .kml in the working folder is removed; other files there stay.
            Assert.True(File.Exists(code))
        End Using
    End Sub

End Class
