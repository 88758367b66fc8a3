' Shows an alert form that plays a looping warning sound and displays an image for a set number of
' seconds, then stops the sound and hides itself. The constructor opens the sound file, loads the
' image and starts a 100 ms timer whose handler repaints the picture box on the UI thread so the
' animation keeps moving. DoAlert runs the show–wait–hide sequence on a worker thread, and that
' thread passes every visibility change back to the UI thread. Pressing a key with Ctrl held ends
' the alert early.
Namespace SensorDOG
Public Class AlertForm
    ''' <summary>
    ''' アラートの設定項目
    ''' </summary>
    Public Class AlertSettingClass
        Public VoiceFile As String
        Public ViewFile As String
        ''' <summary>
        ''' The worker sleeps ViewSecond * 1000 ms between showing and hiding, so the default of 5
        ''' keeps the alert up for 5000 ms.
        ''' </summary>
        Public ViewSecond As Integer = 5
    End Class

    Private m_alertSetting As AlertSettingClass
    Private m_audio As JalsaTro.DXAV.Audio
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a pool thread, so its handler must marshal the repaint
    ''' to the UI thread.
    ''' </summary>
    Private WithEvents m_timGifAnimation As New System.Timers.Timer(100)
    Private alertThread As Threading.Thread

    Sub New(ByVal setting As AlertSettingClass)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        m_alertSetting = setting
        m_audio = New JalsaTro.DXAV.Audio
        m_audio.Open(m_alertSetting.VoiceFile)

        'フォームを表示して直ちに非表示とすることでアニメーションを優先的に開始する
        Me.Visible = True
        Application.DoEvents()
        Me.Visible = False
        Application.DoEvents()
        ' A clone is kept because the image that Image.FromFile returns holds the file open until
        ' it is disposed at the end of the Using block.
        Using img As Image = Image.FromFile(m_alertSetting.ViewFile)
            Me.picAlert.Image = img.Clone
        End Using
        m_timGifAnimation.Start()

    End Sub

    Public Sub DoAlert()
        ' A call made while the previous alert thread is still alive is ignored, so only one alert
        ' sequence runs at a time.
        If IsNothing(alertThread) OrElse Not alertThread.IsAlive Then
            alertThread = New System.Threading.Thread(AddressOf alertThreadWork)
            alertThread.Start()
        End If

    End Sub
    Private Delegate Sub setVisibleThreadSafe(ByVal visible As Boolean)
    Private Sub alertThreadWork()

        Dim setVisibleThrSafe As New setVisibleThreadSafe(AddressOf Me.setVisible)

        'アラーム
        m_audio.SeekTop()
        m_audio.LoopEnable = True
        m_audio.PlaySound()

        ' The worker is not the UI thread, so Invoke runs setVisible there and blocks until the
        ' form has been shown.
        If InvokeRequired Then
            Invoke(setVisibleThrSafe, True)
        Else
            setVisible(True)
        End If

        Threading.Thread.Sleep(m_alertSetting.ViewSecond * 1000)


        m_audio.LoopEnable = False
        m_audio.StopSound()
        If InvokeRequired Then
            Invoke(setVisibleThrSafe, False)
        Else
            setVisible(False)
        End If

    End Sub

    Private Sub setVisible(ByVal visible As Boolean)
        ' TopMost is set on both show and hide so the alert appears above other windows.
        TopMost = True
        Me.Visible = visible
    End Sub

    Private Sub AlertForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            alertThread.Abort()
            m_audio.LoopEnable = False
            m_audio.StopSound()
            setVisible(False)
        End If
    End Sub


    Private Delegate Sub dlgGifAnimation()

    Private Sub m_timGifAnimation_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_timGifAnimation.Elapsed

        '画像アニメーション実行
        picAlert.Invoke(New dlgGifAnimation(AddressOf gifAnimation))

    End Sub

    Private Sub gifAnimation()
        picAlert.Refresh()
    End Sub
End Class
End Namespace
