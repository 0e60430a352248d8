Imports System.Reflection

Public Class MyIconMenuItemTests

    ''' <summary>
    ''' Calls MenuItem.OnMeasureItem through reflection with a Graphics from a 1×1 bitmap and
    ''' returns the event args, which carry the ItemHeight and ItemWidth the item set.
    ''' </summary>
    Private Shared Function Measure(ByVal item As MenuItem) As MeasureItemEventArgs
        Using g As Graphics = Graphics.FromImage(New Bitmap(1, 1))
            Dim e As New MeasureItemEventArgs(g, 0)
            GetType(MenuItem).GetMethod("OnMeasureItem", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, New Object() {e})
            Return e
        End Using
    End Function

    <Fact>
    Public Sub Measure_TakesTheTallerOfIconAndFontPlusSix_AndRoomForTheShortcut()
        Dim small As Icon = Icon.FromHandle(New Bitmap(4, 4).GetHicon())
        Dim tall As Icon = Icon.FromHandle(New Bitmap(64, 64).GetHicon())
        ' The 4-pixel icon is smaller than the font, so the font height plus 6 wins; the 64-pixel
        ' icon outgrows the font and gives 64 + 6 = 70.
        Assert.Equal(SystemInformation.MenuFont.Height + 6, Measure(New MyIconMenuItem("&Save", Nothing, Shortcut.None, small)).ItemHeight)
        Assert.Equal(70, Measure(New MyIconMenuItem("&Save", Nothing, Shortcut.None, tall)).ItemHeight)
        ' A shortcut adds room for its text, so the Ctrl+S item measures wider.
        Assert.True(Measure(New MyIconMenuItem("&Save", Nothing, Shortcut.CtrlS, small)).ItemWidth >
                    Measure(New MyIconMenuItem("&Save", Nothing, Shortcut.None, small)).ItemWidth)
    End Sub

    <Fact>
    Public Sub WithoutAnIcon_MeasuresByTheFontAndDrawsTheCaption()
        Dim item As New MyIconMenuItem("&Save", Nothing, Shortcut.CtrlS, Nothing)
        Assert.Equal(SystemInformation.MenuFont.Height + 6, Measure(item).ItemHeight)
        Using bmp As New Bitmap(200, 30), g As Graphics = Graphics.FromImage(bmp)
            Dim e As New DrawItemEventArgs(g, SystemInformation.MenuFont, New Rectangle(0, 0, 200, 30), 0, DrawItemState.None)
            GetType(MenuItem).GetMethod("OnDrawItem", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, New Object() {e})
            ' At least one pixel in row 12 of the first 30 columns must differ from the corner
            ' pixel, which shows the caption was drawn even without an icon.
            Assert.NotEqual(bmp.GetPixel(0, 0).ToArgb, Enumerable.Range(0, 30).Select(Function(x) bmp.GetPixel(x, 12).ToArgb).Min())
        End Using
    End Sub

End Class
