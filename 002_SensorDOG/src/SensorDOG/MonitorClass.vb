' Polls a configured file listing every MonitorInterval seconds on a timer and compares it with
' the listing from the previous tick. When any change is reported, it mails each receiver and
' shows the alert form. SMTP and AlertForm must be set before Start, since ticks use both. The
' last listing and the last alert time are kept between ticks, whose bodies run one at a time
' under m_tickLock.
Imports JalsaTro.Mail
Imports System.Timers
Imports JalsaTro.BaseUtil
Imports JalsaTro.BaseUtil.FileModify

Namespace SensorDOG
Public Class MonitorClass
    Public Class MonitorSettingClass
        Public MonitorInterval As Integer = 10
        Public Monitor As New JalsaTro.BaseUtil.FileModify
        Public AlertInterval As Integer = 600
        Public AlertMail As New AllSettingsClass.MailMessageSettingClass
    End Class
    Public m_setting As MonitorSettingClass
    Public SMTP As SmtpSetting
    Public AlertForm As AlertForm

    Public Sub New(ByVal monitorSetting As MonitorSettingClass)
        m_setting = monitorSetting
    End Sub
    WithEvents m_fileMonitor As System.Timers.Timer
    Dim m_filelistOld As FileInfoCollection
    ' Ticks come on pool threads; a slow send must not let the next tick run beside it.
    Dim m_tickLock As New Object
    Public Sub Start()
        With m_setting
            m_fileMonitor = New Timers.Timer(.MonitorInterval * 1000)
            ' The baseline is taken at Start, so files present then are not reported as changes.
            m_filelistOld = m_setting.Monitor.GetList()
        End With
        m_fileMonitor.Start()
    End Sub
    Private Sub m_fileMonitor_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_fileMonitor.Elapsed
        SyncLock m_tickLock
        DebugWrite("ファイルチェック")
        Dim filelistNew As FileInfoCollection
        Dim filelistMod As FileInfoCollection
        filelistNew = m_setting.Monitor.GetList()
        m_setting.Monitor.HasAdd = True
        filelistMod = m_setting.Monitor.GetModifyWithSetting(m_filelistOld, filelistNew)
        ' The alert form is shown on every detection, even when the mail is held back by the
        ' interval.
        If filelistMod.FileInfo.Count >= 1 Then
            DebugWrite("ファイル増加検知 = " & filelistMod.FileInfo.Count)
            'メール処理
            sendAlertMail(filelistMod)
            'アラート画面表示処理
            startAlertForm()

        End If

        ' The newest listing becomes the next tick's baseline, whether or not a change was found.
        m_filelistOld = filelistNew
        End SyncLock
    End Sub
    Dim m_lastAlert As DateTime
    Private Sub sendAlertMail(ByVal filelistMod As FileInfoCollection)
        Dim nowTime As DateTime
        nowTime = Now
        With m_setting
            ' m_lastAlert starts at DateTime.MinValue, so the first detection always mails. With
            ' AlertInterval 600, a detection 400 s after the previous one is skipped.
            If DateDiff(DateInterval.Second, m_lastAlert, nowTime) > .AlertInterval Then
                Using msg As System.Net.Mail.MailMessage = .AlertMail.GetMailMessage("", "" & Format(nowTime, "yyyy/MM/dd HH:mm:ss"))
                    For Each r As AllSettingsClass.MailMessageSettingClass.RecieverAddressSet In .AlertMail.ReciverAddress
                        If r.Address <> "" Then
                            ' Each receiver gets a mail addressed only to them, with only their attachment.
                            msg.To.Clear()
                            ' The same message is reused, so the previous receiver's attachments
                            ' are disposed and removed first.
                            For Each a As System.Net.Mail.Attachment In msg.Attachments
                                a.Dispose()
                            Next
                            msg.Attachments.Clear()
                            msg.To.Add(r.Address)

                            If r.AttacheFlag Then
                                ' Keys serve as file paths; Exit For attaches only the first key
                                ' in enumeration order.
                                For Each key As String In filelistMod.FileInfo.Keys
                                    msg.Attachments.Add(New System.Net.Mail.Attachment(key))
                                    Exit For
                                Next
                            End If
                            Try
                                ' Each receiver gets a new client; a failed send is only logged
                                ' and the loop moves on.
                                Using client As System.Net.Mail.SmtpClient = SMTP.CreateSmtpClient
                                    client.Send(msg)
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
        ' This is updated even when mail was skipped, so mail goes out only after a gap longer
        ' than AlertInterval since the last detection.
        m_lastAlert = nowTime
    End Sub
    Private Sub startAlertForm()
        AlertForm.DoAlert()

    End Sub
End Class
End Namespace
