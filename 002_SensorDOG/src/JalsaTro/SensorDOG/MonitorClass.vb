' Watches files on a timer and raises alerts when a tick finds changes. Start takes a baseline
' list and starts the timer. Each Elapsed tick reads a fresh list and compares it with the
' previous one through GetModifyWithSetting. If anything is reported, it sends mail, posts to
' Twitter and shows AlertForm in that order, then keeps the fresh list as the next baseline. SMTP
' and AlertForm are used unchecked during an alert, so they must be assigned before one fires.
Imports JalsaTro.Mail
Imports JalsaTro.BaseUtil
Imports JalsaTro.BaseUtil.FileModify

Namespace JalsaTro.SensorDOG
Public Class MonitorClass
    Public m_setting As MonitorSettingClass
    Public SMTP As SmtpSetting
    Public AlertForm As AlertForm
    ''' <summary>
    ''' Both intervals are in seconds: MonitorInterval 10 becomes a 10000 ms timer period, and
    ''' AlertInterval 600 means at most one alert mail per ten minutes.
    ''' </summary>
    Public Class MonitorSettingClass
        Public MonitorInterval As Integer = 10
        Public Monitor As New FileModify
        Public AlertInterval As Integer = 600
        Public AlertMail As New AllSettingsClass.MailMessageSettingClass
        Public TwitteSetting As New AllSettingsClass.TwitterMessageSettingClass
    End Class
    Public Sub New(ByVal monitorSetting As MonitorSettingClass)
        m_setting = monitorSetting
    End Sub

    Private WithEvents m_fileMonitor As Timers.Timer
    Private m_filelistOld As FileInfoCollection
    ''' <summary>
    ''' Starts at Date's default of year 1, so the first DateDiff is billions of seconds and the
    ''' first alert always mails.
    ''' </summary>
    Private m_lastAlert As Date
    ' Ticks come on pool threads; a slow send must not let the next tick run beside it.
    Private ReadOnly m_tickLock As New Object
    Public Sub Start()
        With m_setting
            ' Timers.Timer takes milliseconds and repeats by default, so the handler keeps firing
            ' until the process ends.
            m_fileMonitor = New Timers.Timer(.MonitorInterval * 1000)
            ' Taken before the timer starts, so the first tick already has a baseline to compare
            ' against.
            m_filelistOld = m_setting.Monitor.GetList

        End With
        m_fileMonitor.Start()
    End Sub
    Private Sub m_fileMonitor_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_fileMonitor.Elapsed
        SyncLock m_tickLock
        DebugWrite("ファイルチェック")
        Dim filelistNew As FileInfoCollection
        Dim filelistMod As FileInfoCollection
        filelistNew = m_setting.Monitor.GetList
        m_setting.Monitor.HasAdd = True
        filelistMod = m_setting.Monitor.GetModifyWithSetting(m_filelistOld, filelistNew)
        ' An alert fires only when the comparison returns at least one entry.
        If filelistMod.FileInfo.Count >= 1 Then
            DebugWrite("ファイル増加検知 = " & filelistMod.FileInfo.Count)
            sendAlertMail(filelistMod)
            sendAlertTwitter()
            startAlertForm()
        End If
        ' Replaced whether or not an alert fired, so each tick compares only with the list from
        ' one tick earlier.
        m_filelistOld = filelistNew
        End SyncLock
    End Sub

    Private Sub sendAlertMail(ByVal filelistMod As FileInfoCollection)
        Dim nowTime As Date = Now
        With m_setting
            ' Mail is skipped when there is no sender, or when the first two receiver addresses
            ' are both empty.
            If .AlertMail.SenderAddress = "" Then Exit Sub
            If (.AlertMail.ReciverAddress(0).Address & .AlertMail.ReciverAddress(1).Address) = "" Then Exit Sub
            ' Example: last alert at 10:00:00 and now 10:05:00 gives 300, which is not above 600,
            ' so this tick only logs.
            If DateDiff(DateInterval.Second, m_lastAlert, nowTime) > .AlertInterval Then
                Using mailMess As System.Net.Mail.MailMessage = .AlertMail.GetMailMessage("", "監視からのお知らせ" & Format(nowTime, "yyyy/MM/dd HH:mm:ss"))
                    Dim reciverAddress As AllSettingsClass.MailMessageSettingClass.RecieverAddressSet
                    Dim attacheFileName As String
                    For Each reciverAddress In .AlertMail.ReciverAddress
                        If reciverAddress.Address <> "" Then
                            ' One message is reused, so each recipient gets their own copy
                            ' addressed only to them, with only their attachment.
                            mailMess.To.Clear()
                            ' Disposing releases the file opened for the previous recipient's
                            ' attachment before the collection is cleared.
                            For Each attached As System.Net.Mail.Attachment In mailMess.Attachments
                                attached.Dispose()
                            Next
                            mailMess.Attachments.Clear()
                            mailMess.To.Add(reciverAddress.Address)
                            If reciverAddress.AttacheFlag Then
                                ' Keys are used as file paths, and Exit For stops after the first
                                ' one, so only the first changed file is attached.
                                For Each attacheFileName In filelistMod.FileInfo.Keys
                                    mailMess.Attachments.Add(New System.Net.Mail.Attachment(attacheFileName))
                                    Exit For
                                Next
                            End If
                            ' A failed send is logged and the loop moves on to the next recipient;
                            ' each send gets its own client, which Using disposes.
                            Try
                                Using sc As System.Net.Mail.SmtpClient = SMTP.CreateSmtpClient
                                    sc.Send(mailMess)
                                End Using
                                DebugWrite("メールを送信しました")
                            Catch ex As Exception
                                DebugWrite("メールの送信に失敗しました")
                            End Try
                        End If
                    Next
                End Using
            Else
                DebugWrite(Format(m_lastAlert, "yyyy/MM/dd HH:mm:ss") & "に通報済み")
            End If
        End With
        ' This line is reached after a send or a throttled tick, but not after the early exits
        ' above.
        m_lastAlert = nowTime
    End Sub
    Private Sub startAlertForm()
        AlertForm.DoAlert()
    End Sub

    Private Sub sendAlertTwitter()
        If m_setting.TwitteSetting.UseTwitter Then
            Try
                Dim TPW As New JalsaTro.TwitterPw.Client(AllSettingsClass.CK, AllSettingsClass.CKS)
                TPW.LoadConfig()
                Dim message As String = ""
                ' The post is a timestamp to the minute followed by the configured text. Errors
                ' are logged with any inner message and are not rethrown.
                message &= Format(Now(), "(yyyy/MM/dd HH:mm)") & " "
                message &= m_setting.TwitteSetting.AlermTwitterMessage
                TPW.Update(message)
                DebugWrite("Twitterに書き込みました")
            Catch ex As Exception
                Dim tmp As String = "Twitterの書込に失敗しました"
                If Not IsNothing(ex.InnerException) Then
                    tmp &= ":" & ex.InnerException.Message
                End If
                DebugWrite(tmp)
            End Try
        End If
    End Sub
End Class
End Namespace
