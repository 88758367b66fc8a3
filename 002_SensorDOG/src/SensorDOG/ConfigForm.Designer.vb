Namespace SensorDOG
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigForm))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSMTP = New System.Windows.Forms.Button()
        Me.txtSender = New System.Windows.Forms.TextBox()
        Me.txtReciever = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMailBody = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAlertViewFile = New System.Windows.Forms.TextBox()
        Me.txtAlertVoice = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDogVoice = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDogMinWait = New JalsaTro.BaseUtil.TextBoxEx()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDogMaxWait = New JalsaTro.BaseUtil.TextBoxEx()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtMonitorPath = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtMonitorINterval = New JalsaTro.BaseUtil.TextBoxEx()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnAlertViewfileBrows = New System.Windows.Forms.Button()
        Me.btnAlertVoiceFileBrows = New System.Windows.Forms.Button()
        Me.btnDogVoiceFileBrows = New System.Windows.Forms.Button()
        Me.btnBrowsFolder = New System.Windows.Forms.Button()
        Me.chkEnableLog = New System.Windows.Forms.CheckBox()
        Me.txtDogView = New System.Windows.Forms.TextBox()
        Me.btnDogView = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtReciever2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtAlertSecond = New JalsaTro.BaseUtil.TextBoxEx()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(357, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(103, 73)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(304, 476)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 38
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(385, 476)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 39
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSMTP
        '
        Me.btnSMTP.Location = New System.Drawing.Point(123, 137)
        Me.btnSMTP.Name = "btnSMTP"
        Me.btnSMTP.Size = New System.Drawing.Size(221, 23)
        Me.btnSMTP.TabIndex = 10
        Me.btnSMTP.Text = "送信サーバ(SMTP)設定"
        Me.btnSMTP.UseVisualStyleBackColor = True
        '
        'txtSender
        '
        Me.txtSender.Location = New System.Drawing.Point(123, 12)
        Me.txtSender.Name = "txtSender"
        Me.txtSender.Size = New System.Drawing.Size(221, 19)
        Me.txtSender.TabIndex = 1
        '
        'txtReciever
        '
        Me.txtReciever.Location = New System.Drawing.Point(123, 37)
        Me.txtReciever.Name = "txtReciever"
        Me.txtReciever.Size = New System.Drawing.Size(221, 19)
        Me.txtReciever.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "送信元アドレス"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "送信先アドレス１"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(123, 87)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(221, 19)
        Me.txtSubject.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "件名"
        '
        'txtMailBody
        '
        Me.txtMailBody.Location = New System.Drawing.Point(123, 112)
        Me.txtMailBody.Name = "txtMailBody"
        Me.txtMailBody.Size = New System.Drawing.Size(221, 19)
        Me.txtMailBody.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "メールの内容"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 251)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "警告画像"
        '
        'txtAlertViewFile
        '
        Me.txtAlertViewFile.Location = New System.Drawing.Point(123, 248)
        Me.txtAlertViewFile.Name = "txtAlertViewFile"
        Me.txtAlertViewFile.Size = New System.Drawing.Size(221, 19)
        Me.txtAlertViewFile.TabIndex = 18
        '
        'txtAlertVoice
        '
        Me.txtAlertVoice.Location = New System.Drawing.Point(123, 273)
        Me.txtAlertVoice.Name = "txtAlertVoice"
        Me.txtAlertVoice.Size = New System.Drawing.Size(221, 19)
        Me.txtAlertVoice.TabIndex = 21
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 276)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "警告音声"
        '
        'txtDogVoice
        '
        Me.txtDogVoice.Location = New System.Drawing.Point(123, 374)
        Me.txtDogVoice.Name = "txtDogVoice"
        Me.txtDogVoice.Size = New System.Drawing.Size(221, 19)
        Me.txtDogVoice.TabIndex = 30
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 377)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 12)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "犬の鳴き声"
        '
        'txtDogMinWait
        '
        Me.txtDogMinWait.Location = New System.Drawing.Point(123, 399)
        Me.txtDogMinWait.Name = "txtDogMinWait"
        Me.txtDogMinWait.PrintZero = True
        Me.txtDogMinWait.Size = New System.Drawing.Size(40, 19)
        Me.txtDogMinWait.TabIndex = 33
        Me.txtDogMinWait.Text = "0"
        Me.txtDogMinWait.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDogMinWait.TextFormat = Nothing
        Me.txtDogMinWait.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Numeric
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 402)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 12)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "繰り返しの早さ"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(169, 402)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 12)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "秒　～"
        '
        'txtDogMaxWait
        '
        Me.txtDogMaxWait.Location = New System.Drawing.Point(212, 399)
        Me.txtDogMaxWait.Name = "txtDogMaxWait"
        Me.txtDogMaxWait.PrintZero = True
        Me.txtDogMaxWait.Size = New System.Drawing.Size(40, 19)
        Me.txtDogMaxWait.TabIndex = 35
        Me.txtDogMaxWait.Text = "0"
        Me.txtDogMaxWait.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDogMaxWait.TextFormat = Nothing
        Me.txtDogMaxWait.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Numeric
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(258, 402)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 12)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "秒"
        '
        'txtMonitorPath
        '
        Me.txtMonitorPath.Location = New System.Drawing.Point(123, 182)
        Me.txtMonitorPath.Name = "txtMonitorPath"
        Me.txtMonitorPath.Size = New System.Drawing.Size(221, 19)
        Me.txtMonitorPath.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 185)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 12)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "監視フォルダ"
        '
        'txtMonitorINterval
        '
        Me.txtMonitorINterval.Location = New System.Drawing.Point(123, 207)
        Me.txtMonitorINterval.Name = "txtMonitorINterval"
        Me.txtMonitorINterval.PrintZero = True
        Me.txtMonitorINterval.Size = New System.Drawing.Size(40, 19)
        Me.txtMonitorINterval.TabIndex = 15
        Me.txtMonitorINterval.Text = "0"
        Me.txtMonitorINterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMonitorINterval.TextFormat = Nothing
        Me.txtMonitorINterval.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Numeric
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 210)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "監視間隔"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(169, 210)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 12)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "秒"
        '
        'btnAlertViewfileBrows
        '
        Me.btnAlertViewfileBrows.Location = New System.Drawing.Point(350, 247)
        Me.btnAlertViewfileBrows.Name = "btnAlertViewfileBrows"
        Me.btnAlertViewfileBrows.Size = New System.Drawing.Size(19, 20)
        Me.btnAlertViewfileBrows.TabIndex = 19
        Me.btnAlertViewfileBrows.Text = "..."
        Me.btnAlertViewfileBrows.UseVisualStyleBackColor = True
        '
        'btnAlertVoiceFileBrows
        '
        Me.btnAlertVoiceFileBrows.Location = New System.Drawing.Point(350, 272)
        Me.btnAlertVoiceFileBrows.Name = "btnAlertVoiceFileBrows"
        Me.btnAlertVoiceFileBrows.Size = New System.Drawing.Size(19, 20)
        Me.btnAlertVoiceFileBrows.TabIndex = 22
        Me.btnAlertVoiceFileBrows.Text = "..."
        Me.btnAlertVoiceFileBrows.UseVisualStyleBackColor = True
        '
        'btnDogVoiceFileBrows
        '
        Me.btnDogVoiceFileBrows.Location = New System.Drawing.Point(350, 373)
        Me.btnDogVoiceFileBrows.Name = "btnDogVoiceFileBrows"
        Me.btnDogVoiceFileBrows.Size = New System.Drawing.Size(19, 20)
        Me.btnDogVoiceFileBrows.TabIndex = 31
        Me.btnDogVoiceFileBrows.Text = "..."
        Me.btnDogVoiceFileBrows.UseVisualStyleBackColor = True
        '
        'btnBrowsFolder
        '
        Me.btnBrowsFolder.Location = New System.Drawing.Point(350, 182)
        Me.btnBrowsFolder.Name = "btnBrowsFolder"
        Me.btnBrowsFolder.Size = New System.Drawing.Size(19, 19)
        Me.btnBrowsFolder.TabIndex = 13
        Me.btnBrowsFolder.Text = "..."
        Me.btnBrowsFolder.UseVisualStyleBackColor = True
        '
        'chkEnableLog
        '
        Me.chkEnableLog.AutoSize = True
        Me.chkEnableLog.Location = New System.Drawing.Point(123, 447)
        Me.chkEnableLog.Name = "chkEnableLog"
        Me.chkEnableLog.Size = New System.Drawing.Size(124, 16)
        Me.chkEnableLog.TabIndex = 37
        Me.chkEnableLog.Text = "動作記録を全て残す"
        Me.chkEnableLog.UseVisualStyleBackColor = True
        '
        'txtDogView
        '
        Me.txtDogView.Location = New System.Drawing.Point(123, 349)
        Me.txtDogView.Name = "txtDogView"
        Me.txtDogView.Size = New System.Drawing.Size(221, 19)
        Me.txtDogView.TabIndex = 27
        '
        'btnDogView
        '
        Me.btnDogView.Location = New System.Drawing.Point(350, 349)
        Me.btnDogView.Name = "btnDogView"
        Me.btnDogView.Size = New System.Drawing.Size(19, 20)
        Me.btnDogView.TabIndex = 28
        Me.btnDogView.Text = "..."
        Me.btnDogView.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 353)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 12)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "実行中の画像"
        '
        'txtReciever2
        '
        Me.txtReciever2.Location = New System.Drawing.Point(123, 62)
        Me.txtReciever2.Name = "txtReciever2"
        Me.txtReciever2.Size = New System.Drawing.Size(221, 19)
        Me.txtReciever2.TabIndex = 5
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 65)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 12)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "送信先アドレス２"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(357, 91)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(103, 23)
        Me.Button1.TabIndex = 40
        Me.Button1.Text = "パソわんこについて"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 302)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 23
        Me.Label16.Text = "警告時間"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(169, 302)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(17, 12)
        Me.Label17.TabIndex = 25
        Me.Label17.Text = "秒"
        '
        'txtAlertSecond
        '
        Me.txtAlertSecond.Location = New System.Drawing.Point(123, 299)
        Me.txtAlertSecond.Name = "txtAlertSecond"
        Me.txtAlertSecond.PrintZero = True
        Me.txtAlertSecond.Size = New System.Drawing.Size(40, 19)
        Me.txtAlertSecond.TabIndex = 24
        Me.txtAlertSecond.Text = "0"
        Me.txtAlertSecond.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAlertSecond.TextFormat = Nothing
        Me.txtAlertSecond.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Numeric
        '
        'ConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 511)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.chkEnableLog)
        Me.Controls.Add(Me.btnBrowsFolder)
        Me.Controls.Add(Me.btnDogView)
        Me.Controls.Add(Me.btnDogVoiceFileBrows)
        Me.Controls.Add(Me.btnAlertVoiceFileBrows)
        Me.Controls.Add(Me.btnAlertViewfileBrows)
        Me.Controls.Add(Me.txtDogMaxWait)
        Me.Controls.Add(Me.txtAlertSecond)
        Me.Controls.Add(Me.txtMonitorINterval)
        Me.Controls.Add(Me.txtDogMinWait)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDogView)
        Me.Controls.Add(Me.txtDogVoice)
        Me.Controls.Add(Me.txtAlertVoice)
        Me.Controls.Add(Me.txtAlertViewFile)
        Me.Controls.Add(Me.txtMonitorPath)
        Me.Controls.Add(Me.txtMailBody)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.txtReciever2)
        Me.Controls.Add(Me.txtReciever)
        Me.Controls.Add(Me.txtSender)
        Me.Controls.Add(Me.btnSMTP)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConfigForm"
        Me.Text = "パソわんこ　設定"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSMTP As System.Windows.Forms.Button
    Friend WithEvents txtSender As System.Windows.Forms.TextBox
    Friend WithEvents txtReciever As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMailBody As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAlertViewFile As System.Windows.Forms.TextBox
    Friend WithEvents txtAlertVoice As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDogVoice As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDogMinWait As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDogMaxWait As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMonitorPath As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMonitorINterval As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnAlertViewfileBrows As System.Windows.Forms.Button
    Friend WithEvents btnAlertVoiceFileBrows As System.Windows.Forms.Button
    Friend WithEvents btnDogVoiceFileBrows As System.Windows.Forms.Button
    Friend WithEvents btnBrowsFolder As System.Windows.Forms.Button
    Friend WithEvents chkEnableLog As System.Windows.Forms.CheckBox
    Friend WithEvents txtDogView As System.Windows.Forms.TextBox
    Friend WithEvents btnDogView As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtReciever2 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtAlertSecond As JalsaTro.BaseUtil.TextBoxEx
End Class
End Namespace
