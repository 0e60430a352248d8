Imports System.Threading.Thread
Imports System.Windows.Forms.Cursor
Imports EARTHLib

Public Class frmStartGE

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Refreshes so the form paints first; the timer then does the slow work after the form is
    ''' shown.
    ''' </summary>
    Private Sub frmStartGE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        Me.Refresh()
        tmrStart.Enabled = True
    End Sub

    Private Sub tmrStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tmrStart.Tick
        ' Disabled first so this handler runs only once.
        tmrStart.Enabled = False
        Current = Cursors.WaitCursor
        Dim objGE As KHInterface = New KHInterfaceClass
        ' Blocks the UI thread for ten seconds under the wait cursor, then closes the form.
        Sleep(10000)
        Current = Cursors.Default
        Me.Close()
    End Sub

End Class
