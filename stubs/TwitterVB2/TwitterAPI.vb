' STAND-IN: TwitterVB2 was a Twitter client library, and the Twitter service behind it cannot be
' reached from here. This small working replacement keeps only the members the project calls and
' does the service's work on one data file, named by the environment variable TWITTERVB2_DATA
' (see README): accounts, registered applications, access tokens and posts. The OAuth
' authorization page is a plain stand-in: a page beside the data file shows a PIN for the data's
' first account.
Namespace TwitterVB2

    Public Class TwitterAPI
        Private m_screenName As String
        Private m_app As TwitterData.Application
        Private m_pin As String

        Public Property OAuth_Token As String
        Public Property OAuth_TokenSecret As String

        ''' <summary>
        ''' Signs in with an account's password (XAuth). A wrong password or consumer key gets 401.
        ''' </summary>
        Public Sub XAuth(ByVal user As String, ByVal pass As String, ByVal consumerKey As String, ByVal consumerSecret As String)
            Dim data As TwitterData = TwitterData.Load()
            Dim app As TwitterData.Application = data.FindApplication(consumerKey, consumerSecret)
            Dim acc As TwitterData.Account = data.FindAccount(user)
            If app Is Nothing OrElse acc Is Nothing OrElse acc.Password <> pass Then Throw TwitterAPIException.Create(401, "Unauthorized")
            m_app = app
            m_screenName = acc.ScreenName
        End Sub

        ''' <summary>
        ''' Writes the authorization page for the data's first account and returns its link.
        ''' </summary>
        Public Function GetAuthorizationLink(ByVal consumerKey As String, ByVal consumerSecret As String) As String
            Dim data As TwitterData = TwitterData.Load()
            m_app = data.FindApplication(consumerKey, consumerSecret)
            If m_app Is Nothing OrElse data.Accounts.Count = 0 Then Throw TwitterAPIException.Create(401, "Unauthorized")
            m_pin = New Random().Next(1000000, 9999999).ToString()
            Dim page As String = IO.Path.Combine(IO.Path.GetDirectoryName(IO.Path.GetFullPath(TwitterData.FilePath)), "authorize.html")
            IO.File.WriteAllText(page, String.Format("<html><body><p>{0} ({1}) による {2} との連携を許可しました。</p><p>PIN: {3}</p></body></html>",
                                                     data.Accounts(0).Name, data.Accounts(0).ScreenName, m_app.Name, m_pin))
            Return New Uri(page).AbsoluteUri
        End Function

        ''' <summary>
        ''' Exchanges the PIN shown on the authorization page for an access token of the first account.
        ''' </summary>
        Public Function GetAccessTokens(ByVal pin As String) As Boolean
            If m_pin Is Nothing OrElse pin <> m_pin Then Throw TwitterAPIException.Create(401, "Unauthorized")
            Dim data As TwitterData = TwitterData.Load()
            Dim tok As New TwitterData.Token With {.ScreenName = data.Accounts(0).ScreenName, .ConsumerKey = m_app.ConsumerKey,
                .Token = Guid.NewGuid().ToString("N"), .Secret = Guid.NewGuid().ToString("N")}
            data.Tokens.Add(tok)
            data.Save()
            m_pin = Nothing
            OAuth_Token = tok.Token
            OAuth_TokenSecret = tok.Secret
            m_screenName = tok.ScreenName
            Return True
        End Function

        ''' <summary>
        ''' Signs in with a saved access token.
        ''' </summary>
        Public Sub AuthenticateWith(ByVal consumerKey As String, ByVal consumerSecret As String, ByVal token As String, ByVal tokenSecret As String)
            Dim data As TwitterData = TwitterData.Load()
            Dim app As TwitterData.Application = data.FindApplication(consumerKey, consumerSecret)
            Dim tok As TwitterData.Token = data.Tokens.FirstOrDefault(Function(t) t.Token = token AndAlso t.Secret = tokenSecret)
            If app Is Nothing OrElse tok Is Nothing OrElse tok.ConsumerKey <> app.ConsumerKey Then Throw TwitterAPIException.Create(401, "Unauthorized")
            m_app = app
            m_screenName = tok.ScreenName
            OAuth_Token = token
            OAuth_TokenSecret = tokenSecret
        End Sub

        ''' <summary>
        ''' Posts of the signed-in account and of the accounts it follows, newest first.
        ''' </summary>
        Public Function HomeTimeline() As List(Of TwitterStatus)
            Dim data As TwitterData = signedInData()
            Dim names As New List(Of String)(data.FindAccount(m_screenName).Follows)
            names.Add(m_screenName)
            Return data.Timeline(Function(p) names.Contains(p.ScreenName, StringComparer.OrdinalIgnoreCase))
        End Function

        ''' <summary>
        ''' A user's posts, newest first; with no name, the signed-in account's. An unknown user gets 404.
        ''' </summary>
        Public Function UserTimeline(ByVal screenName As String) As List(Of TwitterStatus)
            Dim data As TwitterData = signedInData()
            If screenName = "" Then screenName = m_screenName
            Dim acc As TwitterData.Account = data.FindAccount(screenName)
            If acc Is Nothing Then Throw TwitterAPIException.Create(404, "Not Found")
            Return data.Timeline(Function(p) String.Equals(p.ScreenName, acc.ScreenName, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>
        ''' Posts as the signed-in account. The source is the name of the application that signed in.
        ''' </summary>
        Public Function Update(ByVal text As String) As TwitterStatus
            Dim data As TwitterData = signedInData()
            Dim post As New TwitterData.Post With {.ScreenName = m_screenName, .Text = text, .CreatedAt = DateTime.UtcNow, .Source = m_app.Name}
            data.Posts.Add(post)
            data.Save()
            Return data.ToStatus(post)
        End Function

        Private Function signedInData() As TwitterData
            If m_screenName Is Nothing Then Throw TwitterAPIException.Create(401, "Unauthorized")
            Return TwitterData.Load()
        End Function
    End Class

    Public Class TwitterUser
        Public Property ScreenName As String
        Public Property Name As String
    End Class

    Public Class TwitterStatus
        Public Property Text As String
        Public Property Source As String
        Public Property CreatedAtLocalTime As Date
        Public Property User As TwitterUser
    End Class

    ''' <summary>
    ''' The service's answer to a failed call: Response.Headers("Status") such as "401 Unauthorized".
    ''' </summary>
    Public Class TwitterAPIException
        Inherits Exception

        Public Class TwitterResponse
            Public ReadOnly Property Headers As New Net.WebHeaderCollection
        End Class

        Public ReadOnly Property Response As New TwitterResponse

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Friend Shared Function Create(ByVal code As Integer, ByVal reason As String, Optional ByVal detail As String = Nothing) As TwitterAPIException
            Dim status As String = code & " " & reason
            Dim inner As New Net.WebException(If(detail, "The remote server returned an error: (" & code & ") " & reason & "."))
            Dim ex As New TwitterAPIException(status, inner)
            ex.Response.Headers("Status") = status
            Return ex
        End Function
    End Class
End Namespace
