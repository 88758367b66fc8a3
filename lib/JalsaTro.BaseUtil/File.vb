Namespace JalsaTro.BaseUtil
    ''' <summary>
    ''' ファイル名、フォルダ名の操作とデバッグ出力のファイル記録
    ''' </summary>
    Public Class File

        ''' <summary>
        ''' 末尾に区切り文字がちょうど一つ付いたフォルダ名を返す
        ''' </summary>
        Public Shared Function GetDirectoryWithSeparatpr(ByVal path As String) As String
            ' Trims every trailing separator of either kind and then adds one. On Windows, both
            ' "C:\a\\" and "C:\a" give "C:\a\". An empty path gives just the separator.
            Return path.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        End Function

        ''' <summary>
        ''' log_.txt のような名前の拡張子の前に日付を入れる (log_20100401.txt)
        ''' </summary>
        Public Shared Function GetRotateFileNameWithDate(ByVal path As String, ByVal d As Date) As String
            ' For example, "C:\logs\log_.txt" with 2010-04-01 becomes "log_" & "20100401" &
            ' ".txt", joined back to "C:\logs". A bare file name has an empty folder part, and
            ' Combine then returns just the new name.
            Dim name As String = IO.Path.GetFileNameWithoutExtension(path) & Format(d, "yyyyMMdd") & IO.Path.GetExtension(path)
            Return IO.Path.Combine(IO.Path.GetDirectoryName(path), name)
        End Function

        ''' <summary>
        ''' Open から Close までの間、Debug の出力をファイルにも追記する
        ''' </summary>
        Public Class DebugToFile
            Private m_path As String
            Private m_listener As TextWriterTraceListener

            Public Sub New(ByVal path As String)
                m_path = path
            End Sub

            Public Sub Open()
                ' The file is opened for appending, so output from earlier runs is kept. Calling
                ' Open twice without Close adds a second listener, and the first one is no longer
                ' referenced here.
                m_listener = New TextWriterTraceListener(New IO.StreamWriter(m_path, True))
                ' Debug and Trace share this listener collection, so Debug output also reaches the
                ' file. AutoFlush writes each line to the file at once.
                Trace.AutoFlush = True
                Trace.Listeners.Add(m_listener)
            End Sub

            Public Sub Close()
                ' Close without an earlier Open, or a second Close, does nothing.
                If IsNothing(m_listener) Then Exit Sub
                Trace.Listeners.Remove(m_listener)
                m_listener.Close()
                m_listener = Nothing
            End Sub
        End Class
    End Class
End Namespace
