Namespace JalsaTro.TwitterPw
    ''' <summary>
    ''' OAuth で連携したアカウントで Twitter に書き込むクライアント。
    ''' 連携で得たアクセストークンは実行ファイルと同じフォルダの TwitterPw.xml に保存する
    ''' </summary>
    Public Class Client
        ''' <summary>
        ''' A file name only. ConfigFileFullPath joins it to the program's folder, so each copy of
        ''' the program keeps its own saved account.
        ''' </summary>
        Public Const ConfigFile As String = "TwitterPw.xml"

        Public Class TokenSetting
            Public Token As String
            Public TokenSecret As String
        End Class

        Private m_ck As String
        Private m_cks As String
        ''' <summary>
        ''' This one instance holds the sign-in state. StartOAuth or LoadConfig must run on the same
        ''' Client before Update.
        ''' </summary>
        Private m_twitter As New TwitterVB2.TwitterAPI

        Public Sub New(ByVal consumerKey As String, ByVal consumerSecret As String)
            m_ck = consumerKey
            m_cks = consumerSecret
        End Sub

        Public Shared ReadOnly Property ConfigFileFullPath() As String
            Get
                ' GetDirectoryWithSeparatpr ensures exactly one separator between the folder and
                ' the file name.
                Return JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath) & ConfigFile
            End Get
        End Property

        ''' <summary>
        ''' 認証ページを開いて PIN を入力してもらい、アクセストークンを保存する
        ''' </summary>
        Public Sub StartOAuth()
            Dim url As String = m_twitter.GetAuthorizationLink(m_ck, m_cks)
            ' ブラウザで開けないときも、リンクは入力欄の説明に出る
            Try
                ' If no browser can be started, the error is ignored and the prompt below still
                ' shows the link.
                Process.Start(url)
            Catch ex As ComponentModel.Win32Exception
            End Try
            ' InputBox returns "" both on Cancel and on an empty entry. Both cases end here and
            ' leave the saved file as it was.
            Dim pin As String = InputBox("認証ページに表示された PIN を入力してください。" & vbCrLf & url, "Twitter設定")
            If pin = "" Then Exit Sub
            m_twitter.GetAccessTokens(pin)
            Dim conf As New TokenSetting With {.Token = m_twitter.OAuth_Token, .TokenSecret = m_twitter.OAuth_TokenSecret}
            ' The file is written only after GetAccessTokens returns, so it holds the token pair
            ' that was just obtained.
            JalsaTro.BaseUtil.XmlText.WriteXmlFile(conf, ConfigFileFullPath)
            MessageBox.Show("Twitterとの連携を保存しました。", "Twitter設定", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        ''' <summary>
        ''' 保存したアクセストークンで認証する
        ''' </summary>
        Public Sub LoadConfig()
            ' Throws if the file is missing or cannot be read as a TokenSetting, so StartOAuth
            ' must have saved it first.
            Dim conf As TokenSetting = DirectCast(JalsaTro.BaseUtil.XmlText.ReadXmlFie(GetType(TokenSetting), ConfigFileFullPath), TokenSetting)
            m_twitter.AuthenticateWith(m_ck, m_cks, conf.Token, conf.TokenSecret)
        End Sub

        Public Sub Update(ByVal text As String)
            m_twitter.Update(text)
        End Sub
    End Class
End Namespace
