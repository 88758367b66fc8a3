<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigForm
	Inherits System.Windows.Forms.Form

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer

	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.txtUser = New System.Windows.Forms.TextBox
		Me.txtPass = New System.Windows.Forms.TextBox
		Me.btnSave = New System.Windows.Forms.Button
		Me.btnAuthTest = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(47, 12)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "ユーザ名"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(12, 37)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(52, 12)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "パスワード"
		'
		'txtUser
		'
		Me.txtUser.Location = New System.Drawing.Point(65, 6)
		Me.txtUser.Name = "txtUser"
		Me.txtUser.Size = New System.Drawing.Size(221, 19)
		Me.txtUser.TabIndex = 1
		'
		'txtPass
		'
		Me.txtPass.Location = New System.Drawing.Point(65, 34)
		Me.txtPass.Name = "txtPass"
		Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPass.Size = New System.Drawing.Size(221, 19)
		Me.txtPass.TabIndex = 3
		'
		'btnSave
		'
		Me.btnSave.Location = New System.Drawing.Point(211, 59)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(75, 23)
		Me.btnSave.TabIndex = 5
		Me.btnSave.Text = "保存"
		Me.btnSave.UseVisualStyleBackColor = True
		'
		'btnAuthTest
		'
		Me.btnAuthTest.Location = New System.Drawing.Point(65, 59)
		Me.btnAuthTest.Name = "btnAuthTest"
		Me.btnAuthTest.Size = New System.Drawing.Size(75, 23)
		Me.btnAuthTest.TabIndex = 4
		Me.btnAuthTest.Text = "認証テスト"
		Me.btnAuthTest.UseVisualStyleBackColor = True
		'
		'ConfigForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(299, 91)
		Me.Controls.Add(Me.btnAuthTest)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.txtPass)
		Me.Controls.Add(Me.txtUser)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ConfigForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Twitter設定"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents txtUser As System.Windows.Forms.TextBox
	Friend WithEvents txtPass As System.Windows.Forms.TextBox
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents btnAuthTest As System.Windows.Forms.Button
End Class
