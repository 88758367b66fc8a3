Imports JalsaTro.SensorDOG

''' <summary>Jobs S1 to S4: the settings screen, its SMTP dialog, its browse buttons, the about box.</summary>
Public Class SensorDogSettingsTests
    ''' <summary>
    ''' Read from the path the program itself uses, so each test deletes, writes and reads the same
    ''' settings file the forms and loadSetting use.
    ''' </summary>
    Private ReadOnly xmlPath As String = AllSettingsClass.GetSettingXmlFullpath()

    ''' <summary>
    ''' xUnit builds a new instance for every test, so deleting the file here makes each test start
    ''' with no saved settings and see the defaults.
    ''' </summary>
    Public Sub New()
        IO.File.Delete(xmlPath)
    End Sub

    <Fact>
    Public Sub S1_SettingsScreenShowsDefaults_OkSavesEveryField_CancelSavesNothing()
        ' With no settings file, the form's boxes hold the defaults, which are paths under the
        ' program directory.
        Dim f As New ConfigForm()
        f.Show()
        Assert.Equal(Dir & "camera" & Path.DirectorySeparatorChar, f.txtMonitorPath.Text)
        Assert.Equal(Dir & "gazou/pasowanko.gif", f.txtDogView.Text)
        Assert.Equal(Dir & "dogvoice/", f.txtDogVoice.Text)
        Assert.Equal(Dir & "gazou/alert.gif", f.txtAlertViewFile.Text)
        Assert.Equal(Dir & "ongen/alert.mp3", f.txtAlertVoice.Text)
        ' Cancel must leave no settings file behind, so the later loadSetting calls see only what
        ' OK wrote.
        f.btnCancel.PerformClick()
        Assert.False(IO.File.Exists(xmlPath))

        ' A fresh form is needed because the first one was dismissed by Cancel.
        f = New ConfigForm()
        f.Show()
        f.txtSender.Text = "dog@example.com"
        f.txtReciever2.Text = "owner@example.com"
        f.txtSubject.Text = "件名"
        f.txtMailBody.Text = "本文"
        f.txtMonitorPath.Text = "/watched/"
        f.txtMonitorINterval.Text = "7"
        f.txtAlertSecond.Text = "4"
        f.txtAlertViewFile.Text = "/a.gif"
        f.txtAlertVoice.Text = "/a.mp3"
        f.txtDogView.Text = "/d.gif"
        f.txtDogVoice.Text = "/voices/"
        f.txtDogMinWait.Text = "2"
        f.txtDogMaxWait.Text = "9"
        f.chkUseTwitter.Checked = True
        f.txtAlertTwitterMsg.Text = "ナゥ"
        f.chkEnableLog.Checked = True
        f.btnOK.PerformClick()

        ' Reading back through loadSetting proves OK wrote each box to the file, not only to the
        ' form.
        Dim s As AllSettingsClass = AllSettingsClass.loadSetting()
        With s.MonitorSetting
            ' The first receiver address is expected empty and the second holds txtReciever2, so
            ' each receiver box maps to its own index in ReciverAddress.
            Assert.Equal({"dog@example.com", "", "owner@example.com", "件名", "本文", "/watched/", "ナゥ"},
                         {.AlertMail.SenderAddress, .AlertMail.ReciverAddress(0).Address, .AlertMail.ReciverAddress(1).Address, .AlertMail.Subject, .AlertMail.Body, .Monitor.Path, .TwitteSetting.AlermTwitterMessage})
            ' The number boxes come back as integers: "7", "4", "2" and "9" become 7, 4, 2 and 9.
            Assert.Equal({7, 4, 2, 9}, {.MonitorInterval, s.AlertSetting.ViewSecond, s.DogSetting.MinWaitSec, s.DogSetting.MaxWaitSec})
            Assert.True(.TwitteSetting.UseTwitter AndAlso s.EnableLog)
        End With
        Assert.Equal({"/a.gif", "/a.mp3", "/d.gif", "/voices/"}, {s.AlertSetting.ViewFile, s.AlertSetting.VoiceFile, s.DogSetting.DogViewFile, s.DogSetting.DogVoiceDir})
    End Sub

    <Fact>
    Public Sub S1_NumberBoxesTakeDigitsOnly_AndOkKeepsTheValueOfABoxHoldingNoNumber()
        Dim f As New ConfigForm()
        f.Show()
        f.txtMonitorINterval.Text = ""
        ' Each character goes through the box's own OnKeyPress. It is appended only when the
        ' handler leaves Handled false, which imitates typing.
        For Each c As Char In "1a2-"
            Dim e As New KeyPressEventArgs(c)
            Invoke(f.txtMonitorINterval, "OnKeyPress", e)
            If Not e.Handled Then f.txtMonitorINterval.AppendText(c)
        Next
        ' Tracing "1a2-": '1' and '2' pass, 'a' and '-' are marked handled, so the box ends as
        ' "12".
        Assert.Equal("12", f.txtMonitorINterval.Text)

        ' Pasted text passes the key filter.
        f.txtMonitorINterval.Text = "abc"
        ' A number in another box is still saved, so only the box holding no number keeps its old
        ' value.
        f.txtDogMaxWait.Text = "20"
        f.btnOK.PerformClick()
        Dim s As AllSettingsClass = AllSettingsClass.loadSetting()
        ' "abc" is not a number, so the interval keeps the default 10 it had before. The max wait
        ' takes the typed 20.
        Assert.Equal({10, 20}, {s.MonitorSetting.MonitorInterval, s.DogSetting.MaxWaitSec})
    End Sub

    <Fact>
    Public Sub S2_SmtpDialogOkReplacesTheSetting_CancelKeepsIt_SettingsOkSavesIt()
        Dim f As New ConfigForm()
        f.Show()
        ' The handler for the SMTP dialog is registered before the click that opens it.
        WhenShown(Function(d) TypeOf d Is JalsaTro.Mail.SmtpSettingForm,
                  Sub(d)
                      ' The dialog's controls are found by name, because the test only has the
                      ' dialog as a form.
                      Control(Of TextBox)(d, "txtHost").Text = "mail.example.com"
                      Control(Of TextBox)(d, "txtPort").Text = "2525"
                      Control(Of Button)(d, "btnOK").PerformClick()
                  End Sub)
        f.btnSMTP.PerformClick()
        ' The second dialog's Cancel must leave host and port as the first dialog's OK set them.
        WhenShown(Function(d) TypeOf d Is JalsaTro.Mail.SmtpSettingForm,
                  Sub(d)
                      Control(Of TextBox)(d, "txtHost").Text = "ignored.example.com"
                      Control(Of Button)(d, "btnCancel").PerformClick()
                  End Sub)
        f.btnSMTP.PerformClick()
        ' The SMTP values reach the file only through the settings form's OK.
        f.btnOK.PerformClick()

        Dim smtp As JalsaTro.Mail.SmtpSetting = AllSettingsClass.loadSetting().SMTP
        Assert.Equal("mail.example.com", smtp.Host)
        ' The port box text "2525" is stored as the number 2525.
        Assert.Equal(2525, smtp.Port)
    End Sub

    <Fact>
    Public Sub S3_BrowseButtonsOpenFileAndFolderDialogs()
        Dim f As New ConfigForm()
        f.Show()
        Dim shown As New List(Of String)
        ' The first three buttons pick files and the last two pick folders; one dialog handler is
        ' registered before each click.
        For Each b As Button In {f.btnAlertViewfileBrows, f.btnAlertVoiceFileBrows, f.btnDogView, f.btnDogVoiceFileBrows, f.btnBrowsFolder}
            ' The dialog is matched by its type name and its title is recorded.
            WhenShown(Function(d) d.GetType().Name = "DialogForm", Sub(d)
                                                 shown.Add(d.Text)
                                                 ' Mono's file view makes its thumbnails through this thread; closing before they are done hangs.
                                                 WaitFor(Function() False, 500)
                                                 d.Close()
                                             End Sub)
            b.PerformClick()
        Next
        ' The titles are listed in button order, so each button's dialog kind is checked.
        Assert.Equal({"Open", "Open", "Open", "Browse For Folder", "Browse For Folder"}, shown)
        f.Close()
    End Sub

    <Fact>
    Public Sub S4_AboutBoxShowsTheVersion()
        Dim f As New ConfigForm()
        f.Show()
        Dim version As String = Nothing
        ' The handler reads the version label and closes the box so that PerformClick returns.
        WhenShown(Function(d) TypeOf d Is InfoForm, Sub(d)
                                                       version = Control(Of Label)(d, "lblVer").Text
                                                       d.Close()
                                                   End Sub)
        f.Button1.PerformClick()
        ' The about box must show the running assembly's product version.
        Assert.Equal(Application.ProductVersion, version)
        f.Close()
    End Sub
End Class
