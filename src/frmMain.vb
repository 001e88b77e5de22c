Imports Microsoft.Win32
''' <summary>
''' Tray-only form that drives a hidden WebBrowser (wb) through login, scraping and logout of the
''' account site, pushes the scraped values into frmView and the registry, and uses three timers:
''' Timer2 as load watchdog and icon animation, Timer3 for periodic auto-updates, Timer1 to
''' auto-hide frmView.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Set True once credentials are submitted, so the next DocumentCompleted is parsed as the
    ''' account page; cleared again when logout is requested.
    ''' </summary>
    Dim LoginStat As Boolean = False 'Статус вхождения в кабинет
    ''' <summary>
    ''' True means the next loaded page gets the login form filled; re-armed by every
    ''' cmsUpdate_Click.
    ''' </summary>
    Dim UseLogin As Boolean = True
    Dim balance As Double 'Баланс
    ''' <summary>
    ''' Cycles 1..5 on each Timer2 tick; only 1..4 have a frame, so on 5 the icon stays as it was.
    ''' </summary>
    Dim u As Integer = 0 'счетчик для анимации
    ''' <summary>
    ''' Milliseconds, used both as balloon-tip duration and as Timer1's interval for hiding frmView.
    ''' </summary>
    Public tOut As Integer 'время отображения баллунтипа
    ''' <summary>
    ''' Timer2 ticks counted since the current load started; compared against constUpTOut.
    ''' </summary>
    Dim UpTOut As Integer = 0 'динамический интервал обновления
    ''' <summary>
    ''' Grows by 75 on each timeout. Starting at 75: the first timeout raises it to 150 (retry 2),
    ''' the second to 225 (retry 3), and the third to 300, which exceeds 225 and makes the code give
    ''' up.
    ''' </summary>
    Dim constUpTOut As Integer 'счетчик константного времени ожидания обновления при отсутствии ответа (при реинициализации = таймАут)
    ''' <summary>
    ''' Timer3 interval in milliseconds; the first-run default 600000 is 10 minutes.
    ''' </summary>
    Public UpdateInterval As Integer 'интервал обновления
    ''' <summary>
    ''' True only while Timer3_Tick runs cmsUpdate_Click, so automatic updates show no balloon tips.
    ''' </summary>
    Dim AutoUpdate As Boolean = False 'автоматическое обновление
    Public Login As String  'логин
    Public Password As String  'пароль
    ''' <summary>
    ''' Gates DocumentCompleted; cleared after the logout navigation so the logout page is not
    ''' parsed.
    ''' </summary>
    Public useWB As Boolean

    ''' <summary>
    ''' Declared without a type, so calls on it are late-bound; reassigned to whichever subkey was
    ''' last opened.
    ''' </summary>
    Public r = My.Computer.Registry.CurrentUser 'Переменная реестра

    ''' <summary>
    ''' Two-phase handler: the first load with UseLogin set fills and submits the login form; the
    ''' page loaded after that is scraped. All lookups assume the element ids and cell order of the
    ''' site's markup.
    ''' </summary>
    Private Sub wb_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wb.DocumentCompleted

        If Not useWB Then Exit Sub

        If (LoginStat <> True) And (UseLogin = True) Then
            wb.Document.GetElementById("userNameId").SetAttribute("value", Login)
            wb.Document.GetElementById("password").SetAttribute("value", Password)
            wb.Document.GetElementById("Submit").InvokeMember("Click")
            ' Set before the next load arrives, so the post-login page takes the Else branch.
            LoginStat = True
            UseLogin = False
            TrayIcon.Text = "Авторизация..."
        Else

            Dim Start As Integer = 0
            Dim l As Integer = 0

            ' The second td (index 1) holds the customer name.
            frmView.FIO = wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Item(1).InnerText.ToString
            For l = 0 To wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Count - 1
                ' The account number is the first cell with 7 to 10 characters whose Val lies
                ' between 1,000,000 and 9,999,999,999, e.g. "12345678" (length 8, value 12345678).
                If (wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Item(l).InnerText.Length > 6) And (wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Item(l).InnerText.Length < 11) And (Val(wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Item(l).InnerText) > 999999) And (Val(wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Item(l).InnerText) < 10000000000) Then
                    frmView.NumAcc = wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Item(l).InnerText
                    Exit For
                End If
            Next

            ' Skips six cells past the account number, so the balance search begins seven cells
            ' after it.
            l = l + 6

            ' The first later cell ending in "грн." is the balance; Val keeps only the leading
            ' number, e.g. "125.50 грн." gives 125.5.
            For Start = l + 1 To wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Count - 1
                If wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Item(Start).InnerText.Trim(" ").EndsWith("грн.") Then
                    balance = Val(wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Item(Start).InnerText)
                    Exit For
                End If
            Next

            ' The next "грн." cell after the balance is the minimum amount.
            For l = Start + 1 To wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Count - 1
                If wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Item(l).InnerText.Trim(" ").EndsWith("грн.") Then
                    frmView.Min = Val(wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("td").Item(l).InnerText)
                    Exit For
                End If
            Next


            ' The second link in the block is the tariff: its text is the name, and the text
            ' between the first and last double quote of its HTML becomes UrlTar.
            frmView.Tarif = wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("a").Item(1).InnerText.ToString
            Dim urlTmp As String = wb.Document.GetElementById("mainContentBlock").GetElementsByTagName("a").Item(1).OuterHtml
            frmView.UrlTar = urlTmp.Substring(urlTmp.IndexOf(ControlChars.Quote) + 1, urlTmp.LastIndexOf(ControlChars.Quote) - urlTmp.IndexOf(ControlChars.Quote) - 1)

            ' With a comma decimal separator and one fractional digit, a "0" is appended: 12.5
            ' shows as "12,50". Whole values such as 12 get no padding.
            If balance.ToString.Contains(",") And balance.ToString.Substring(balance.ToString.LastIndexOf(",") + 1).Length < 2 Then
                TrayIcon.Text = "Домашний Интернет - на счету: " + balance.ToString + "0 грн."
                frmView.bal = balance.ToString + "0"
            Else
                TrayIcon.Text = "Домашний Интернет - на счету: " + balance.ToString + " грн."
                frmView.bal = balance.ToString
            End If

            ' Opened writable; the key is expected to exist because frmMain_Load creates it.
            r = My.Computer.Registry.CurrentUser.OpenSubKey("Software\KyivstarHIBC", True)
            frmView.lastUpdate = TimeOfDay
            r.SetValue("LastUpdate", frmView.lastUpdate)
            r.SetValue("Balance", balance.ToString)
            frmView.lblLastUp.Text = frmView.lastUpdate
            frmView.lblBalance.Text = frmView.bal + " грн."


            frmView.lblMin.Text = frmView.Min.ToString + " грн."
            frmView.lblNumAcc.Text = frmView.NumAcc
            frmView.lblFIO.Text = frmView.FIO
            frmView.llbTarif.Text = frmView.Tarif

            If balance <= 0 Then
                frmView.lblBalance.ForeColor = Color.Red
            Else
                frmView.lblBalance.ForeColor = Color.Green
            End If

            ' Load succeeded: stop the watchdog and reset the retry counters. constUpTOut goes
            ' back to 75 whatever the registry held.
            Timer2.Stop()
            UpTOut = 0
            constUpTOut = 75

            TrayIcon.Icon = My.Resources.MAIN
            cmsUpdate.Enabled = True
            ' Schedules the next automatic update after UpdateInterval.
            Timer3.Start()
            r.Close()

            ' The warning balloon shows only on manual updates. For the icon, HI_nomoney (below
            ' minimum) set afterwards overrides HI_minus and MAIN.
            If balance < 0 Then
                If Not AutoUpdate Then
                    TrayIcon.BalloonTipIcon = ToolTipIcon.Warning
                    TrayIcon.BalloonTipTitle = "ВНИМАНИЕ!"
                    TrayIcon.BalloonTipText = "На Вашем счету отрицательный баланс." & Chr(13) & "Рекомендуется пополнить счет."
                    TrayIcon.ShowBalloonTip(tOut)
                End If
                TrayIcon.Icon = My.Resources.HI_minus
            Else
                TrayIcon.Icon = My.Resources.MAIN
            End If

            If balance < frmView.Min Then TrayIcon.Icon = My.Resources.HI_nomoney

            ' Logs out after scraping; useWB = False makes the logout page's DocumentCompleted
            ' return at once.
            If LoginStat Then wb.Navigate(My.Settings.SiteUrl & "/tbmb/logout/perform.do") : LoginStat = False : useWB = False

        End If

    End Sub

    ''' <summary>
    ''' First run creates the key with defaults, loads them and opens the settings form without
    ''' fetching. Later runs show the cached balance, then start a fetch if the site answers.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If (r.OpenSubKey("Software\KyivstarHIBC")) Is Nothing Then
            r.CreateSubKey("Software\KyivstarHIBC")
            r = My.Computer.Registry.CurrentUser.OpenSubKey("Software\KyivstarHIBC", True)
            r.SetValue("LastUpdate", "00:00:00")
            r.SetValue("Balance", "00,00")
            r.SetValue("tOut", "5000")
            r.SetValue("constUpTOut", "75")
            r.SetValue("UpdateInterval", "600000")
            r.SetValue("Login", "")
            r.SetValue("Password", "")
            r.SetValue("Version", My.Application.Info.Version.ToString)
            r.SetValue("Note", "")
            r.Close()

            ' Keeps DocumentCompleted inert until an update explicitly enables it.
            useWB = False
            r = My.Computer.Registry.CurrentUser.OpenSubKey("Software\KyivstarHIBC", False)
            frmView.lastUpdate = r.GetValue("LastUpdate")
            balance = Val(r.GetValue("Balance"))
            tOut = Val(r.GetValue("tOut"))
            constUpTOut = Val(r.GetValue("constUpTOut"))
            UpdateInterval = Val(r.GetValue("UpdateInterval"))
            Login = r.GetValue("Login")
            Password = r.GetValue("Password")
            r.Close()
            Timer3.Interval = UpdateInterval

            MsgBox("Похоже это первый запуск." & vbCrLf & "Сейчас Вам будет показано окно настроек," & vbCrLf & "где нужно ввести необходимые параметры.", MsgBoxStyle.Information)
            frmSettings.StartPosition = FormStartPosition.CenterScreen
            frmSettings.Show()

        Else
            r = My.Computer.Registry.CurrentUser.OpenSubKey("Software\KyivstarHIBC", False)
            frmView.lastUpdate = r.GetValue("LastUpdate")
            Dim savedBalance = r.GetValue("Balance")
            ' Same one-digit padding rule as in DocumentCompleted, applied to the cached registry
            ' string.
            If savedBalance.Contains(",") And savedBalance.Substring(savedBalance.LastIndexOf(",") + 1).Length < 2 Then TrayIcon.Text = "Домашний Интернет - на счету: " + savedBalance + "0 грн." : frmView.bal = savedBalance + "0" Else TrayIcon.Text = "Домашний Интернет - на счету: " + savedBalance + " грн." : frmView.bal = savedBalance

            tOut = Val(r.GetValue("tOut"))
            constUpTOut = Val(r.GetValue("constUpTOut"))
            UpdateInterval = Val(r.GetValue("UpdateInterval"))
            Login = r.GetValue("Login")
            Password = r.GetValue("Password")
            r.Close()


            useWB = True

            ' GetInetStat blocks the UI thread until the site answers or the request fails.
            If GetInetStat() Then
                cmsUpdate.Enabled = False
                Check_New_Ver()
                ' UseLogin starts True, so this first load triggers the login phase.
                wb.Navigate(My.Settings.SiteUrl)
                ' Starts the watchdog and animation for this load.
                Timer2.Start()
                TrayIcon.Text = "Загрузка..."
                Timer3.Interval = UpdateInterval
            Else
                TrayIcon.BalloonTipText = "Отсутствует соединение с сервером."
                TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Error
                TrayIcon.BalloonTipTitle = "Ошибка"
                TrayIcon.ShowBalloonTip(tOut)
                ' Without a connection, Timer3 retries after UpdateInterval.
                Timer3.Interval = UpdateInterval
                Timer3.Start()
            End If
        End If

    End Sub

    Private Sub frmMain_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Keeps the form invisible so only the tray icon remains.
        Me.Hide()
    End Sub

    Private Sub cmsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsExit.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Shared entry for the menu, Timer3 and Timer2 retries. The menu item stays disabled until a
    ''' scrape or the give-up path re-enables it.
    ''' </summary>
    Private Sub cmsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsUpdate.Click
        If GetInetStat() Then
            cmsUpdate.Enabled = False
            Check_New_Ver()
            useWB = True
            wb.Navigate(My.Settings.SiteUrl)
            ' DocumentCompleted arrives through the message loop, so setting this after Navigate
            ' still precedes it.
            UseLogin = True
            Timer2.Start()
            TrayIcon.Text = "Загрузка..."
            ' No auto-update while a load is in progress; DocumentCompleted or the give-up path
            ' restarts Timer3.
            Timer3.Stop()
        Else
            If Not AutoUpdate Then
                TrayIcon.BalloonTipText = "Отсутствует соединение" & vbCrLf & "с сервером."
                TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Error
                TrayIcon.BalloonTipTitle = "Ошибка"
                TrayIcon.ShowBalloonTip(tOut)
            End If
            Timer3.Start()
        End If
    End Sub

    ''' <summary>
    ''' Counts ticks toward the timeout; on timeout it aborts the load and either retries or gives
    ''' up. Every tick advances the animation.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        UpTOut = UpTOut + 1
        If UpTOut >= constUpTOut Then
            Timer2.Stop()
            UpTOut = 0
            constUpTOut = constUpTOut + 75
            ' Repeats Stop until the browser leaves the Loading state.
            While wb.ReadyState = WebBrowserReadyState.Loading
                wb.Stop()
            End While
            If constUpTOut > 225 Then
                TrayIcon.BalloonTipText = "Проблемы с соединением."
                TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Error
                TrayIcon.BalloonTipTitle = "Ошибка"
                TrayIcon.ShowBalloonTip(tOut)
                TrayIcon.Icon = My.Resources.HI_NoConnect
                constUpTOut = 75
                cmsUpdate.Enabled = True
                Timer3.Start()
                Exit Sub
            End If
            ' Attempt number is constUpTOut / 75, e.g. 150 / 75 = 2.
            If Not AutoUpdate Then TrayIcon.BalloonTipText = "Превышен таймаут загрузки." & vbCrLf & "Попытка соединения №" & (constUpTOut / 75).ToString : TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Error : TrayIcon.BalloonTipTitle = "Ошибка" : TrayIcon.ShowBalloonTip(tOut)
            ' Restarts navigation, login and Timer2 with the enlarged timeout.
            cmsUpdate_Click(Nothing, Nothing)
        End If
        u = u + 1
        If u > 5 Then u = 1
        Select Case u
            Case 1
                TrayIcon.Icon = My.Resources.u1
            Case 2
                TrayIcon.Icon = My.Resources.u2
            Case 3
                TrayIcon.Icon = My.Resources.u3
            Case 4
                TrayIcon.Icon = My.Resources.u4
        End Select
    End Sub

    Private Sub TrayIcon_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrayIcon.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then cmsShow_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Toggles frmView at the bottom-right of the working area; when shown, Timer1 hides it after
    ''' tOut ms.
    ''' </summary>
    Private Sub cmsShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsShow.Click
        frmView.Top = My.Computer.Screen.WorkingArea.Height - frmView.Height
        frmView.Left = My.Computer.Screen.WorkingArea.Width - frmView.Width
        frmView.Visible = Not frmView.Visible
        If frmView.Visible = True Then Timer1.Interval = tOut : Timer1.Start() Else Timer1.Stop()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        frmView.Visible = False
        Timer1.Stop()
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' AutoUpdate is raised only for the duration of this synchronous call.
        AutoUpdate = True
        cmsUpdate_Click(Nothing, Nothing)
        AutoUpdate = False
    End Sub

    Public Sub cmsSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsSettings.Click
        frmSettings.Top = My.Computer.Screen.WorkingArea.Height - frmSettings.Height
        frmSettings.Left = My.Computer.Screen.WorkingArea.Width - frmSettings.Width
        frmSettings.Show()
    End Sub

    ''' <summary>
    ''' Downloads version.txt to a temp file: the first field is the version, the rest a note
    ''' wrapped in braces. A newer version offers the download; otherwise an unseen note is shown
    ''' once.
    ''' </summary>
    Private Sub Check_New_Ver()
        Dim cVer As String 'version
        Dim newVer As String
        Dim verNote As String
        Dim nText As String
        Dim cl As New Net.WebClient
        Dim notePart As String
        Dim tpath = My.Computer.FileSystem.GetTempFileName
        newVer = ""
        verNote = ""
        Try
            cl.DownloadFile(New Uri(My.Settings.UpdateUrl & "/version.txt"), tpath)
        Catch ex As Net.WebException
            ' Only network errors are caught; the check is then skipped silently.
            Exit Sub
        End Try
        FileOpen(1, tpath, OpenMode.Input)
        Input(1, newVer)
        Input(1, verNote)
        ' Input splits on commas, so a note containing commas arrives in pieces; they are rejoined
        ' with "," until a piece ends with "}".
        While Not verNote.EndsWith("}")
            Input(1, notePart)
            verNote = verNote & "," & notePart
        End While
        FileClose(1)
        cVer = My.Application.Info.Version.Major.ToString + My.Application.Info.Version.Minor.ToString + My.Application.Info.Version.Build.ToString + My.Application.Info.Version.Revision.ToString
        ' r reads the stored note; w is a separate writable handle for saving it.
        r = My.Computer.Registry.CurrentUser.OpenSubKey("Software\KyivstarHIBC", False)

        Dim w = My.Computer.Registry.CurrentUser.OpenSubKey("Software\KyivstarHIBC", True)
        If Val(newVer) > Val(cVer) Then
            nText = "Доступна новая версия. Загрузить? (Вы можете сделать это самостоятельно по адресу " & My.Settings.UpdateUrl & ")" & vbCrLf
            If MsgBox(nText & verNote.Trim("}").Trim("{"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                System.Diagnostics.Process.Start(My.Settings.UpdateUrl & "/KyivStarHomeInetBalance.exe")
            End If
        Else
            ' Storing the note after showing it means the same note is not shown again.
            If ((verNote.Trim("}").Trim("{") <> "") And (r.GetValue("Note") <> verNote)) Then MsgBox(verNote.Trim("}").Trim("{"), MsgBoxStyle.Information) : w.SetValue("Note", verNote)
        End If
        r.Close()
        w.Close()
    End Sub


    ''' <summary>
    ''' Synchronous request to SiteUrl: any exception means offline. It also sets the tray icon to
    ''' MAIN or HI_NoConnect as a side effect.
    ''' </summary>
    Public Function GetInetStat() As Boolean
        Dim req As Net.HttpWebRequest = Net.WebRequest.Create(My.Settings.SiteUrl)
        req.AllowAutoRedirect = True
        Try
            Dim Response As Net.HttpWebResponse = req.GetResponse
            Response.Close()
            TrayIcon.Icon = My.Resources.MAIN
            Return True
        Catch exc As Exception
            TrayIcon.Icon = My.Resources.HI_NoConnect
            Return False
        End Try
    End Function


End Class
