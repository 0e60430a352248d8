Imports System.Text.RegularExpressions

Public Class RegistrationTests

    <Fact>
    Public Sub RegisterPage_ShowsTheSerial_RefusesAnEmptyNameAndAWrongCode()
        Using run As New ProgramRun
            Dim register As frmRegister = run.WaitFor(Of frmRegister)()
            run.Ui(Sub() register.btnRegister.PerformClick())
            Assert.True(run.Ui(Function() register.pnlRegister.Visible))
            ' The serial is EPS followed by eight upper-case hex digits.
            Assert.Matches(New Regex("^EPS[0-9A-F]{8}$"), run.Ui(Function() register.txtSerialNumber.Text))

            ' A name of only spaces counts as invalid; the click is posted because it opens a
            ' message box, and the form stays open after it.
            run.Ui(Sub() register.txtUserName.Text = "  ")
            run.Post(Sub() register.btnRequestUnlock.PerformClick())
            Assert.Equal("Invalid user name.", run.AnswerMessage())
            Assert.True(run.Ui(Function() register.Visible))

            run.Ui(Sub() register.txtUnlockCode.Text = "AAAAAAAAAAAAAAAAAAAAAA==")
            ' A wrong unlock code leaves Unlock disabled.
            Assert.False(run.Ui(Function() register.btnUnlock.Enabled))
            ' StartUnregistered finishes the start from this point, so Dispose can close the
            ' program.
            run.StartUnregistered()
        End Using
    End Sub

    <Fact>
    Public Sub LicenceFileWithAnotherKey_LeavesTheProgramUnregistered()
        ' The licence file holds a name and a key that is not this machine's, which must leave
        ' Registered false; the demo message then still guards miCreateGoogle.
        Using run As New ProgramRun(New String() {"Someone", "not-this-machines-key"})
            Dim register As frmRegister = run.WaitFor(Of frmRegister)()
            Assert.False(run.Ui(Function() register.Registered))
            run.Ui(Sub() register.Close())
            Dim synch As frmSynch = run.WaitFor(Of frmSynch)()
            run.Ui(Sub() synch.btnCancel.PerformClick())
            Dim main As frmMain = run.Idle(synch.MainForm)
            run.Post(Sub() main.miCreateGoogle.PerformClick())
            Assert.Equal("This feature is not enabled in the demo version.", run.AnswerMessage())
        End Using
    End Sub

End Class
