Namespace JalsaTro.Mail
    ''' <summary>
    ''' 送信サーバ(SMTP)の設定
    ''' </summary>
    Public Class SmtpSetting
        ''' <summary>
        ''' The defaults send through port 25 on this machine, with no SSL and no sign-in.
        ''' </summary>
        Public Host As String = "localhost"
        Public Port As Integer = 25
        Public User As String = ""
        Public Password As String = ""
        Public EnableSsl As Boolean

        ''' <summary>
        ''' この設定で送信する SmtpClient を作る。ユーザ名が空なら認証しない
        ''' </summary>
        Public Function CreateSmtpClient() As Net.Mail.SmtpClient
            Dim client As New Net.Mail.SmtpClient(Host, Port)
            client.EnableSsl = EnableSsl
            ' An empty User sends without credentials, and Password is then ignored. Otherwise
            ' every send through this client uses these credentials.
            If User <> "" Then
                client.Credentials = New Net.NetworkCredential(User, Password)
            End If
            Return client
        End Function
    End Class
End Namespace
