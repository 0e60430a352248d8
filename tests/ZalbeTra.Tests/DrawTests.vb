Imports System.Reflection

Public Class DrawTests

    ''' <summary>
    ''' Raises MouseDown, Click and MouseUp in the order a real click gives them; the polygon tools
    ''' below take their corners from these clicks.
    ''' </summary>
    Private Shared Sub Click(ByVal run As ProgramRun, ByVal main As frmMain, ByVal x As Integer, ByVal y As Integer)
        run.Mouse(main, "MouseDown", x, y)
        run.Raise(main, "Click")
        run.Mouse(main, "MouseUp", x, y)
    End Sub

    ''' <summary>What picPaint paints over its layer while a gesture is under way.</summary>
    Private Shared Function Preview(ByVal run As ProgramRun, ByVal main As frmMain) As Bitmap
        ' Calls OnPaint on picPaint through reflection, on the UI thread, into an off-screen
        ' bitmap of its size, so it captures what picPaint paints in the middle of a gesture
        ' without needing a visible window.
        Return run.Ui(Function()
                          Dim shot As New Bitmap(main.picPaint.Width, main.picPaint.Height)
                          Using g As Graphics = Graphics.FromImage(shot)
                              GetType(Control).GetMethod("OnPaint", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.picPaint, New Object() {New PaintEventArgs(g, main.picPaint.ClientRectangle)})
                          End Using
                          Return shot
                      End Function)
    End Function

    ''' <summary>
    ''' Each gesture adds to drawn the area its ink may fill, which is the gesture's bounds widened
    ''' for the pen; for example, the line from (20, 20) to (120, 20) gets x 18 to 122 and y 18 to
    ''' 22, because FromLTRB ends are exclusive. The last assert fails on any pixel outside these
    ''' areas or on any overlap between them.
    ''' </summary>
    <Fact>
    Public Sub EachTool_DrawsInThePenColourWhereTheMouseWent_AndNowhereElse()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            Dim drawn As New List(Of Rectangle)

            run.Ui(Sub() main.miDrawLine.PerformClick())
            run.Mouse(main, "MouseDown", 20, 20)
            run.Mouse(main, "MouseMove", 120, 20)
            ' Mid-drag, the preview paints the line half transparent, with alpha 127 at its
            ' midpoint (70, 20).
            Assert.Equal(127, Preview(run, main).GetPixel(70, 20).A)
            run.Mouse(main, "MouseUp", 120, 20)
            drawn.Add(Rectangle.FromLTRB(18, 18, 123, 23))

            run.Ui(Sub() main.miDrawRectangle.PerformClick())
            ' This drag runs backwards, from bottom right to top left; later asserts find both
            ' vertical edges at x 200 and 300 and nothing inside.
            run.Drag(main, 300, 150, 200, 100)
            drawn.Add(Rectangle.FromLTRB(198, 98, 303, 153))

            run.Ui(Sub() main.miDrawFilledEllipse.PerformClick())
            run.Drag(main, 400, 100, 500, 200)
            drawn.Add(Rectangle.FromLTRB(399, 99, 502, 202))

            run.Ui(Sub() main.miDrawPencil.PerformClick())
            run.Mouse(main, "MouseDown", 50, 250)
            run.Mouse(main, "MouseUp", 50, 250)
            drawn.Add(Rectangle.FromLTRB(48, 248, 53, 253))

            run.Ui(Sub() main.miDrawPolygon.PerformClick())
            Click(run, main, 100, 300)
            Click(run, main, 200, 300)
            Click(run, main, 150, 380)
            ' A double-click on the last corner closes the polygon; the empty square inside it
            ' later checks that it is outline only.
            run.Mouse(main, "MouseDown", 150, 380)
            run.Raise(main, "DoubleClick")
            run.Mouse(main, "MouseUp", 150, 380)
            drawn.Add(Rectangle.FromLTRB(97, 297, 204, 384))

            run.Ui(Sub() main.miDrawText.PerformClick())
            run.Mouse(main, "MouseDown", 300, 300)
            ' MouseUp is posted because the text tool opens frmText modally, which would block Ui;
            ' Idle then waits until the dialog is gone and the main loop runs again.
            run.Mouse(main, "MouseUp", 300, 300, post:=True)
            Dim text As frmText = run.WaitFor(Of frmText)()
            run.Ui(Sub() text.rtfText.Text = "W")
            run.Ui(Sub() text.btnOK.PerformClick())
            run.Idle(main)
            drawn.Add(New Rectangle(300, 300, 40, 40))

            ' A tool change finishes an open polygon with the polygon's own tool.
            run.Ui(Sub() main.miDrawFilledPolygon.PerformClick())
            Dim cursor As Cursor = run.Ui(Function() main.picPaint.Cursor)
            Assert.True(cursor IsNot Cursors.IBeam AndAlso cursor IsNot Cursors.Default, "the cross cursor did not load")
            Click(run, main, 600, 300)
            Click(run, main, 700, 300)
            Click(run, main, 650, 380)
            ' Picking another tool closes the open filled polygon; the black pixel at (650, 330)
            ' inside it checks the fill.
            run.Ui(Sub() main.miDrawLine.PerformClick())
            drawn.Add(Rectangle.FromLTRB(599, 299, 702, 382))

            Dim layer As Bitmap = run.Layer(main)
            Assert.Equal(Color.Black.ToArgb, layer.GetPixel(70, 20).ToArgb)
            Assert.Equal(Color.Black.ToArgb, layer.GetPixel(200, 125).ToArgb)
            Assert.Equal(Color.Black.ToArgb, layer.GetPixel(300, 125).ToArgb)
            Assert.Equal(0, ProgramRun.Ink(layer, Rectangle.FromLTRB(205, 105, 295, 145)))
            Assert.Equal(Color.Black.ToArgb, layer.GetPixel(450, 150).ToArgb)
            Assert.Equal(Color.Black.ToArgb, layer.GetPixel(50, 250).ToArgb)
            Assert.Equal(Color.Black.ToArgb, layer.GetPixel(150, 300).ToArgb)
            Assert.Equal(0, ProgramRun.Ink(layer, Rectangle.FromLTRB(140, 310, 160, 330)))
            Assert.True(ProgramRun.Ink(layer, New Rectangle(300, 300, 40, 40)) > 0)
            Assert.Equal(Color.Black.ToArgb, layer.GetPixel(650, 330).ToArgb)
            Dim all As Integer = ProgramRun.Ink(layer, New Rectangle(Point.Empty, layer.Size))
            Assert.Equal(all, drawn.Sum(Function(r) ProgramRun.Ink(layer, r)))
        End Using
    End Sub

    <Fact>
    Public Sub ColourFromTheDrawMenu_ChecksBothMenusSetsTheSwatchAndThePen()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            run.Ui(Sub() main.miDrawColor.MenuItems(4).PerformClick())
            Assert.True(run.Ui(Function() main.cmColor.MenuItems(4).Checked AndAlso main.miDrawColor.MenuItems(4).Checked))
            Assert.False(run.Ui(Function() main.cmColor.MenuItems(1).Checked OrElse main.miDrawColor.MenuItems(1).Checked))
            ' Both menus track the same choice, and the swatch images start at index 24, so colour
            ' 4 shows image 28.
            Assert.Equal(24 + 4, run.Ui(Function() main.tbbColor.ImageIndex))
            run.Mouse(main, "MouseDown", 100, 100)
            run.Mouse(main, "MouseUp", 100, 100)
            Assert.Equal(Color.Red.ToArgb, run.Layer(main).GetPixel(100, 100).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub LineWidthFive_DrawsALineFivePixelsWide()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            run.Ui(Sub() main.miDrawSize.MenuItems(4).PerformClick())
            ' Toolbar only posts the click; the Invoke calls made by Drag queue behind it on the
            ' UI thread, so they run after the line tool is chosen.
            run.Toolbar(main, main.tbbLine)
            run.Drag(main, 100, 100, 300, 100)
            ' Menu index 4 is width five: the one-pixel column at x 200 across the line holds
            ' exactly five inked pixels.
            Assert.Equal(5, ProgramRun.Ink(run.Layer(main), New Rectangle(200, 80, 1, 40)))
        End Using
    End Sub

    <Fact>
    Public Sub Undo_RestoresTheLayerBeforeTheLastGestureOnly_AndDisablesItself()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            run.Ui(Sub() main.miDrawLine.PerformClick())
            run.Drag(main, 10, 10, 100, 10)
            run.Drag(main, 10, 50, 100, 50)
            Assert.True(run.Ui(Function() main.miEditUndo.Enabled))
            run.Ui(Sub() main.miEditUndo.PerformClick())
            Dim layer As Bitmap = run.Layer(main)
            ' Only the first line remains and Undo turns itself off, so one level of undo covers
            ' just the last gesture.
            Assert.True(ProgramRun.Ink(layer, New Rectangle(10, 5, 91, 10)) > 0)
            Assert.Equal(0, ProgramRun.Ink(layer, New Rectangle(10, 45, 91, 10)))
            Assert.False(run.Ui(Function() main.miEditUndo.Enabled))
        End Using
    End Sub

End Class
