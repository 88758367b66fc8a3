Imports JalsaTro.SensorDOG
Imports System.Text.RegularExpressions

''' <summary>Jobs S5 to S11: Twitter authorization, start, alert mail, tweet, alert window, dog window, second instance.</summary>
Public Class SensorDogWatchTests
    Implements IDisposable

    ''' <summary>
    ''' Console output is captured here, and the alert and dog windows' sound calls ("PlaySound",
    ''' "StopSound") are matched against it.
    ''' </summary>
    Private ReadOnly console As New StringWriter
    ''' <summary>
    ''' The trace text is searched for the monitor's detection and already-reported messages.
    ''' </summary>
    Private ReadOnly trace As New StringWriter
    Private ReadOnly listener As New TextWriterTraceListener(trace)
    ''' <summary>
    ''' Every window and monitor a test starts is kept here so Dispose can stop its timers.
    ''' </summary>
    Private ReadOnly started As New List(Of Object)

    Public Sub New()
        ' Each test starts without a settings file, so loadSetting gives the defaults.
        IO.File.Delete(AllSettingsClass.GetSettingXmlFullpath())
        System.Console.SetOut(console)
        Diagnostics.Trace.Listeners.Add(listener)
        ' AutoFlush makes each trace line reach the StringWriter at once, so the polling checks
        ' see it without a flush.
        Diagnostics.Trace.AutoFlush = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timers are stopped first, so no detection or bark runs after the test.
        started.ForEach(AddressOf StopTimers)
        ' An alert still showing hides itself through the window's thread, which must run until then.
        If started.Any(Function(x) x.GetType().Name = "AlertForm") Then WaitFor(Function() False, 1500)
        Diagnostics.Trace.Listeners.Remove(listener)
        ' Standard output is restored so that later tests and the runner write to the real
        ' console.
        System.Console.SetOut(New StreamWriter(System.Console.OpenStandardOutput()) With {.AutoFlush = True})
    End Sub

    ''' <summary>Settings with the defaults, watching a new folder every second; Main joins the monitor the same way.</summary>
    Private Function startMonitor(ByVal sink As SmtpSink, ByRef folder As String, Optional ByVal useTwitter As Boolean = False) As MonitorClass
        ' loadSetting with no file gives the defaults; only the fields below are changed.
        Dim s As AllSettingsClass = AllSettingsClass.loadSetting()
        folder = NewFolder()
        s.MonitorSetting.Monitor.Path = folder
        ' A one-second interval lets detections happen within the tests' waits.
        s.MonitorSetting.MonitorInterval = 1
        s.MonitorSetting.TwitteSetting.UseTwitter = useTwitter
        s.AlertSetting.ViewSecond = 1
        With s.MonitorSetting.AlertMail
            .SenderAddress = "dog@example.com"
            ' The second receiver alone has AttacheFlag set, so the tests can tell an attached
            ' mail from a plain one.
            .ReciverAddress = {New AllSettingsClass.MailMessageSettingClass.RecieverAddressSet With {.Address = "a@example.com"},
                               New AllSettingsClass.MailMessageSettingClass.RecieverAddressSet With {.Address = "b@example.com", .AttacheFlag = True}}
        End With
        s.SMTP.Host = "127.0.0.1"
        s.SMTP.Port = If(sink Is Nothing, 1, sink.Port)
        Dim alert As New AlertForm(s.AlertSetting)
        Dim monitor As New MonitorClass(s.MonitorSetting)
        monitor.SMTP = s.SMTP
        monitor.AlertForm = alert
        monitor.Start()
        ' The alert is added before the monitor, and Dispose stops them in that order.
        started.AddRange({alert, monitor})
        Return monitor
    End Function

    <Fact>
    Public Sub S5_TwitterAuthorizationKeepsTheAccessForLaterPosts()
        ' The settings form's Twitter button is used with no saved client config, so authorization
        ' starts from nothing.
        NewTwitter()
        IO.File.Delete(JalsaTro.TwitterPw.Client.ConfigFileFullPath)
        Dim f As New ConfigForm()
        f.Show()
        Dim texts As New List(Of String)
        ' The PIN dialog is recognised as any non-settings form that has a text box.
        WhenShown(Function(d) Not TypeOf d Is ConfigForm AndAlso d.Controls.OfType(Of TextBox).Any(),
                  Sub(d)
                      Dim page As String = Path.Combine(Path.GetDirectoryName(TwitterVB2.TwitterData.FilePath), "authorize.html")
                      ' The PIN is taken from the "PIN: digits" line of the authorize page written
                      ' beside the Twitter data file.
                      d.Controls.OfType(Of TextBox).First().Text = Regex.Match(IO.File.ReadAllText(page), "PIN: (\d+)").Groups(1).Value
                      ' The message box that follows OK is answered and its text recorded; exactly
                      ' one is expected.
                      AnswerMessageBox(texts)
                      d.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                  End Sub)
        f.btnTwitterConfig.PerformClick()
        f.Close()

        ' A separate client that only loads the saved config must still be able to post, which
        ' shows the access was kept.
        Dim client As New JalsaTro.TwitterPw.Client("YOUR_CONSUMER_KEY", "YOUR_CONSUMER_SECRET")
        client.LoadConfig()
        client.Update("later")
        Dim post As TwitterVB2.TwitterData.Post = TwitterVB2.TwitterData.Load().Posts.Single()
        Assert.Equal({"wanko", "later", "パソわんこ"}, {post.ScreenName, post.Text, post.Source})
        Assert.Single(texts)
    End Sub

    <Fact>
    Public Sub S6_WithoutSettingsFileTheProgramSaysSoAndEnds()
        ' The copied program runs with no settings file. Output is read line by line until the
        ' message appears or output ends.
        Using p As Process = StartCopy("App.exe")
            Dim out As String = ""
            While Not out.Contains("設定ファイルが見つかりません") AndAlso Not p.StandardOutput.EndOfStream
                out &= p.StandardOutput.ReadLine()
            End While
            ' The process is killed in case it is still waiting, so the test never hangs on it.
            p.Kill()
            Assert.Contains("設定ファイルが見つかりません", out)
            ' The monitor-start log line must never appear, so the program ends before it starts
            ' watching.
            Assert.DoesNotContain("モニタ起動", out)
        End Using
    End Sub

    <Fact>
    Public Sub S6_S10_RunLogsToDatedFile_ShowsTheDog_AndClosingTheDogEndsTheRun()
        Dim s As AllSettingsClass = AllSettingsClass.loadSetting()
        s.EnableLog = True
        s.MonitorSetting.Monitor.Path = NewFolder()
        ' A 600-second interval keeps any detection out of this run.
        s.MonitorSetting.MonitorInterval = 600
        AllSettingsClass.saveSetting(s)
        ' The log file name carries today's date as yyyyMMdd, for example log_20240101.txt.
        Dim log As String = Path.Combine(Dir, "log", "log_" & Format(Now, "yyyyMMdd") & ".txt")
        IO.File.Delete(log)

        ' Closing the dog window as soon as it shows is what makes Run return.
        WhenShown(Function(d) TypeOf d Is DogForm, Sub(d)
                                                      started.Add(d)
                                                      d.Close()
                                                  End Sub)
        Call New Main().Run()

        Dim lines As String = IO.File.ReadAllText(log)
        ' Each startup step and the end message must be in the log.
        For Each step_ As String In {"警告画面初期化", "モニタ起動", "通常画面起動", "終了"}
            Assert.Contains(step_, lines)
        Next
        ' A debug line written after Run must not reach the log, which shows the log's listener is
        ' removed when the run ends.
        Diagnostics.Debug.WriteLine("after close")
        Assert.DoesNotContain("after close", IO.File.ReadAllText(log))
    End Sub

    <Fact>
    Public Sub S7_AlertMailGoesToEachReceiver_WithSubjectBodyTime_AndTheFirstFileForAttacheFlag()
        Dim sink As New SmtpSink()
        Dim folder As String = Nothing
        startMonitor(sink, folder)
        ' The file is written in a subfolder, so changes below the watched folder count as a
        ' detection.
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        IO.File.WriteAllText(Path.Combine(folder, "sub", "intruder.txt"), "photo")

        ' One mail per receiver, in the order of ReciverAddress.
        Assert.True(WaitFor(Function() sink.Mails.Count = 2))
        Dim mails() As String = sink.Mails.ToArray()
        Assert.Contains("To: a@example.com", mails(0))
        Assert.Contains("To: b@example.com", mails(1))
        ' Only b has AttacheFlag, so only its mail carries the first new file as an attachment.
        Assert.DoesNotContain("intruder.txt", mails(0))
        Assert.Contains("filename=intruder.txt", mails(1))
        ' The subject is an encoded word in Q encoding. Group 2 is the encoded text, and its "_"
        ' stands for a space.
        Dim subject As String = Regex.Match(mails(0), "Subject: =\?(.+?)\?Q\?(.+?)\?=").Groups(2).Value
        Assert.Equal("パソわんこ　異常検知", SmtpSink.DecodeQ(subject.Replace("_", " "), "iso-2022-jp"))
        ' The body is the quoted-printable text after the blank line. It is decoded as iso-2022-jp
        ' and must end with a yyyy/MM/dd HH:mm:ss time.
        Dim body As String = Regex.Match(mails(0), "(?is)quoted-printable\r\n\r\n(.+?)\r\n(\r\n|$)").Groups(1).Value
        Assert.Matches("^パソわんこが異常を検知しました！監視からのお知らせ\d{4}/\d\d/\d\d \d\d:\d\d:\d\d$", SmtpSink.DecodeQ(body, "iso-2022-jp"))
    End Sub

    <Fact>
    Public Sub S7_TheOlderMonitorAlsoAddressesEachMailToItsReceiverAlone()
        Dim sink As New SmtpSink()
        ' This is the older monitor in the Global.SensorDOG namespace, set up by hand instead of
        ' through startMonitor.
        Dim s As New Global.SensorDOG.AllSettingsClass()
        s.MonitorSetting.Monitor.Path = NewFolder()
        s.MonitorSetting.MonitorInterval = 1
        s.MonitorSetting.AlertMail.SenderAddress = "dog@example.com"
        s.MonitorSetting.AlertMail.ReciverAddress = {New Global.SensorDOG.AllSettingsClass.MailMessageSettingClass.RecieverAddressSet With {.Address = "a@example.com"},
                                                     New Global.SensorDOG.AllSettingsClass.MailMessageSettingClass.RecieverAddressSet With {.Address = "b@example.com"}}
        s.AlertSetting.ViewFile = Dir & "gazou/alert.gif"
        s.AlertSetting.VoiceFile = Dir & "ongen/alert.mp3"
        s.AlertSetting.ViewSecond = 1
        Dim monitor As New Global.SensorDOG.MonitorClass(s.MonitorSetting) With {.SMTP = New JalsaTro.Mail.SmtpSetting With {.Host = "127.0.0.1", .Port = sink.Port}}
        monitor.AlertForm = New Global.SensorDOG.AlertForm(s.AlertSetting)
        monitor.Start()
        started.AddRange({monitor.AlertForm, monitor})
        IO.File.WriteAllText(Path.Combine(s.MonitorSetting.Monitor.Path, "1.txt"), "")

        Assert.True(WaitFor(Function() sink.Mails.Count = 2))
        ' The To line ends right after b's address, so the second mail is addressed to b alone and
        ' not to a list.
        Assert.Contains("To: b@example.com" & vbCrLf, sink.Mails.ToArray()(1))
    End Sub

    <Fact>
    Public Sub S7_AnotherDetectionWithinTheIntervalIsHeldBack_AndNoSenderSendsNoMail()
        Dim sink As New SmtpSink()
        Dim folder As String = Nothing
        startMonitor(sink, folder)
        IO.File.WriteAllText(Path.Combine(folder, "1.txt"), "")
        Assert.True(WaitFor(Function() sink.Mails.Count = 2))
        ' A second file within the same interval must only log "already reported" and send no
        ' mail.
        IO.File.WriteAllText(Path.Combine(folder, "2.txt"), "")
        Assert.True(WaitFor(Function() trace.ToString().Contains("に通報済み")))
        Assert.Equal(2, sink.Mails.Count)

        ' A second monitor watches the same folder and is given an empty sender.
        Dim quiet As MonitorClass = startMonitor(sink, folder)
        quiet.m_setting.AlertMail.SenderAddress = ""
        IO.File.WriteAllText(Path.Combine(folder, "3.txt"), "")
        ' The wait for a third detection trace shows a detection happened after 3.txt was written.
        Assert.True(WaitFor(Function() Regex.Matches(trace.ToString(), "ファイル増加検知").Count = 3))
        ' This wait always times out; it gives any mail a second to arrive before the count is
        ' checked.
        WaitFor(Function() False, 1000)
        Assert.Equal(2, sink.Mails.Count)
    End Sub

    <Fact>
    Public Sub S8_DetectionWithUseTwitterPostsTheTimedMessage()
        Dim data As TwitterVB2.TwitterData = NewTwitter()
        ' The token is stored both in the Twitter data and in the client's config file, which the
        ' monitor needs in order to post.
        data.Tokens.Add(New TwitterVB2.TwitterData.Token With {.Token = "t", .Secret = "s", .ScreenName = "sensor", .ConsumerKey = "YOUR_CONSUMER_KEY"})
        data.Save()
        JalsaTro.BaseUtil.XmlText.WriteXmlFile(New JalsaTro.TwitterPw.Client.TokenSetting With {.Token = "t", .TokenSecret = "s"}, JalsaTro.TwitterPw.Client.ConfigFileFullPath)
        Dim folder As String = Nothing
        ' With no sink, mail goes to port 1 and only the tweet is checked.
        startMonitor(Nothing, folder, useTwitter:=True)
        IO.File.WriteAllText(Path.Combine(folder, "x.txt"), "")

        Assert.True(WaitFor(Function() TwitterVB2.TwitterData.Load().Posts.Count = 1))
        Dim post As TwitterVB2.TwitterData.Post = TwitterVB2.TwitterData.Load().Posts(0)
        ' The message starts with the detection time as yyyy/MM/dd HH:mm in brackets.
        Assert.Matches("^\(\d{4}/\d\d/\d\d \d\d:\d\d\) パソわんこが異常を検知したナゥ！$", post.Text)
        Assert.Equal({"sensor", "パソわんこ"}, {post.ScreenName, post.Source})
    End Sub

    <Fact>
    Public Sub S9_AlertWindowShowsMaximizedWithLoopingSound_HidesAfterViewSecond_OrAtCtrlKey()
        Dim setting As AlertForm.AlertSettingClass = AllSettingsClass.loadSetting().AlertSetting
        ' With a one-second view time, the hide within 3000 ms below is expected.
        setting.ViewSecond = 1
        Dim f As New AlertForm(setting)
        started.Add(f)
        f.DoAlert()
        Assert.True(WaitFor(Function() f.Visible))
        Assert.NotNull(f.picAlert.Image)
        ' The alert sound is played in a loop until the window hides, and then "StopSound" is
        ' logged.
        Assert.Matches("PlaySound file=.*alert.mp3 .* loop=True", console.ToString())
        Assert.True(WaitFor(Function() Not f.Visible, 3000))
        Assert.Contains("StopSound", console.ToString())

        ' The same setting object is changed after the form was built. With 30 seconds, only the
        ' Ctrl key can hide the window within this test.
        setting.ViewSecond = 30
        f.DoAlert()
        Assert.True(WaitFor(Function() f.Visible))
        ' Ctrl+A is sent through the form's own OnKeyDown and must hide the window at once.
        Invoke(f, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.A))
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub S10_DogBarksWithVoicesFromDogVoiceDir_AtRandomWaitsVolumesAndBalances_UntilClosed()
        Dim voices As String = NewFolder()
        IO.File.WriteAllText(Path.Combine(voices, "a.wav"), "")
        IO.File.WriteAllText(Path.Combine(voices, "b.wav"), "")
        ' Waits between 0 and 1 second let four barks happen quickly; the two empty wav files are
        ' the only voices.
        Dim setting As New DogForm.DogSettingClass With {.DogVoiceDir = voices, .DogViewFile = Path.Combine(Dir, "gazou", "pasowanko.gif"), .MinWaitSec = 0, .MaxWaitSec = 1}
        Dim f As New DogForm(setting)
        started.Add(f)
        f.Show()
        f.StartDog()
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Assert.True(WaitFor(Function() Regex.Matches(console.ToString(), "PlaySound").Count >= 4))
        ' Four barks must happen within 5000 ms, which is consistent with waits of at most one
        ' second.
        Assert.InRange(sw.ElapsedMilliseconds, 0, 5000)
        For Each m As Match In Regex.Matches(console.ToString(), "PlaySound file=(.+) volume=(-?\d+) balance=(-?\d+)")
            Assert.Equal(voices, Path.GetDirectoryName(m.Groups(1).Value))
            ' Each bark's volume must lie in -1000..0 and its balance in -5000..5000.
            Assert.InRange(CInt(m.Groups(2).Value), -1000, 0)
            Assert.InRange(CInt(m.Groups(3).Value), -5000, 5000)
        Next
        Assert.NotNull(f.picDogView.Image)

        f.Close()
        ' The bark count taken at close must not grow in the 1.5 seconds after.
        Dim barks As Integer = Regex.Matches(console.ToString(), "PlaySound").Count
        WaitFor(Function() False, 1500)
        Assert.Equal(barks, Regex.Matches(console.ToString(), "PlaySound").Count)
    End Sub

    <Fact>
    Public Sub S11_SecondInstanceIsToldItIsAlreadyRunning()
        Dim held As New Threading.ManualResetEvent(False)
        Dim release As New Threading.ManualResetEvent(False)
        ' A Mutex must be released by the thread that acquired it, so one thread takes, holds and
        ' releases it.
        Dim holder As New Threading.Thread(Sub()
                                               Using m As New Threading.Mutex(False, StartupMod.MutexName)
                                                   m.WaitOne()
                                                   held.Set()
                                                   release.WaitOne()
                                                   m.ReleaseMutex()
                                               End Using
                                           End Sub)
        holder.Start()
        ' main runs only once the named mutex is held, so it must see another instance.
        held.WaitOne()
        Dim texts As New List(Of String)
        AnswerMessageBox(texts)
        StartupMod.main()
        ' The holder is released after main returns and ends its own thread.
        release.Set()
        Assert.Equal({"既に起動しています。"}, texts)
    End Sub
End Class
