Imports System.Reflection

''' <summary>
''' Shared steps of the tests: the programs' folder, dialogs answered while the code waits in
''' them, the Twitter stand-in's data and a small SMTP receiver.
''' </summary>
Module Helpers
    ''' <summary>The folder of the started runner, which the programs take as their own.</summary>
    Public ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Runs act on the first shown form that matches, while the caller waits in ShowDialog or MessageBox.</summary>
    Public Sub WhenShown(ByVal match As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso match(x))
                               If f Is Nothing Then Return
                               t.Stop()
                               act(f)
                           End Sub
        t.Start()
    End Sub

    Public Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType().Name = "MessageBoxForm"
    End Function

    ''' <summary>Closes the next message box and hands its text to the caller's list.</summary>
    Public Sub AnswerMessageBox(ByVal texts As List(Of String))
        WhenShown(AddressOf IsMessageBox, Sub(f)
                                              texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                              f.Close()
                                          End Sub)
    End Sub

    Public Function Control(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Handles window messages until cond holds or ms pass.</summary>
    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal ms As Integer = 8000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While Not cond() AndAlso sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return cond()
    End Function

    Public Function Invoke(ByVal target As Object, ByVal method As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>Stops the timers a form or monitor left running, so no later test waits on them.</summary>
    Public Sub StopTimers(ByVal target As Object)
        For Each fi As FieldInfo In target.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(Timers.Timer))
            DirectCast(fi.GetValue(target), Timers.Timer)?.Stop()
        Next
    End Sub

    Public Function NewFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "wanko-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>
    ''' The Twitter stand-in's data: wanko (password secret) follows sensor; the code's consumer
    ''' key is registered as パソわんこ.
    ''' </summary>
    Public Function NewTwitter(ParamArray posts() As TwitterVB2.TwitterData.Post) As TwitterVB2.TwitterData
        Dim data As New TwitterVB2.TwitterData
        data.Accounts.Add(New TwitterVB2.TwitterData.Account With {.ScreenName = "wanko", .Name = "わんこ番", .Password = "secret", .Follows = New List(Of String) From {"sensor"}})
        data.Accounts.Add(New TwitterVB2.TwitterData.Account With {.ScreenName = "sensor", .Name = "センサー", .Password = "pw"})
        data.Accounts.Add(New TwitterVB2.TwitterData.Account With {.ScreenName = "other", .Name = "よその人", .Password = "pw"})
        data.Applications.Add(New TwitterVB2.TwitterData.Application With {.ConsumerKey = "YOUR_CONSUMER_KEY", .ConsumerSecret = "YOUR_CONSUMER_SECRET", .Name = "パソわんこ"})
        data.Posts.AddRange(posts)
        Environment.SetEnvironmentVariable("TWITTERVB2_DATA", Path.Combine(NewFolder(), "twitter.xml"))
        data.Save()
        Return data
    End Function

    Public Function Post(ByVal user As String, ByVal text As String, ByVal minutesAgo As Integer, Optional ByVal source As String = "パソわんこ") As TwitterVB2.TwitterData.Post
        Return New TwitterVB2.TwitterData.Post With {.ScreenName = user, .Text = text, .CreatedAt = DateTime.UtcNow.AddMinutes(-minutesAgo), .Source = source}
    End Function

    ''' <summary>Runs a built program of this folder, copied into a folder of its own, under Mono.</summary>
    Public Function StartCopy(ByVal exe As String, ParamArray files() As String) As Process
        Dim d As String = NewFolder()
        For Each f As String In Directory.GetFiles(Dir, "*.dll").Concat({Path.Combine(Dir, exe)}).Concat(files)
            IO.File.Copy(f, Path.Combine(d, Path.GetFileName(f)))
        Next
        Dim si As New ProcessStartInfo("mono", exe) With {.WorkingDirectory = d, .UseShellExecute = False, .RedirectStandardOutput = True}
        si.EnvironmentVariables("MONO_TRACE_LISTENER") = "Console.Out"
        Return Process.Start(si)
    End Function

    ''' <summary>The id of a shown X window with this title, or Nothing.</summary>
    Public Function FindWindow(ByVal title As String) As String
        Return Xdotool("search --onlyvisible --name .").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).LastOrDefault(Function(w) Xdotool("getwindowname " & w).Trim() = title)
    End Function

    Public Function Xdotool(ByVal args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim out As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return out
    End Function
End Module

''' <summary>A small SMTP receiver on 127.0.0.1 that keeps every message it gets.</summary>
Public Class SmtpSink
    Private ReadOnly m_listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    Public ReadOnly Mails As New Concurrent.ConcurrentQueue(Of String)
    Public ReadOnly Port As Integer

    Public Sub New()
        m_listener.Start()
        Port = DirectCast(m_listener.LocalEndpoint, Net.IPEndPoint).Port
        Call New Threading.Thread(AddressOf serve) With {.IsBackground = True}.Start()
    End Sub

    Private Sub serve()
        Dim latin As Text.Encoding = Text.Encoding.GetEncoding("iso-8859-1")
        Do
            Using c As Net.Sockets.TcpClient = m_listener.AcceptTcpClient(), r As New StreamReader(c.GetStream(), latin), w As New StreamWriter(c.GetStream(), latin) With {.AutoFlush = True, .NewLine = vbCrLf}
                w.WriteLine("220 sink")
                Dim line As String = r.ReadLine()
                While line IsNot Nothing AndAlso Not line.StartsWith("QUIT")
                    If line.StartsWith("DATA") Then
                        w.WriteLine("354 go on")
                        Dim mail As New Text.StringBuilder
                        line = r.ReadLine()
                        While line <> "."
                            mail.Append(line).Append(vbCrLf)
                            line = r.ReadLine()
                        End While
                        Mails.Enqueue(mail.ToString())
                    End If
                    w.WriteLine("250 ok")
                    line = r.ReadLine()
                End While
                w.WriteLine("221 bye")
            End Using
        Loop
    End Sub

    ''' <summary>Decodes quoted-printable text (a Q-encoded word or a body) in the given charset.</summary>
    Public Shared Function DecodeQ(ByVal s As String, ByVal charset As String) As String
        s = s.Replace("=" & vbCrLf, "")
        Dim bytes As New List(Of Byte)
        Dim i As Integer = 0
        While i < s.Length
            If s(i) = "="c Then
                bytes.Add(Convert.ToByte(s.Substring(i + 1, 2), 16))
                i += 3
            Else
                bytes.Add(CByte(AscW(s(i))))
                i += 1
            End If
        End While
        Return Text.Encoding.GetEncoding(charset).GetString(bytes.ToArray())
    End Function
End Class
