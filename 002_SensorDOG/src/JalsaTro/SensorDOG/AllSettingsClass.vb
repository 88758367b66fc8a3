' Keeps all application settings in one object that is stored as XML in a file beside the
' executable. loadSetting deserializes that file if it exists. It then fills every empty path with
' a default folder next to the executable and forces the file-monitor options to new files only,
' with subfolders searched. saveSetting overwrites the file with the serialized object. The nested
' setting classes of MonitorClass, AlertForm and DogForm are held as fields, so they are loaded
' and saved together with the mail settings and the log flag.
Imports System
Imports JalsaTro.BaseUtil
Imports System.Net.Mail

Namespace JalsaTro.SensorDOG
    Public Class AllSettingsClass


        Public Const XmlFile = "SensorDogSetting.xml"

        Public SMTP As New JalsaTro.Mail.SmtpSetting

        Public MonitorSetting As New MonitorClass.MonitorSettingClass
        Public AlertSetting As New AlertForm.AlertSettingClass
        Public DogSetting As New DogForm.DogSettingClass
        Public EnableLog As Boolean


#Region "共通メール設定"

        Public Class MailMessageSettingClass

            Public SenderAddress As String

            Public ReciverAddress() As RecieverAddressSet

            ''' <summary>
            ''' This default is the base subject, and GetMailMessage appends the caller's text to
            ''' it.
            ''' </summary>
            Public Subject As String = "パソわんこ　異常検知"

            Public Body As String = "パソわんこが異常を検知しました！"


            ''' <summary>
            ''' Subject and body are concatenated as stored text plus the argument. For example,
            ''' Body plus " cam1" gives the default sentence followed by " cam1". Only sender,
            ''' subject and body are set on the message.
            ''' </summary>
            Public Function GetMailMessage(ByVal AddSubject As String, ByVal AddBody As String) As MailMessage
                Dim mail As New MailMessage

                mail.From = New MailAddress(SenderAddress)


                JalsaTro.Mail.MailEncode.SetSubject_ISO2022JP(mail, Subject & AddSubject)
                JalsaTro.Mail.MailEncode.SetBody_ISO2022JP(mail, Body & AddBody)

                Return mail
            End Function

            Public Class RecieverAddressSet
                Public Address As String
                Public AttacheFlag As Boolean
            End Class

        End Class

        Public Class TwitterMessageSettingClass
            Public UseTwitter As Boolean = False
            Public AlermTwitterMessage As String = "パソわんこが異常を検知したナゥ！"
        End Class

#End Region

#Region "Twitter 設定"

        Friend Const CK As String = "YOUR_CONSUMER_KEY"
        Friend Const CKS As String = "YOUR_CONSUMER_SECRET"

#End Region


        ' 外部にセーブするファイルは以下　パス、ファイル名は以下
        ' SensorDogSetting.xml
        ' フォルダは実行ファイルと同じ場所
        ' 文字列定数 XmlFile に入れる


        ' 設定ファイルへの実行フォルダの場所　

        Public Shared Function GetSettingXmlFullpath() As String
            ' The result is the executable's folder, a separator and XmlFile, for example
            ' C:\app\SensorDogSetting.xml.
            Dim path As String = My.Application.Info.DirectoryPath
            path &= System.IO.Path.DirectorySeparatorChar
            path &= XmlFile

            Return path
        End Function


        Public Shared Function loadSetting() As AllSettingsClass
            Dim setting As New AllSettingsClass
            ' This blank value only survives when no XML file exists, because a loaded file
            ' replaces the whole object at the deserialize step.
            setting.DogSetting.DogViewFile = ""


            If My.Computer.FileSystem.FileExists(GetSettingXmlFullpath) Then


                ' 存在した場合　オブジェクトに設定を書き込む　ファイルがない場合は　デシリアライズ不可能
                Dim xml As String
                Using sr As New System.IO.StreamReader(GetSettingXmlFullpath)
                    '　存在していた場合ロードして　オブジェクト化する
                    xml = sr.ReadToEnd
                End Using

                ' The deserialized object replaces the fresh instance completely, and the checks
                ' below then patch any paths that are still empty.
                setting = DirectCast(XmlText.XmlDeconvert(xml, setting.GetType()), AllSettingsClass)

            End If


            Dim dir As String = File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath)

            ' In VB, comparing a string to "" with = is also True for Nothing, so fields missing
            ' from the XML get defaults too.
            If setting.MonitorSetting.Monitor.Path = "" Then
                Dim path As String = dir & "camera"
                path = File.GetDirectoryWithSeparatpr(path)
                setting.MonitorSetting.Monitor.Path = path
            End If

            If setting.DogSetting.DogViewFile = "" Then
                Dim path As String = dir & "gazou"
                path = File.GetDirectoryWithSeparatpr(path)
                ' Each default path is dir, a subfolder name and a separator, then a file name,
                ' for example dir & "gazou" & separator & "pasowanko.gif".
                setting.DogSetting.DogViewFile = path & "pasowanko.gif"
            End If
            If setting.DogSetting.DogVoiceDir = "" Then
                Dim path As String = dir & "dogvoice"
                path = File.GetDirectoryWithSeparatpr(path)
                setting.DogSetting.DogVoiceDir = path
            End If

            If setting.AlertSetting.ViewFile = "" Then
                Dim path As String = dir & "gazou"
                path = File.GetDirectoryWithSeparatpr(path)
                setting.AlertSetting.ViewFile = path & "alert.gif"
            End If
            If setting.AlertSetting.VoiceFile = "" Then
                Dim path As String = dir & "ongen"
                path = File.GetDirectoryWithSeparatpr(path)
                setting.AlertSetting.VoiceFile = path & "alert.mp3"
            End If


            ' ファイル監視オプション初期設定
            With setting.MonitorSetting
                ' These values are applied after loading, so whatever the XML held for these four
                ' options is always overridden.
                .Monitor.HasAdd = True
                .Monitor.HasChange = False
                .Monitor.HasDelete = False

                .Monitor.FileSearchOption = Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories
            End With


            ' Writes the final settings, defaults included, to the console as XML.
            Console.WriteLine(XmlText.XmlConvert(setting))
            Return setting

        End Function


        Public Shared Sub saveSetting(ByVal setting As AllSettingsClass)
            Dim xml As String = XmlText.XmlConvert(setting)

            '　上書き書き込み
            Using sw As New System.IO.StreamWriter(GetSettingXmlFullpath)
                sw.WriteLine(xml)
            End Using

        End Sub

    End Class

End Namespace
