Namespace JalsaTro.Mail
    ''' <summary>
    ''' 日本語の件名、本文を ISO-2022-JP でメッセージに入れる
    ''' </summary>
    Public Class MailEncode
        ''' <summary>
        ''' Looked up once, when the class is first used, and shared by the subject and the body.
        ''' </summary>
        Private Shared ReadOnly Jis As Text.Encoding = Text.Encoding.GetEncoding("iso-2022-jp")

        Public Shared Sub SetSubject_ISO2022JP(ByVal message As Net.Mail.MailMessage, ByVal subject As String)
            ' The encoding is set together with the text, so the subject goes out in ISO-2022-JP
            ' when the message is sent.
            message.SubjectEncoding = Jis
            message.Subject = subject
        End Sub

        Public Shared Sub SetBody_ISO2022JP(ByVal message As Net.Mail.MailMessage, ByVal body As String)
            message.BodyEncoding = Jis
            message.Body = body
        End Sub
    End Class
End Namespace
