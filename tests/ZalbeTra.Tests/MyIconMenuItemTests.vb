Imports System.Reflection

Public Class MyIconMenuItemTests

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
        Assert.Equal(SystemInformation.MenuFont.Height + 6, Measure(New MyIconMenuItem("&Save", Nothing, Shortcut.None, small)).ItemHeight)
        Assert.Equal(70, Measure(New MyIconMenuItem("&Save", Nothing, Shortcut.None, tall)).ItemHeight)
        Assert.True(Measure(New MyIconMenuItem("&Save", Nothing, Shortcut.CtrlS, small)).ItemWidth >
                    Measure(New MyIconMenuItem("&Save", Nothing, Shortcut.None, small)).ItemWidth)
    End Sub

End Class
