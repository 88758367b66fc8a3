' STAND-IN: JalsaTro.DXAV played sound through DirectX, a device that is not here.
' This plain stand-in keeps the calls: Open fails on a missing file as playback would, and
' PlaySound/StopSound print one line each (file, volume, balance, loop) instead of playing.
Namespace JalsaTro.DXAV
    Public Class Audio
        Private m_file As String
        Public Property Balance As Integer
        Public Property Volume As Integer
        Public Property LoopEnable As Boolean

        Public Sub Open(ByVal file As String)
            If Not IO.File.Exists(file) Then Throw New IO.FileNotFoundException("音声ファイルがありません", file)
            m_file = file
        End Sub

        Public Sub SeekTop()
        End Sub

        Public Sub PlaySound()
            print("PlaySound")
        End Sub

        Public Sub StopSound()
            print("StopSound")
        End Sub

        Private Sub print(ByVal action As String)
            Console.WriteLine("DXAV {0} file={1} volume={2} balance={3} loop={4}", action, m_file, Volume, Balance, LoopEnable)
        End Sub
    End Class
End Namespace
