' Entry point: /S opens the settings editor, and any other command line runs the monitor under a
' named mutex. DebugWrite timestamps every log line.
Imports System.Windows.Forms

Namespace JalsaTro.SensorDOG
Module StartupMod
    Public Const MutexName As String = "SensorDog"
    Public MutexObject As System.Threading.Mutex

    <STAThread()> _
    Public Sub main()
        Dim m As New Main()

        ' Text comparison is case-insensitive, so /s also works.
        If StrComp(Command(), "/S", CompareMethod.Text) = 0 Then
            '設定画面表示
            m.EditConfig()
        Else
            MutexObject = New System.Threading.Mutex(False, MutexName)
            ' A zero timeout returns at once; False means another instance already holds the
            ' mutex.
            If MutexObject.WaitOne(0, False) = False Then
                MessageBox.Show("既に起動しています。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                m.Run()
            End If
        End If
    End Sub
    Public Sub DebugWrite(ByVal message As String)
        Dim tmp As String = Format(Now(), "yyyy/MM/dd HH:mm:ss")
        tmp &= vbTab
        tmp &= message
        Debug.WriteLine(tmp)
    End Sub
End Module
End Namespace
