' Shows the dog picture sized to the window and, on a background thread, plays a random sound from
' a folder at random intervals with random balance and volume. StartDog starts two things: a 100
' ms timer, whose ticks are marshalled onto the UI thread with Invoke to repaint the picture, and
' the sound thread. StopDog, which also runs when the form closes, stops both.
Imports JalsaTro.DXAV
Imports System.Timers

Namespace JalsaTro.SensorDOG
Public Class DogForm
    Public Class DogSettingClass
        Public DogVoiceFile As String
        Public DogVoiceDir As String
        Public DogViewFile As String
        Public MinWaitSec As Integer = 3
        Public MaxWaitSec As Integer = 10
    End Class
    Dim m_dogSetting As DogSettingClass
    Dim m_audio As Audio
    Dim m_voices() As String
    WithEvents m_timGifAnimation As New System.Timers.Timer(100)
    Public Sub New(ByVal setting As DogSettingClass)
        ' この呼び出しはDesignerで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        m_dogSetting = setting
        m_audio = New Audio
        ' 鳴き声は DogVoiceDir のファイルから選ぶ
        m_voices = System.IO.Directory.GetFiles(m_dogSetting.DogVoiceDir)
        ' DogVoiceDir must hold at least one file, because the first one is opened here.
        m_audio.Open(m_voices(0))
        ' The clone outlives the Using block, which disposes the loaded image.
        Using img As System.Drawing.Image = System.Drawing.Image.FromFile(m_dogSetting.DogViewFile)
            picDogView.Image = img.Clone
        End Using
        Me.Size = picDogView.Image.Size
        Me.Height += 20
        picDogView.SizeMode = PictureBoxSizeMode.Zoom
    End Sub


    Dim dogThread As Threading.Thread
    Public Sub StartDog()
        ' A new thread starts only if none exists or the last one has ended.
        If IsNothing(dogThread) OrElse Not dogThread.IsAlive Then
            m_timGifAnimation.Start()
            dogThread = New Threading.Thread(AddressOf dogThreadWork)
            dogThread.Start()
        End If
    End Sub
    Private Sub dogThreadWork()
        Try
            While (True)
                Dim ms As Integer = m_dogSetting.MinWaitSec * 1000
                ' With the defaults 3 and 10, this is 3000 ms plus 0 to 7 whole seconds, so 3000
                ' to 10000 ms.
                ms += CInt(Rnd() * (m_dogSetting.MaxWaitSec - m_dogSetting.MinWaitSec)) * 1000
                m_audio.Open(m_voices(CInt(Int(Rnd() * m_voices.Length))))
                Dim balance As Integer
                ' This gives -5000 to 5000; the volume below gives -1000 to 0.
                balance = CInt(Rnd() * 10000) - 5000
                m_audio.Balance = balance

                Dim volume As Integer
                volume = CInt(Rnd() * -1000)
                m_audio.Volume = volume
                System.Threading.Thread.Sleep(ms)
                m_audio.SeekTop()
                m_audio.PlaySound()
            End While
        Catch ex As System.Threading.ThreadAbortException
        End Try
    End Sub
    Public Sub StopDog()
        m_timGifAnimation.Stop()
        If Not IsNothing(dogThread) AndAlso dogThread.IsAlive Then
            ' Abort ends the loop through the ThreadAbortException that dogThreadWork catches.
            dogThread.Abort()
        End If
    End Sub

    Private Sub DogForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        StopDog()
    End Sub
    Private Delegate Sub dlgGifAnimation()
    Private Sub m_timGifAnimation_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_timGifAnimation.Elapsed
        picDogView.Invoke(New dlgGifAnimation(AddressOf gifAnimationRefresh))
    End Sub
    Private Sub gifAnimationRefresh()
        picDogView.Refresh()
    End Sub
End Class
End Namespace
