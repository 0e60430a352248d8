Public Class SynchTests

    <Fact>
    Public Sub CurrentLocation_CapsTheRangeAndLevelsTheTilt()
        Using run As New ProgramRun
            Dim register As frmRegister = run.WaitFor(Of frmRegister)()
            run.Ui(Sub() register.btnCancel.PerformClick())
            Dim synch As frmSynch = run.WaitFor(Of frmSynch)()
            ' The view changes after the dialog is open but before OK, so OK reads a range of
            ' 10,000,000 m and a tilt of 30; both get corrected while longitude 5 stays.
            run.SetView(5, 6, 10000000, 30, 0)
            run.Post(Sub() synch.btnOK.PerformClick())
            Dim message As String = run.AnswerMessage()
            Assert.Contains("Range has been set to the maximum of 100000 meters.", message)
            Assert.Contains("Tilt has been set to 0 degrees.", message)
            run.Idle(synch.MainForm)
            Dim view As EARTHLib.KHViewInfo = run.Globe.currentView(EARTHLib.CoordinateSystemEnum.KH_CS_LATLON)
            Assert.Equal(100000, view.Range)
            Assert.Equal(0, view.Tilt)
            Assert.Equal(5, view.Longitude)
        End Using
    End Sub

    <Fact>
    Public Sub NewLocation_RefusesBadEntriesInOneMessage_ThenMovesTheGlobeAndTheExtents()
        Using run As New ProgramRun
            Dim main As frmMain = run.StartUnregistered()
            ' Posted through Toolbar because the button opens frmSynch modally.
            run.Toolbar(main, main.tbbViewSynch)
            Dim synch As frmSynch = run.WaitFor(Of frmSynch)()
            run.Ui(Sub()
                       synch.optNew.Checked = True
                       synch.txtLongitude.Text = "east"
                       synch.txtLatitude.Text = "95"
                   End Sub)
            run.Post(Sub() synch.btnOK.PerformClick())
            Dim message As String = run.AnswerMessage()
            Assert.Contains("Invalid longitude.", message)
            Assert.Contains("Latitude must be between -90 and 90.", message)
            Assert.True(run.Ui(Function() synch.Visible))
            ' DialogResult None, and the globe's longitude still at 0 from the starting view, show
            ' that a refused OK neither closes the dialog nor moves the globe.
            Assert.Equal(DialogResult.None, run.Ui(Function() synch.DialogResult))
            Assert.Equal(0, run.Globe.currentView(EARTHLib.CoordinateSystemEnum.KH_CS_LATLON).Longitude)

            run.Ui(Sub()
                       synch.txtLongitude.Text = "-100"
                       synch.txtLatitude.Text = "40"
                       synch.txtAltitude.Text = "50000"
                       synch.txtAzimuth.Text = "0"
                   End Sub)
            run.Post(Sub() synch.btnOK.PerformClick())
            Assert.Equal("When Google Earth has stabilized, press OK.", run.AnswerMessage())
            run.Idle(main)
            Dim view As EARTHLib.KHViewInfo = run.Globe.currentView(EARTHLib.CoordinateSystemEnum.KH_CS_LATLON)
            Assert.Equal(-100, view.Longitude)
            Assert.Equal(40, view.Latitude)
            Assert.Equal(50000, view.Range)
            Dim size As Size = run.Ui(Function() main.picPaint.Size)
            ' The extents are centred on the view, so the picture's centre maps back to -100, 40
            ' to three decimals.
            run.Mouse(main, "MouseMove", size.Width \ 2, size.Height \ 2)
            Assert.Equal("Longitude = -100.000°, Latitude = 40.000°", run.Ui(Function() main.sbpStatus.Text))
        End Using
    End Sub

End Class
