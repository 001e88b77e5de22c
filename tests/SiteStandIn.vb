''' <summary>The site stand-in (stubs/Site) in a process of its own on a free port, with an account file of the test's.</summary>
Public Class SiteStandIn
    Implements IDisposable

    Public ReadOnly Url As String = "http://127.0.0.1:" & FreePort()
    Public ReadOnly VersionFile As String = IO.Path.GetTempFileName & ".txt"
    Private ReadOnly accounts As String = IO.Path.GetTempFileName
    Private ReadOnly log As New List(Of String)
    Private ReadOnly site As Process

    Public Sub New(ParamArray options() As String)
        SetAccount("125.50", "-50.00")
        Dim args = {IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Site.exe"), Url.Split(":"c).Last, accounts, VersionFile}
        site = Process.Start(New ProcessStartInfo("mono", String.Join(" ", args.Concat(options))) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler site.OutputDataReceived, Sub(s, e)
                                                SyncLock log
                                                    log.Add(e.Data)
                                                End SyncLock
                                            End Sub
        site.BeginOutputReadLine()
        WaitFor(Function() Logged("listening") = 1)
    End Sub

    ''' <summary>The account that the stored login "user" / "secret" opens, with this balance and threshold.</summary>
    Public Sub SetAccount(balance As String, threshold As String)
        IO.File.WriteAllText(accounts, "user;secret;Иванов Иван Иванович;1234567;Домашний Интернет 100;" & balance & ";" & threshold)
    End Sub

    ''' <summary>How many lines of the stand-in's log start with the text.</summary>
    Public Function Logged(start As String) As Integer
        SyncLock log
            Return log.Where(Function(l) l IsNot Nothing AndAlso l.StartsWith(start)).Count
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not site.HasExited Then site.Kill()
        site.WaitForExit()
    End Sub
End Class
