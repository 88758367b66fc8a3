' Edits the stored credentials. Loading fills the text boxes from the decrypted file. The test
' button builds a Config from the boxes and tries XAuth without saving, reporting the result.
' Saving encrypts and writes the boxes' values, then hides the form. Both loading and saving use
' the same fixed KEY.
Imports TwitterVB2
Imports System.Text

Public Class ConfigForm
	''' <summary>
	''' Passed to both LoadConfig and SaveConfig; a password saved under one value will not decrypt
	''' correctly under another.
	''' </summary>
	Private Const KEY As String = "W=A=N=K=O"
	Private Function createConfig() As Config
		Dim conf As New Config()
		conf.User = txtUser.Text
		conf.Pass = txtPass.Text
		Return conf
	End Function
	Private Sub btnAuthTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAuthTest.Click
		Dim conf As Config = createConfig()

		Dim tw As New TwitterAPI()
		Try
			Config.SetXAuth(tw, conf)

			Dim msg As New StringBuilder()
			msg.AppendLine("ログインに成功しました！")
			msg.AppendLine("設定を保存してください。")
			MessageBox.Show(msg.ToString(), "成功", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

		Catch ex As TwitterAPIException
			Dim msg As New StringBuilder()
			' Like matches the Status header by prefix, e.g. "401 Unauthorized" fits "401 *" and
			' selects the credentials message; other codes get only the generic line.
			If (ex.Response.Headers("Status") Like "500 *") Then
				msg.AppendLine("エラーが発生しました")
				msg.AppendLine("Twitterサーバがエラーを返しました。")
			ElseIf (ex.Response.Headers("Status") Like "401 *") Then
				msg.AppendLine("エラーが発生しました")
				msg.AppendLine("ユーザ名、パスワードを確認してください。")
			Else
				msg.AppendLine("エラーが発生しました")
			End If
			msg.AppendLine()
			msg.AppendLine("エラーの詳細：")
			msg.AppendLine(ex.Response.Headers("Status"))
			If (Not (IsNothing(ex.InnerException))) Then
				msg.AppendLine(ex.InnerException.Message())
			End If
			MessageBox.Show(msg.ToString(), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

		Catch ex As Exception
			Dim msg As New StringBuilder()
			msg.AppendLine("エラーが発生しました")
			msg.AppendLine(ex.Message())
			MessageBox.Show(msg.ToString(), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try


	End Sub

	Private Sub ConfigForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim conf As Config = Config.LoadConfig(KEY)
		With conf
			txtUser.Text = .User
			txtPass.Text = .Pass
		End With
	End Sub

	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
		Dim conf As Config = createConfig()
		Config.SaveConfig(KEY, conf)
		' Hide keeps the form instance alive rather than disposing it.
		Hide()
	End Sub

End Class
