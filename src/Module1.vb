''' <summary>
''' Enables visual styles before any form exists, then runs frmMain as the main window until it
''' closes.
''' </summary>
Module Module1

    <STAThread()> _
    Sub Main()
        Application.EnableVisualStyles()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.Run(New frmMain)
    End Sub

End Module
