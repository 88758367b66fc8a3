' STAND-IN: the data of the Twitter service that TwitterAPI.vb stands in for (see there).
Imports System.Xml.Serialization

Namespace TwitterVB2
    <XmlRoot("Twitter")>
    Public Class TwitterData
        Public Class Account
            Public ScreenName As String
            Public Name As String
            Public Password As String
            Public Follows As New List(Of String)
        End Class

        Public Class Application
            Public ConsumerKey As String
            Public ConsumerSecret As String
            Public Name As String
        End Class

        Public Class Token
            Public Token As String
            Public Secret As String
            Public ScreenName As String
            Public ConsumerKey As String
        End Class

        Public Class Post
            Public ScreenName As String
            Public Text As String
            Public CreatedAt As DateTime
            Public Source As String
        End Class

        Public Accounts As New List(Of Account)
        Public Applications As New List(Of Application)
        Public Tokens As New List(Of Token)
        Public Posts As New List(Of Post)

        Public Shared ReadOnly Property FilePath As String
            Get
                Return Environment.GetEnvironmentVariable("TWITTERVB2_DATA")
            End Get
        End Property

        ''' <summary>
        ''' Reads the data file. A missing setting or an unreadable file is the service's error (500).
        ''' </summary>
        Public Shared Function Load() As TwitterData
            Try
                Using sr As New IO.StreamReader(FilePath)
                    Return DirectCast(New XmlSerializer(GetType(TwitterData)).Deserialize(sr), TwitterData)
                End Using
            Catch ex As Exception
                Throw TwitterAPIException.Create(500, "Internal Server Error", "TWITTERVB2_DATA: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Writes the data beside the file and then puts it in its place, so a reader never finds it half written.
        ''' </summary>
        Public Sub Save()
            Dim temp As String = FilePath & ".tmp"
            Using sw As New IO.StreamWriter(temp)
                Call New XmlSerializer(GetType(TwitterData)).Serialize(sw, Me)
            End Using
            If IO.File.Exists(FilePath) Then IO.File.Replace(temp, FilePath, Nothing) Else IO.File.Move(temp, FilePath)
        End Sub

        Public Function FindAccount(ByVal screenName As String) As Account
            Return Accounts.FirstOrDefault(Function(a) String.Equals(a.ScreenName, screenName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function FindApplication(ByVal consumerKey As String, ByVal consumerSecret As String) As Application
            Return Applications.FirstOrDefault(Function(a) a.ConsumerKey = consumerKey AndAlso a.ConsumerSecret = consumerSecret)
        End Function

        Public Function Timeline(ByVal filter As Func(Of Post, Boolean)) As List(Of TwitterStatus)
            Return Posts.Where(filter).OrderByDescending(Function(p) p.CreatedAt).Select(AddressOf ToStatus).ToList()
        End Function

        Public Function ToStatus(ByVal p As Post) As TwitterStatus
            Dim acc As Account = FindAccount(p.ScreenName)
            Return New TwitterStatus With {.Text = p.Text, .Source = p.Source, .CreatedAtLocalTime = p.CreatedAt.ToLocalTime(),
                .User = New TwitterUser With {.ScreenName = acc.ScreenName, .Name = acc.Name}}
        End Function
    End Class
End Namespace
