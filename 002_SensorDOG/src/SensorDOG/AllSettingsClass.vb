' Holds all application settings as one object that is serialized to an XML file in the
' executable's directory. loadSetting deserializes that file if it exists, then fills in any empty
' image or sound path with a default file from the same directory and forces the monitor flags.
' saveSetting serializes the object back and overwrites the file. The nested mail class builds a
' message whose subject and body are encoded as ISO-2022-JP.
Imports System.IO
Imports System.Windows.Forms

Namespace SensorDOG
Public Class AllSettingsClass
    Public SMTP As JalsaTro.Mail.SmtpSetting = New JalsaTro.Mail.SmtpSetting
    Public MonitorSetting As MonitorClass.MonitorSettingClass = New MonitorClass.MonitorSettingClass
    Public AlertSetting As AlertForm.AlertSettingClass = New AlertForm.AlertSettingClass
    Public DogSetting As DogForm.DogSettingClass = New DogForm.DogSettingClass
    Public EnableLog As Boolean
    ''' <summary>
    ''' This is only a file name; GetSettingXmlFullpath joins it to the application directory.
    ''' </summary>
    Public Const XmlFile As String = "SensorDogSetting.xml"

    ''' <summary>
    ''' Settingファイルのフルパスを取得
    ''' </summary>
    Public Shared Function GetSettingXmlFullpath() As String

        Dim xmlFullPath As String = My.Application.Info.DirectoryPath
        xmlFullPath = xmlFullPath & System.IO.Path.DirectorySeparatorChar
        ' For a directory D the result is D, then the separator, then SensorDogSetting.xml.
        xmlFullPath = xmlFullPath & XmlFile

        Return xmlFullPath

    End Function
    ''' <summary>
    ''' Settingロード
    ''' </summary>
    Public Shared Function loadSetting() As AllSettingsClass

        Dim setting As New AllSettingsClass

        ' The dog paths start blank so that, when no file exists, the checks below replace them
        ' with defaults.
        setting.DogSetting.DogViewFile = ""
        setting.DogSetting.DogVoiceFile = ""
        If My.Computer.FileSystem.FileExists(GetSettingXmlFullpath) Then
            Dim strXml As String
            Using inFile As New System.IO.StreamReader(GetSettingXmlFullpath)
                strXml = inFile.ReadToEnd()
            End Using
            ' The deserialized object replaces the whole instance, so the defaults set above
            ' survive only if the deserializer keeps them.
            setting = JalsaTro.BaseUtil.XmlText.XmlDeconvert(strXml, setting.GetType)
        End If
        If setting.DogSetting.DogViewFile = "" Then
            setting.DogSetting.DogViewFile = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath) & "犬.bmp"
        End If
        If setting.DogSetting.DogVoiceFile = "" Then
            setting.DogSetting.DogVoiceFile = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath) & "犬.wav"
        End If
        ' ViewFile has no initializer and so starts as Nothing, which VB treats as equal to "", so
        ' a missing value also gets the default.
        If setting.AlertSetting.ViewFile = "" Then
            setting.AlertSetting.ViewFile = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath) & "侵入者発見.bmp"
        End If
        If setting.AlertSetting.VoiceFile = "" Then
            setting.AlertSetting.VoiceFile = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath) & "警告.wav"
        End If
        ' These flags are overwritten after every load, whatever was saved: additions are watched,
        ' changes and deletions are not.
        With setting.MonitorSetting
            .Monitor.HasAdd = True
            .Monitor.HasChange = False
            .Monitor.HasDelete = False
        End With
        Console.WriteLine(JalsaTro.BaseUtil.XmlText.XmlConvert(setting))

        Return setting
    End Function
    ''' <summary>
    ''' Settingセーブ
    ''' </summary>
    Public Shared Sub saveSetting(ByVal setting As AllSettingsClass)

        '保存
        Dim strXml As String
        strXml = JalsaTro.BaseUtil.XmlText.XmlConvert(setting)
        ' The StreamWriter path constructor replaces any existing file rather than appending to
        ' it.
        Using writer As New StreamWriter(GetSettingXmlFullpath)
            writer.WriteLine(strXml)
        End Using
    End Sub

    Public Class MailMessageSettingClass
        Public SenderAddress As String
        Public ReciverAddress() As RecieverAddressSet
        Public Subject As String = "センサードッグ"
        Public Body As String = "変化を発見しました！"

        ''' <summary>
        ''' MailMesssageにして返す
        ''' </summary>
        Public Function GetMailMessage(ByVal AddSubject As String, ByVal AddBody As String) As System.Net.Mail.MailMessage

            Dim message As New System.Net.Mail.MailMessage

            ' The MailAddress constructor throws if SenderAddress is empty or not a valid address.
            message.From = New System.Net.Mail.MailAddress(Me.SenderAddress)

            ' The caller's text is appended to the fixed prefix, so AddSubject "X" gives the
            ' subject "センサードッグX".
            JalsaTro.Mail.MailEncode.SetSubject_ISO2022JP(message, Me.Subject & AddSubject)
            JalsaTro.Mail.MailEncode.SetBody_ISO2022JP(message, Me.Body & AddBody)

            Return message
        End Function

        Public Class RecieverAddressSet
            Public Address As String
            Public AttacheFlag As Boolean
        End Class
    End Class

End Class
End Namespace
