Namespace JalsaTro.Mail
    ''' <summary>
    ''' SMTP 設定の編集ダイアログ。OK のとき Setting に編集後の設定が入る
    ''' </summary>
    Public Class SmtpSettingForm
        Private m_setting As SmtpSetting

        Public Sub New(ByVal setting As SmtpSetting)
            InitializeComponent()
            ' The passed setting is kept until OK is pressed, so Setting returns it unchanged
            ' after Cancel.
            m_setting = setting
            txtHost.Text = setting.Host
            txtPort.Text = setting.Port.ToString()
            txtUser.Text = setting.User
            txtPassword.Text = setting.Password
            chkSsl.Checked = setting.EnableSsl
        End Sub

        Public ReadOnly Property Setting() As SmtpSetting
            Get
                Return m_setting
            End Get
        End Property

        Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
            ' OK builds a new object instead of editing the caller's. The caller's own setting
            ' stays as it was unless the caller takes Setting afterwards.
            m_setting = New SmtpSetting
            m_setting.Host = txtHost.Text
            ' CInt throws on empty or non-numeric port text. This happens before DialogResult is
            ' set, so OK does not complete.
            m_setting.Port = CInt(txtPort.Text)
            m_setting.User = txtUser.Text
            m_setting.Password = txtPassword.Text
            m_setting.EnableSsl = chkSsl.Checked
            ' Setting DialogResult closes the modal dialog, and ShowDialog then returns OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End Sub
    End Class
End Namespace
