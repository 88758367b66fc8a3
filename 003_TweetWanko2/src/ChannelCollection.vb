''' チャンネルの管理を行う
Public Class ChannelCollection

    Public Class Channel
        Public UserName As String = ""

    End Class

    Public Channels As New List(Of Channel)  'チャンネルのリスト
    ''' <summary>
    ''' Negative selects the home timeline; otherwise it must be a valid index into Channels.
    ''' </summary>
    Public CurrentChannel As Integer        ' 表示中のチャンネル番号

    Private m_twitter As TwitterVB2.TwitterAPI
    ''' <summary>
    ''' Compared with DateDiff in whole minutes as a strict bound, so a 59-minute difference passes
    ''' and 60 does not.
    ''' </summary>
    Private m_twitterSinceMin As Integer = 60       'タイムライン取得の何分以内のものからにするか(HomeTimeline用)

    ''' TwitterVBインスタンスのセット
    Public Sub SetTwitter(ByVal twAPI As TwitterVB2.TwitterAPI)
        ' Must be called before GetNewTweet, which uses this instance without a check.
        m_twitter = twAPI
    End Sub

    ''' Tweet を取得する.ない場合はCurrentTweetに Nothing を返す場合がある.
    Public Function GetNewTweet() As TwitterVB2.TwitterStatus
        Dim CurrentTweet As TwitterVB2.TwitterStatus = Nothing

        Dim tweets() As TwitterVB2.TwitterStatus
        If CurrentChannel < 0 Then
            ' チャンネル番号が負なら自分のタイムラインから取得
            tweets = m_twitter.HomeTimeline.ToArray()
            For Each tw As TwitterVB2.TwitterStatus In tweets
                ' Returns only the first tweet, in timeline order, whose source contains this text
                ' and is within the window.
                If tw.Source Like "*パソわんこ*" Then
                    If DateDiff(DateInterval.Minute, tw.CreatedAtLocalTime, Now()) < m_twitterSinceMin Then
                        CurrentTweet = tw
                        Exit For
                    End If
                End If
            Next

        Else
            ' それ以外なら指定のユーザ名のタイムラインを先頭から取得する.

            Dim currentCh As ChannelCollection.Channel = Channels(CurrentChannel)
            tweets = m_twitter.UserTimeline(currentCh.UserName).ToArray()
            ' An empty timeline leaves the result Nothing.
            If tweets.Length > 0 Then CurrentTweet = tweets(0)

        End If

        Return CurrentTweet
    End Function

End Class
