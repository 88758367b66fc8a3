' A settings dialog that loads the whole settings object through AllSettingsClass.loadSetting into
' m_setting when the form loads, and copies the mail, monitored folder, alert, dog and log values
' into its controls. OK copies the controls back into the same object, saves it with saveSetting
' and closes. Cancel closes without saving, so all edits are discarded, including an SMTP change
' already accepted in the child dialog. The browse buttons only fill text boxes through file or
' folder dialogs. Nothing is written until OK is pressed.
Imports System.IO
Imports JalsaTro.BaseUtil
Imports JalsaTro.Mail

Namespace SensorDOG
Public Class ConfigForm

    ''' <summary>
    ''' The single settings instance read on load and written back on OK; every handler works on
    ''' this same object.
    ''' </summary>
    Private m_setting As AllSettingsClass

    Private Sub ConfigForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        m_setting = AllSettingsClass.loadSetting

        'メール設定
        With m_setting.MonitorSetting.AlertMail
            txtSender.Text = .SenderAddress
            ' Only the first two recipients are shown. With no recipient array, both boxes keep
            ' their designer text.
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
        'フォルダ設定
        With m_setting.MonitorSetting
            txtMonitorPath.Text = .Monitor.Path
            txtMonitorINterval.Text = .MonitorInterval
        End With
        '警告設定
        With m_setting.AlertSetting
            txtAlertSecond.Text = .ViewSecond.ToString
            txtAlertViewFile.Text = .ViewFile
            txtAlertVoice.Text = .VoiceFile
        End With
        '犬設定
        With m_setting.DogSetting
            txtDogView.Text = .DogViewFile
            txtDogVoice.Text = .DogVoiceFile
            txtDogMinWait.Text = .MinWaitSec
            txtDogMaxWait.Text = .MaxWaitSec
        End With
        '追記設定
        chkEnableLog.Checked = m_setting.EnableLog


    End Sub



    'OKボタン
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        With m_setting.MonitorSetting.AlertMail
            .SenderAddress = txtSender.Text
            ' ReDim Preserve keeps exactly two slots (indices 0 and 1) with their AttacheFlag; a
            ' slot that is Nothing is created before use. Any third recipient loaded earlier is
            ' dropped, and an empty box is still saved as an empty address.
            ReDim Preserve .ReciverAddress(1)
            If .ReciverAddress(0) Is Nothing Then .ReciverAddress(0) = New AllSettingsClass.MailMessageSettingClass.RecieverAddressSet
            If .ReciverAddress(1) Is Nothing Then .ReciverAddress(1) = New AllSettingsClass.MailMessageSettingClass.RecieverAddressSet
            .ReciverAddress(0).Address = txtReciever.Text
            .ReciverAddress(1).Address = txtReciever2.Text
            .Subject = txtSubject.Text
            .Body = txtMailBody.Text

        End With
        With m_setting.MonitorSetting
            .Monitor.Path = txtMonitorPath.Text
            ' Non-numeric input is silently ignored and the loaded value is kept; for example
            ' "10s" leaves MonitorInterval unchanged while "10" replaces it.
            If IsNumeric(txtMonitorINterval.Text) Then .MonitorInterval = txtMonitorINterval.Text
        End With
        With m_setting.AlertSetting
            ' Same rule as the interval: only text that passes IsNumeric replaces ViewSecond.
            If IsNumeric(txtAlertSecond.Text) Then .ViewSecond = txtAlertSecond.Text
            .ViewFile = txtAlertViewFile.Text
            .VoiceFile = txtAlertVoice.Text
        End With
        With m_setting.DogSetting
            .DogViewFile = txtDogView.Text
            .DogVoiceFile = txtDogVoice.Text
            ' Min and max are checked separately and never against each other, so a minimum of 30
            ' with a maximum of 5 is saved as typed.
            If IsNumeric(txtDogMinWait.Text) Then .MinWaitSec = txtDogMinWait.Text
            If IsNumeric(txtDogMaxWait.Text) Then .MaxWaitSec = txtDogMaxWait.Text
        End With
        m_setting.EnableLog = chkEnableLog.Checked

        ' This is the only place settings are persisted; the saved object also carries any SMTP
        ' change made through btnSMTP.
        AllSettingsClass.saveSetting(m_setting)

        Me.Close()
    End Sub

    'キャンセルボタン
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    '送信サーバー設定
    Private Sub btnSMTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSMTP.Click
        ' The child dialog starts from the current SMTP settings, and its Setting replaces them
        ' only when it returns OK; that change still needs OK on this form to be saved.
        Using frm As New SmtpSettingForm(m_setting.SMTP)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                m_setting.SMTP = frm.Setting
            End If
        End Using

    End Sub

#Region "ファイルブラウザ系"
    ''' <summary>
    ''' Starts the dialog at the path already in the box and writes back only on OK, so a cancelled
    ''' dialog leaves the text untouched.
    ''' </summary>
    Private Sub showOpenFileDialog(ByVal txt As TextBox, ByVal filter As String)
        Dim dig As New OpenFileDialog With _
                {.Multiselect = False, .Filter = filter, .FileName = txt.Text}
        If dig.ShowDialog = Windows.Forms.DialogResult.OK Then
            txt.Text = dig.FileName
        End If
    End Sub
    '警告時画像
    Private Sub btnAlertViewfileBrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlertViewfileBrows.Click
        ' Filters are label|pattern pairs: the first pair lists four image extensions, and the
        ' second uses "*.*" as both its label and its pattern.
        showOpenFileDialog(txtAlertViewFile, "画像データ|*.jpg;*.png;*.bmp;*.gif|*.*|*.*")
    End Sub

    '警告時音声
    Private Sub btnAlertVoiceFileBrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlertVoiceFileBrows.Click
        showOpenFileDialog(txtAlertVoice, "音声データ|*.mp3;*.wav|*.*|*.*")
    End Sub

    '実行中の画像
    Private Sub btnDogView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDogView.Click
        showOpenFileDialog(txtDogView, "画像データ|*.jpg;*.png;*.bmp;*.gif|*.*|*.*")
    End Sub
    '犬の鳴き声
    Private Sub btnDogVoiceFileBrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDogVoiceFileBrows.Click
        showOpenFileDialog(txtDogVoice, "音声データ|*.mp3;*.wav|*.*|*.*")
    End Sub

#End Region

    '監視対象のフォルダを選択
    Private Sub btnBrowsFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowsFolder.Click
        ' The folder dialog opens at the currently entered path; cancelling keeps the existing
        ' text.
        Dim dig As New FolderBrowserDialog With _
                {.SelectedPath = txtMonitorPath.Text, .Description = "監視対象のフォルダを選択してください。"}
        If dig.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtMonitorPath.Text = dig.SelectedPath
        End If
    End Sub
    'バージョン情報
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Shows the information dialog modally; Using disposes it once it closes.
        Using frm As New InfoForm
            frm.ShowDialog()
        End Using
    End Sub
End Class
End Namespace
