' Stores a user name and password as XML beside the application executable and hands them to the
' TwitterAPI XAuth call. The password goes through Cipher with a caller-supplied key, so saving
' and loading must use the same key. LoadConfig returns a blank Config when the file is absent;
' otherwise it deserializes, then decrypts.
Imports TwitterVB2
Imports System.IO
Imports JalsaTro.BaseUtil
Imports JalsaTro.BaseUtil.XmlText

Public Class Config
	Public User As String
	Public Pass As String
	Public Const ConfigFile As String = "twWankoConfig.xml"
	Private Const CK As String = "YOUR_CONSUMER_KEY"
	Private Const CKS As String = "YOUR_CONSUMER_SECRET"
	Public Shared ReadOnly Property ConfigFileFullPath() As String
		Get
			Return JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath) & ConfigFile
		End Get
	End Property
	Public Shared Function LoadConfig(ByVal key As String) As Config
		Dim conf As New Config()
		If (My.Computer.FileSystem.FileExists(ConfigFileFullPath)) Then
			Dim xml As String = ""
			Using sr As New StreamReader(ConfigFileFullPath)
				xml = sr.ReadToEnd
			End Using

			conf = CType(XmlDeconvert(xml, GetType(Config)), Config)
			' Decryption runs only on a loaded file; a blank instance keeps its fields unset.
			conf.Pass = Cipher.DecryptString(conf.Pass, key)
		End If
		Return conf
	End Function
	Public Shared Sub SaveConfig(ByVal key As String, ByVal conf As Config)
		' Overwrites Pass on the caller's object, so afterwards that object holds the encrypted
		' text.
		conf.Pass = Cipher.EncryptString(conf.Pass, key)
		Dim xml As String
		xml = XmlConvert(conf)

		Using sw As New StreamWriter(ConfigFileFullPath)
			sw.WriteLine(xml)
		End Using
	End Sub
	Public Shared Sub SetXAuth(ByRef tw As TwitterAPI, ByVal conf As Config)
		tw.XAuth(conf.User, conf.Pass, CK, CKS)
	End Sub
	''' <summary>
	''' Reads and decrypts the file, then delegates to the Config overload.
	''' </summary>
	Public Shared Sub SetXAuth(ByRef tw As TwitterAPI, ByVal key As String)
		Dim conf As Config = LoadConfig(key)
		SetXAuth(tw, conf)
	End Sub
End Class
