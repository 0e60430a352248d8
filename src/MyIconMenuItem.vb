''' <summary>
''' Owner-drawn menu item: icon at the left, then the caption with its shortcut after a tab.
''' </summary>
Public Class MyIconMenuItem
    Inherits MenuItem

    Private icon As Drawing.Icon
    Private font As Drawing.Font

    Public Sub New( _
       ByVal menuText As String, _
       ByVal handler As System.EventHandler, _
       ByVal shortcut As Shortcut, _
       ByVal ico As Drawing.Icon _
       )
        MyBase.New(menuText, handler, shortcut)
        icon = ico
        font = SystemInformation.MenuFont
        ' OwnerDraw makes the menu call OnMeasureItem and OnDrawItem below.
        OwnerDraw = True
    End Sub

    Protected Overrides Sub OnMeasureItem(ByVal e As MeasureItemEventArgs)
        MyBase.OnMeasureItem(e)

        Dim format As New Drawing.StringFormat()
        ' These tab settings match OnDrawItem so the measured width fits the drawn text.
        format.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        format.SetTabStops(50, New Single() {0})

        ' Taller of icon and font plus 6 leaves 3 px above and below, e.g. a 16 px icon gives 22.
        If Not icon Is Nothing AndAlso icon.Height > font.Height Then
            e.ItemHeight = icon.Height + 6
        Else
            e.ItemHeight = font.Height + 6
        End If

        e.ItemWidth = CInt(e.Graphics.MeasureString(AppendShortcut(), font, 1000, format).Width) + If(icon Is Nothing, 0, icon.Width) + 5

        format.Dispose()
    End Sub


    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        MyBase.OnDrawItem(e)

        ' Fills the Background with the Color in which the MenuItem normaly should be displayed
        e.Graphics.FillRectangle(Drawing.SystemBrushes.Control, e.Bounds)

        ' Draw icon if exists
        If Not icon Is Nothing Then
            ' The 3 px offset matches the margin reserved in OnMeasureItem.
            e.Graphics.DrawIcon(icon, e.Bounds.Left + 3, e.Bounds.Top + 3)
        End If

        ' Setting up the format for string
        Dim format As New Drawing.StringFormat()
        format.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        format.SetTabStops(50, New Single() {0})
        Dim brush As Drawing.Brush

        ' Color string in the system's window text color
        'The color brush is completed in relation to the selection of the user 
        '(colors, like... everything...are selected by the user! )
        brush = New Drawing.SolidBrush(Drawing.SystemColors.WindowText)

        e.Graphics.DrawString( _
            AppendShortcut(), _
            font, _
            brush, _
            e.Bounds.Left + If(icon Is Nothing, 0, icon.Width) + 10, _
            e.Bounds.Top + 2, _
            format _
        )

        ' There shouldn't be memory like things..
        brush.Dispose()
        format.Dispose()

    End Sub

    Private Function AppendShortcut() As String
        Dim sCaption As String

        sCaption = Me.Text

        ' Without a shortcut the caption is returned alone.
        If Me.ShowShortcut = True And Me.Shortcut <> System.Windows.Forms.Shortcut.None Then
            Dim sKey As String

            Dim KeyCodeConverter As _
                      System.ComponentModel.TypeConverter

            KeyCodeConverter = _
                                  System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Windows.Forms.Keys))

            Dim MenuKey As System.Windows.Forms.Keys = Me.Shortcut

            ' The Keys converter turns the shortcut value into readable text such as "Ctrl+S".
            sKey = KeyCodeConverter.ConvertToString(MenuKey)

            sCaption = Me.Text & vbTab & sKey

        End If

        Return sCaption
    End Function

End Class
