Imports WindowsApplication1
Imports Icons = WindowsApplication1.My.Resources

Public Class UpdateTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub UpdateAtStartAndFromTheMenuShowsTheBalance()
        Using site As New SiteStandIn
            Dim main = Start(site.Url, Stored)
            ' The site logs "logout user" when the program ends its session, so counting those
            ' lines counts finished updates.
            WaitFor(Function() site.Logged("logout user") = 1)
            ' The site's "125.50" is shown as 125,50 in the ru-RU culture that Start sets, and is
            ' stored in the key as "125,5".
            Assert.Equal("Домашний Интернет - на счету: 125,50 грн.", main.TrayIcon.Text)
            Assert.Equal("125,5", RegValue("Balance"))
            Assert.NotEqual("10:20:30", RegValue("LastUpdate"))
            Assert.Same(Icons.MAIN, main.TrayIcon.Icon)
            Dim view = Forms.frmView
            Assert.Equal("125,50 грн.", view.lblBalance.Text)
            Assert.Equal(Color.Green, view.lblBalance.ForeColor)
            ' The threshold "-50.00" is whole, so it is shown with no decimals, as "5.00" is at
            ' the end.
            Assert.Equal("-50 грн.", view.lblMin.Text)
            Assert.Equal("1234567", view.lblNumAcc.Text)
            Assert.Equal("Иванов Иван Иванович", view.lblFIO.Text)
            Assert.Equal("Домашний Интернет 100", view.llbTarif.Text)
            Assert.Equal(site.Url & "/tariff?name=" & Uri.EscapeDataString("Домашний Интернет 100"), view.UrlTar)

            ' The site reads the accounts file on each request, so the next update sees the new
            ' balance without a restart.
            site.SetAccount("20.25", "-50.00")
            main.cmsUpdate.PerformClick()
            WaitFor(Function() site.Logged("logout user") = 2)
            Assert.Equal("Домашний Интернет - на счету: 20,25 грн.", main.TrayIcon.Text)
            Assert.Equal("20,25 грн.", view.lblBalance.Text)

            site.SetAccount("5.00", "-50.00")
            main.cmsUpdate.PerformClick()
            WaitFor(Function() site.Logged("logout user") = 3)
            Assert.Equal("Домашний Интернет - на счету: 5 грн.", main.TrayIcon.Text)
            Assert.Equal("5 грн.", view.lblBalance.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NegativeBalanceWarnsAndBelowTheThresholdShowsNoMoney()
        Using site As New SiteStandIn
            ' -30.50 is below zero but above the -50.00 threshold; -60.00, below it, gives the
            ' no-money icon instead.
            site.SetAccount("-30.50", "-50.00")
            Dim main = Start(site.Url, Stored)
            WaitFor(Function() site.Logged("logout user") = 1)
            Assert.Equal("ВНИМАНИЕ!", main.TrayIcon.BalloonTipTitle)
            Assert.Equal(ToolTipIcon.Warning, main.TrayIcon.BalloonTipIcon)
            Assert.Same(Icons.HI_minus, main.TrayIcon.Icon)
            Assert.Equal(Color.Red, Forms.frmView.lblBalance.ForeColor)

            site.SetAccount("-60.00", "-50.00")
            main.cmsUpdate.PerformClick()
            WaitFor(Function() site.Logged("logout user") = 2)
            Assert.Same(Icons.HI_nomoney, main.TrayIcon.Icon)
        End Using
    End Sub

    <Fact>
    Public Sub AutoUpdateRepeatsAndAStoppedSiteMeansNoConnection()
        Dim main As frmMain
        Using site As New SiteStandIn
            ' Timer3 runs at UpdateInterval, so at 300 ms the updates repeat without any menu
            ' click.
            main = Start(site.Url, Changed("UpdateInterval", "300"))
            WaitFor(Function() site.Logged("logout user") = 2)
        End Using
        ' Leaving Using kills the site process, so the next timed update finds nothing listening;
        ' a timed failure leaves the balloon text empty, while the menu update below sets it.
        WaitFor(Function() main.TrayIcon.Icon Is Icons.HI_NoConnect)
        Assert.Equal("", main.TrayIcon.BalloonTipText)

        main.cmsUpdate.PerformClick()
        Assert.Equal("Отсутствует соединение" & vbCrLf & "с сервером.", main.TrayIcon.BalloonTipText)
        Assert.Same(Icons.HI_NoConnect, main.TrayIcon.Icon)
    End Sub

    <Fact>
    Public Sub LoadTimeoutRetriesThenReportsConnectionProblems()
        ' --stall leaves every request that carries a User-Agent unanswered, as this stub
        ' browser's requests do; the site logs each request before stalling, so the version
        ' requests are still counted.
        Using site As New SiteStandIn("--stall")
            Dim main = Forms.frmMain
            ' Timer2 is set on the default instance before Start shows that same instance.
            main.Timer2.Interval = 10
            Start(site.Url, Stored)
            WaitFor(Function() main.TrayIcon.BalloonTipText.StartsWith("Превышен таймаут загрузки."), 30000)
            WaitFor(Function() main.TrayIcon.BalloonTipText = "Проблемы с соединением.", 30000)
            Assert.Same(Icons.HI_NoConnect, main.TrayIcon.Icon)
            Assert.True(main.cmsUpdate.Enabled)
            Assert.Equal(3, site.Logged("GET /update/version.txt"))
            Assert.True(main.Timer3.Enabled)

            main.cmsUpdate.PerformClick()
            WaitFor(Function() main.TrayIcon.BalloonTipText.StartsWith("Превышен таймаут загрузки."), 30000)
            Assert.False(main.Timer3.Enabled)
            ' Disposing early kills the site; the Dispose at End Using then finds the process
            ' exited and only waits for it.
            site.Dispose()
            WaitFor(Function() main.TrayIcon.BalloonTipText.StartsWith("Отсутствует соединение"), 30000)
            Assert.True(main.Timer3.Enabled)
        End Using
    End Sub
End Class
