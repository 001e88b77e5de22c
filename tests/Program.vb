Imports Microsoft.Win32
Imports WindowsApplication1

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the program's own forms as a user does, and answers and waits for them.</summary>
Module Program
    Public Const KeyPath As String = "Software\KyivstarHIBC"

    ''' <summary>The program's default form instances, the ones that frmMain, frmView and frmSettings reach.</summary>
    Public Function Forms() As Global.WindowsApplication1.My.MyProject.MyForms
        Return Global.WindowsApplication1.My.MyProject.Forms
    End Function

    ''' <summary>A start against the site (by default, a port that nothing listens on): with no values the key is gone (first start), else the key holds them.</summary>
    Public Function Start(ByVal siteUrl As String, ParamArray values() As String) As frmMain
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ru-RU")
        If siteUrl Is Nothing Then siteUrl = "http://127.0.0.1:" & FreePort()
        Global.WindowsApplication1.My.MySettings.Default("SiteUrl") = siteUrl
        Global.WindowsApplication1.My.MySettings.Default("UpdateUrl") = siteUrl & "/update"
        Registry.CurrentUser.DeleteSubKeyTree(KeyPath, False)
        If values.Length > 0 Then
            Dim k = Registry.CurrentUser.CreateSubKey(KeyPath)
            For i = 0 To values.Length - 1 Step 2
                k.SetValue(values(i), values(i + 1))
            Next
            k.Close()
        End If
        Dim main = Forms.frmMain
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Makes My.Resources give the same icon for the same name each time, so a test can tell which one the tray shows.</summary>
    Private Class SameIcons
        Inherits Resources.ResourceManager
        Private ReadOnly loaded As New Dictionary(Of String, Object)
        Private ReadOnly files As Resources.ResourceManager = Global.WindowsApplication1.My.Resources.ResourceManager

        Public Overrides Function GetObject(name As String, culture As Globalization.CultureInfo) As Object
            If Not loaded.ContainsKey(name) Then loaded(name) = files.GetObject(name, culture)
            Return loaded(name)
        End Function
    End Class

    Sub New()
        GetType(Global.WindowsApplication1.My.Resources.Resources).GetField("resourceMan", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, New SameIcons)
    End Sub

    ''' <summary>A later start's registry key, as the settings window leaves it.</summary>
    Public ReadOnly Stored() As String = {"LastUpdate", "10:20:30", "Balance", "12,5", "tOut", "5000", "constUpTOut", "75",
                                               "UpdateInterval", "600000", "Login", "user", "Password", "secret", "Note", ""}

    Public Function Changed(name As String, value As String) As String()
        Dim values = Stored.ToArray
        values(Array.IndexOf(values, name) + 1) = value
        Return values
    End Function

    Public Function FreePort() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
    End Function

    Public Function RegValue(name As String) As Object
        Return Registry.CurrentUser.OpenSubKey(KeyPath).GetValue(name)
    End Function

    Public Sub WaitFor(done As Func(Of Boolean), Optional ms As Integer = 10000)
        Dim sw = Stopwatch.StartNew
        While Not done() AndAlso sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(done(), "timed out")
    End Sub

    Private answering As Timer

    ''' <summary>Answers each message box that comes with the given button; the texts go to the list.</summary>
    Public Function AnswerMessageBoxes(answer As DialogResult) As List(Of String)
        Dim texts As New List(Of String)
        answering = New Timer With {.Interval = 50}
        AddHandler answering.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible Then
                                       texts.Add(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                       f.DialogResult = answer
                                       Exit For
                                   End If
                               Next
                           End Sub
        answering.Start()
        Return texts
    End Function

    ''' <summary>Closes every form the program left open, so that the next test starts afresh.</summary>
    Public Sub CloseAll()
        If answering IsNot Nothing Then answering.Dispose()
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        Application.DoEvents()
    End Sub
End Module
