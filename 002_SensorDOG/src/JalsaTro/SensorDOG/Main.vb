' Run sets up a dated log file in a log folder beside the executable, quits if the settings XML is
' missing, and loads the settings. It then gives the alert form and SMTP settings to the monitor
' before starting it, and shows the dog form as the main window until it closes. EditConfig
' instead runs the settings form in its own message loop.
Imports JalsaTro.BaseUtil
Namespace JalsaTro.SensorDOG
Public Class Main
    Public Sub Run()
        Dim dir As String = File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath) & "log" & System.IO.Path.DirectorySeparatorChar
        If Not My.Computer.FileSystem.DirectoryExists(dir) Then
            My.Computer.FileSystem.CreateDirectory(dir)
        End If
        dir = dir & "log_.txt"
        dir = JalsaTro.BaseUtil.File.GetRotateFileNameWithDate(dir, Now)

        Dim debugout As New JalsaTro.BaseUtil.File.DebugToFile(dir)

        If Not My.Computer.FileSystem.FileExists(AllSettingsClass.GetSettingXmlFullpath) Then
            DebugWrite("設定ファイルが見つかりません")
            MessageBox.Show("設定ファイルが見つかりません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If
        DebugWrite("設定ファイル読込")
        Dim setting As AllSettingsClass
        setting = AllSettingsClass.loadSetting()
        ' The log file is opened only when the settings enable logging.
        If setting.EnableLog Then
            debugout.Open()
        End If
        'ログの開始



        DebugWrite("警告画面初期化")
        Dim warningForm As AlertForm
        warningForm = New AlertForm(setting.AlertSetting)

        DebugWrite("モニタ初期化")
        Dim monitor As New MonitorClass(setting.MonitorSetting)
        monitor.SMTP = setting.SMTP
        monitor.AlertForm = warningForm

        DebugWrite("モニタ起動")
        monitor.Start()

        DebugWrite("通常画面初期化")
        Dim nomalForm As DogForm
        nomalForm = New DogForm(setting.DogSetting)
        nomalForm.StartDog()

        DebugWrite("通常画面起動")
        ' Blocks until the dog form closes; the log is closed after that.
        Application.Run(nomalForm)

        DebugWrite("終了")
        debugout.Close()
    End Sub
    Public Sub EditConfig()
        Dim ConfForm As ConfigForm
        ConfForm = New ConfigForm()
        Application.Run(ConfForm)
    End Sub
End Class
End Namespace
