' Shows an alert picture with looping sound for a set number of seconds, using a worker thread so
' the caller is not blocked. The constructor opens the sound file, forces the window handle into
' existence, loads the image and starts a 100 ms timer that repaints the picture box on the UI
' thread to keep the GIF moving. DoAlert starts alertThreadWork unless an earlier run is still
' alive, and the worker passes every visibility change back to the UI thread through Invoke.
' Pressing Ctrl on the form aborts the worker and stops sound and display at once.
Imports System
Imports System.Timers
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading.Thread
Imports System.Threading
Imports JalsaTro.DXAV

Namespace JalsaTro.SensorDOG
Public Class AlertForm

    '　スレッドセーフにやっぱコントロール操作はしたい
    Private Delegate Sub setVisibleThreadSafe(ByVal visible As Boolean)

    Private Delegate Sub dlgGifAnimation()

    '　アラート設定
    Public Class AlertSettingClass

        Public VoiceFile As String
        Public ViewFile As String
        Public ViewSecond As Integer = 5

    End Class

    Private m_alertSetting As AlertSettingClass

    Private m_audio As Audio

    Private WithEvents m_timGifAnimation As New System.Timers.Timer(100) ' gif 再生用

    Public Sub New(ByVal setting As AlertSettingClass)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        m_alertSetting = setting

        m_audio = New Audio
        ' The file is opened once here, and each alert rewinds it with SeekTop instead of
        ' reopening it.
        m_audio.Open(m_alertSetting.VoiceFile)   ' 読込時間かかるから、ここであらかじめオープンしておく

        ' ↓の３行はGIF 画像のタイマー起動のために必要
        Me.Visible = True
        ' Showing and hiding the form with DoEvents creates its window handle, which
        ' picAlert.Invoke in the timer handler needs before the first tick.
        Application.DoEvents()
        Me.Visible = False
        Application.DoEvents()

        ' A clone is kept because the Using block disposes the image loaded from disk.
        Using img As Image = Image.FromFile(m_alertSetting.ViewFile)
            picAlert.Image = img.Clone
        End Using

        ' gif 再生開始
        m_timGifAnimation.Start()

    End Sub


    Public Sub DoAlert()

        'まず　音声開く
        '　ビジュアルイメージセット
        '　ビジュアル表示
        '　音声再生

        If IsNothing(alertThread) OrElse alertThread.IsAlive = False Then

            alertThread = New System.Threading.Thread(AddressOf Me.alertThreadWork)
            alertThread.Start()

        End If

    End Sub

    Private alertThread As Thread

    Private Sub alertThreadWork()

        Dim setVisibleThrSafe As New setVisibleThreadSafe(AddressOf Me.setVisible)

        ' 音声最初から
        m_audio.SeekTop()
        m_audio.LoopEnable = True
        m_audio.PlaySound()

        ' イメージ表示
        If Me.InvokeRequired Then
            Me.Invoke(setVisibleThrSafe, True)
        Else
            setVisible(True)
        End If

        '　秒数待つ

        System.Threading.Thread.Sleep(m_alertSetting.ViewSecond * 1000)

        '　消す

        m_audio.LoopEnable = False
        m_audio.StopSound()

        If Me.InvokeRequired Then
            Me.Invoke(setVisibleThrSafe, False)
        Else
            setVisible(False)
        End If

    End Sub

    Private Sub setVisible(ByVal visible As Boolean)
        ' TopMost is set on hide as well as show, so the form is always topmost once first used.
        Me.TopMost = True
        Me.Visible = visible
    End Sub

    Private Sub AlertForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        '　Ctrlをおすことで　消せちゃう
        If e.Control Then


            ' This handler runs on the UI thread, so setVisible is called directly without Invoke.
            alertThread.Abort()
            m_audio.LoopEnable = False
            m_audio.StopSound()

            setVisible(False)

        End If

    End Sub

    Private Sub m_timGifAnimation_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_timGifAnimation.Elapsed

        ' System.Timers.Timer raises Elapsed on a pool thread, so the repaint is marshalled to the
        ' control's thread.
        picAlert.Invoke(New dlgGifAnimation(AddressOf Me.gifAnimation))

    End Sub

    Private Sub gifAnimation()
        picAlert.Refresh()

    End Sub
End Class
End Namespace
