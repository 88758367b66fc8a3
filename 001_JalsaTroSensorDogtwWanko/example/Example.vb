' The twWanko library's short example: it shows ConfigForm. 保存 writes twWankoConfig.xml beside
' this program, and TweetWanko2 signs in with the account in that file beside its own program.
Module Example
    Sub Main()
        Dim f As New JalsaTro.SensorDog.twWanko.ConfigForm()
        f.ShowDialog()
    End Sub
End Module
