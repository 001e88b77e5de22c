Imports WindowsApplication1

Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so CloseAll runs after
    ''' every test and the next test gets fresh default form instances.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub FirstStartCreatesTheKeyAndOpensTheSettings()
        ' The answerer must start before Start, because the first-start message box comes up while
        ' the main form is being shown and would otherwise block Start.
        Dim said = AnswerMessageBoxes(DialogResult.OK)
        Dim main = Start(Nothing)
        Assert.Contains("первый запуск", said.Single)
        Assert.Equal(600000, main.Timer3.Interval)
        Assert.Equal("5000", RegValue("tOut"))
        Assert.Equal("600000", RegValue("UpdateInterval"))
        Assert.Equal("00,00", RegValue("Balance"))
        Assert.True(Forms.frmSettings.Visible)
        Assert.Equal(FormStartPosition.CenterScreen, Forms.frmSettings.StartPosition)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedToTheRegistryAndReadAtTheNextStart()
        AnswerMessageBoxes(DialogResult.OK)
        Start(Nothing)
        Dim settings = Forms.frmSettings
        Assert.Equal("600000", settings.txtUpdateInterval.Text)
        settings.txtLogin.Text = "alice"
        settings.txtPassword.Text = "pw1"
        settings.txtUpdateInterval.Text = "120000"
        settings.txtTOut.Text = "3000"
        settings.btnSave.PerformClick()
        ' btnSave's Close disposes the form, so Forms.frmSettings hands out a new instance when it
        ' is read again below.
        Assert.True(settings.IsDisposed)
        Assert.Equal("alice", Forms.frmMain.Login)
        Assert.Equal(120000, Forms.frmMain.UpdateInterval)
        Assert.Equal("pw1", RegValue("Password"))
        Assert.Equal("3000", RegValue("tOut"))

        ' CloseAll disposes the main form too, so the next Forms.frmMain is a new instance whose
        ' start reads the key btnSave wrote, which Start would have deleted.
        CloseAll()
        Dim main = Forms.frmMain
        main.Show()
        Assert.Equal("alice", main.Login)
        Assert.Equal(3000, main.tOut)
        main.cmsSettings.PerformClick()
        settings = Forms.frmSettings
        Assert.Equal("pw1", settings.txtPassword.Text)
        settings.txtLogin.Text = "bob"
        settings.btnCancel.PerformClick()
        Assert.Equal("alice", RegValue("Login"))
        Assert.Equal("alice", main.Login)
    End Sub

    <Fact>
    Public Sub LaterStartShowsTheStoredBalanceThenNoConnection()
        Dim main = Start(Nothing, Stored)
        Assert.Equal("Домашний Интернет - на счету: 12,50 грн.", main.TrayIcon.Text)
        Assert.Equal("Отсутствует соединение с сервером.", main.TrayIcon.BalloonTipText)
        Assert.Equal(ToolTipIcon.Error, main.TrayIcon.BalloonTipIcon)
        Assert.Same(Global.WindowsApplication1.My.Resources.HI_NoConnect, main.TrayIcon.Icon)

        CloseAll()
        ' Stored's "12,5" was shown as 12,50, while a whole "5" is shown with no decimals.
        main = Start(Nothing, Changed("Balance", "5"))
        Assert.Equal("Домашний Интернет - на счету: 5 грн.", main.TrayIcon.Text)
    End Sub

    <Fact>
    Public Sub TheBalanceWindowShowsAtTheBottomRightAndHidesAgain()
        ' tOut drops from Stored's 5000 to 300 so that the window hides again within WaitFor's 10
        ' seconds.
        Dim main = Start(Nothing, Changed("tOut", "300"))
        Dim view = Forms.frmView
        ' The handler is private and NotifyIcon offers no PerformClick, so a left single click is
        ' delivered by reflection.
        GetType(frmMain).GetMethod("TrayIcon_MouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(main, {main.TrayIcon, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
        Assert.True(view.Visible)
        Dim area = My.Computer.Screen.WorkingArea
        ' For a 1920×1040 working area and a 300×200 window, the expected location is (1620, 840).
        Assert.Equal(New Point(area.Width - view.Width, area.Height - view.Height), view.Location)
        WaitFor(Function() Not view.Visible)

        main.cmsShow.PerformClick()
        Assert.True(view.Visible)
        view.btnSettings.PerformClick()
        Assert.True(Forms.frmSettings.Visible)
        Assert.Equal(area.Height - Forms.frmSettings.Height, Forms.frmSettings.Top)
        view.btnClose.PerformClick()
        Assert.False(view.Visible)
    End Sub

    <Fact>
    Public Sub ExitFromTheTrayMenuEndsTheProgram()
        Dim main = Start(Nothing, Stored)
        main.cmsExit.PerformClick()
        Application.DoEvents()
        Assert.False(main.Visible)
        Assert.True(main.IsDisposed)
    End Sub
End Class
