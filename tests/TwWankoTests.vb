Imports JalsaTro.SensorDog.twWanko

''' <summary>Jobs W1 to W3: the twWanko library's account, its dialog, and signing a TwitterAPI in.</summary>
Public Class TwWankoTests
    ''' <summary>
    ''' The same key must be given to save and to load; the tests below use it for every saved
    ''' account.
    ''' </summary>
    Public Const Key As String = "W=A=N=K=O"

    Public Shared Sub SaveAccount(ByVal user As String, ByVal pass As String)
        Config.SaveConfig(Key, New Config With {.User = user, .Pass = pass})
    End Sub

    <Fact>
    Public Sub W1_AccountIsSavedBesideTheProgram_PasswordComesBackOnlyWithTheKey()
        SaveAccount("wanko", "secret")
        ' The account file lies in the program directory under a fixed name.
        Assert.Equal(Path.Combine(Dir, "twWankoConfig.xml"), Config.ConfigFileFullPath)
        ' The password must not appear as plain text in the file.
        Assert.DoesNotContain("secret", IO.File.ReadAllText(Config.ConfigFileFullPath))
        Dim conf As Config = Config.LoadConfig(Key)
        Assert.Equal({"wanko", "secret"}, {conf.User, conf.Pass})
        Dim wrong As String = Nothing
        ' A wrong key may throw CryptographicException or may return some other text. Either way
        ' the result must not be the real password.
        Try
            wrong = Config.LoadConfig("W=A=N=K=X").Pass
        Catch ex As Security.Cryptography.CryptographicException
        End Try
        Assert.NotEqual("secret", wrong)
    End Sub

    <Fact>
    Public Sub W2_DialogShowsTheAccount_AuthTestReportsSuccess401And500_SaveSavesAndHides()
        NewTwitter()
        SaveAccount("wanko", "secret")
        Dim f As New ConfigForm()
        f.Show()
        ' The dialog fills its boxes from the saved account when it is shown.
        Assert.Equal({"wanko", "secret"}, {f.txtUser.Text, f.txtPass.Text})
        Dim texts As New List(Of String)
        ' A message box is answered before each auth test, and its text is recorded in order.
        AnswerMessageBox(texts)
        f.btnAuthTest.PerformClick()
        f.txtPass.Text = "wrong"
        AnswerMessageBox(texts)
        f.btnAuthTest.PerformClick()
        ' Pointing the Twitter data at a file that does not exist makes the server side fail,
        ' which gives the third, server-error message.
        Environment.SetEnvironmentVariable("TWITTERVB2_DATA", Path.Combine(NewFolder(), "none.xml"))
        AnswerMessageBox(texts)
        f.btnAuthTest.PerformClick()
        Assert.StartsWith("ログインに成功しました！", texts(0))
        Assert.Contains("ユーザ名、パスワードを確認してください。", texts(1))
        Assert.Contains("401 Unauthorized", texts(1))
        Assert.Contains("Twitterサーバがエラーを返しました。", texts(2))

        f.txtUser.Text = "sensor"
        f.txtPass.Text = "pw"
        ' Save hides the dialog and writes the new password, which is then read back with the key.
        f.btnSave.PerformClick()
        Assert.False(f.Visible)
        Assert.Equal("pw", Config.LoadConfig(Key).Pass)
    End Sub

    <Fact>
    Public Sub W3_SetXAuthSignsInWithTheSavedAccount()
        NewTwitter(Post("wanko", "mine", 1))
        SaveAccount("wanko", "secret")
        Dim api As New TwitterVB2.TwitterAPI()
        Config.SetXAuth(api, Key)
        ' SetXAuth signs in with the saved account, so the home timeline shows that account's
        ' post.
        Assert.Equal("mine", api.HomeTimeline()(0).Text)
        SaveAccount("wanko", "bad")
        ' A wrong saved password makes SetXAuth throw, and the exception carries the 401 status
        ' header.
        Dim ex As TwitterVB2.TwitterAPIException = Assert.Throws(Of TwitterVB2.TwitterAPIException)(Sub() Config.SetXAuth(New TwitterVB2.TwitterAPI(), Key))
        Assert.Equal("401 Unauthorized", ex.Response.Headers("Status"))
    End Sub
End Class
