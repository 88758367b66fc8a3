' Edits the program's saved settings through one dialog: Load reads them into the text boxes and
' check boxes, and OK copies the controls back and saves everything in one call. Every handler
' works on the same m_setting object, so changes from the SMTP sub-dialog are written only if OK
' is pressed later. Cancel and closing the window discard all edits. The browse buttons only fill
' text boxes through file or folder pickers, and the Twitter button starts an authorisation step
' that is separate from saving.
Imports JalsaTro.BaseUtil

Namespace JalsaTro.SensorDOG
Public Class ConfigForm
    ''' <summary>
    ''' Filled by ConfigForm_Load and used by every later handler, so Load must run before any
    ''' button click touches it.
    ''' </summary>
    Private m_setting As AllSettingsClass

    Private Sub ConfigForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '設定読込み－＞表示
        m_setting = AllSettingsClass.loadSetting()
        'メール
        With m_setting.MonitorSetting.AlertMail
            txtSender.Text = .SenderAddress
            ' Only the first two stored recipients are shown. With one recipient, the second box
            ' keeps whatever text it started with.
            If Not IsNothing(.ReciverAddress) Then
                If .ReciverAddress.Length >= 1 Then
                    txtReciever.Text = .ReciverAddress(0).Address
                End If
                If .ReciverAddress.Length >= 2 Then
                    txtReciever2.Text = .ReciverAddress(1).Address
                End If
            End If
            txtSubject.Text = .Subject
            txtMailBody.Text = .Body
        End With
        '監視
        With m_setting.MonitorSetting
            txtMonitorPath.Text = .Monitor.Path
            ' The interval is assigned straight to Text, which relies on implicit conversion
            ' rather than a ToString call.
            txtMonitorINterval.Text = .MonitorInterval
        End With
        '警告
        With m_setting.AlertSetting
            txtAlertSecond.Text = .ViewSecond.ToString()
            txtAlertViewFile.Text = .ViewFile
            txtAlertVoice.Text = .VoiceFile
        End With
        '犬
        With m_setting.DogSetting
            txtDogView.Text = .DogViewFile
            txtDogVoice.Text = .DogVoiceDir
            txtDogMinWait.Text = .MinWaitSec
            txtDogMaxWait.Text = .MaxWaitSec
        End With
        'Twitter
        With m_setting.MonitorSetting.TwitteSetting
            chkUseTwitter.Checked = .UseTwitter
            txtAlertTwitterMsg.Text = .AlermTwitterMessage
        End With
        '記録
        chkEnableLog.Checked = m_setting.EnableLog
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'メール
        With m_setting.MonitorSetting.AlertMail
            .SenderAddress = txtSender.Text
            ' Always stores exactly two recipient slots (upper bound 1), even when a box is empty,
            ' so the next load fills both boxes. Saved slots keep their AttacheFlag.
            ReDim Preserve .ReciverAddress(1)
            ' ReDim Preserve leaves any newly added slot as Nothing. For example, a file with one
            ' recipient keeps slot 0 and gets a new slot 1 here, so the Address assignments below
            ' never hit a null slot.
            If .ReciverAddress(0) Is Nothing Then .ReciverAddress(0) = New AllSettingsClass.MailMessageSettingClass.RecieverAddressSet()
            If .ReciverAddress(1) Is Nothing Then .ReciverAddress(1) = New AllSettingsClass.MailMessageSettingClass.RecieverAddressSet()
            .ReciverAddress(0).Address = txtReciever.Text
            .ReciverAddress(1).Address = txtReciever2.Text
            .Subject = txtSubject.Text
            .Body = txtMailBody.Text
        End With
        '監視
        With m_setting.MonitorSetting
            .Monitor.Path = txtMonitorPath.Text
            ' Blank or non-numeric text, such as "abc", leaves the previous interval in place
            ' rather than failing.
            If IsNumeric(txtMonitorINterval.Text) Then .MonitorInterval = txtMonitorINterval.Text
        End With
        '警告
        With m_setting.AlertSetting
            ' txtAlertSecond is an integer-mode box that starts at "0"; CInt turns its text into
            ' seconds. A box left blank or holding no number keeps the value it had.
            If IsNumeric(txtAlertSecond.Text) Then .ViewSecond = CInt(txtAlertSecond.Text)
            .ViewFile = txtAlertViewFile.Text
            .VoiceFile = txtAlertVoice.Text
        End With
        '犬
        With m_setting.DogSetting
            .DogViewFile = txtDogView.Text
            .DogVoiceDir = txtDogVoice.Text
            ' Min and max are checked independently, so nothing here requires the minimum to be no
            ' larger than the maximum.
            If IsNumeric(txtDogMinWait.Text) Then .MinWaitSec = txtDogMinWait.Text
            If IsNumeric(txtDogMaxWait.Text) Then .MaxWaitSec = txtDogMaxWait.Text
        End With
        'Twitter
        With m_setting.MonitorSetting.TwitteSetting
            .UseTwitter = chkUseTwitter.Checked
            .AlermTwitterMessage = txtAlertTwitterMsg.Text
        End With
        '記録
        m_setting.EnableLog = chkEnableLog.Checked
        '設定書込み
        AllSettingsClass.saveSetting(m_setting)
        '終了
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSMTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSMTP.Click
        ' The sub-form starts from the current SMTP settings. Its result replaces them in memory
        ' only on OK, and disk still waits for this form's OK.
        Using f As New JalsaTro.Mail.SmtpSettingForm(m_setting.SMTP)
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                m_setting.SMTP = f.Setting
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens the picker at the box's current text. On cancel the box is left unchanged.
    ''' </summary>
    Private Sub showOpenFileDialog(ByVal txt As TextBox, ByVal filter As String)
        Dim f As New OpenFileDialog
        f.Multiselect = False
        f.Filter = filter
        f.FileName = txt.Text
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt.Text = f.FileName
        End If
    End Sub

    Private Sub btnAlertViewfileBrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlertViewfileBrows.Click
        ' The filter string holds label and pattern pairs split by "|", and the second pair uses
        ' "*.*" as both label and pattern.
        showOpenFileDialog(txtAlertViewFile, "画像データ|*.jpg;*.png;*.bmp;*.gif|*.*|*.*")
    End Sub

    Private Sub btnAlertVoiceFileBrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlertVoiceFileBrows.Click
        showOpenFileDialog(txtAlertVoice, "音声データ|*.mp3;*.wav|*.*|*.*")
    End Sub

    Private Sub btnDogView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDogView.Click
        showOpenFileDialog(txtDogView, "画像データ|*.jpg;*.png;*.bmp;*.gif|*.*|*.*")
    End Sub

    Private Sub btnDogVoiceFileBrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDogVoiceFileBrows.Click
        Dim f As New FolderBrowserDialog
        f.SelectedPath = txtDogVoice.Text
        f.Description = "音声データのフォルダを選択してください。"
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The chosen folder goes through File.GetDirectoryWithSeparatpr before it is shown,
            ' the same treatment btnBrowsFolder_Click gives the monitor folder.
            txtDogVoice.Text = File.GetDirectoryWithSeparatpr(f.SelectedPath)
        End If
    End Sub

    Private Sub btnBrowsFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowsFolder.Click
        Dim f As New FolderBrowserDialog
        f.SelectedPath = txtMonitorPath.Text
        f.Description = "監視対象のフォルダを選択してください。"
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtMonitorPath.Text = File.GetDirectoryWithSeparatpr(f.SelectedPath)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Shown modally, and Using disposes the form once it closes.
        Using f As New InfoForm
            f.ShowDialog()
        End Using
    End Sub

    Private Sub btnTwitterConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTwitterConfig.Click
        ' The client is built from AllSettingsClass.CK and CKS. Nothing it returns is read or put
        ' into m_setting here, so this step lies outside the OK save path.
        Dim t As New JalsaTro.TwitterPw.Client(AllSettingsClass.CK, AllSettingsClass.CKS)
        t.StartOAuth()
    End Sub

End Class
End Namespace
