Imports Microsoft.VisualBasic.FileIO

Namespace JalsaTro.BaseUtil
    ''' <summary>
    ''' フォルダのファイル一覧を取り、二つの一覧の差 (追加、変更、削除) を求める
    ''' </summary>
    Public Class FileModify
        ''' <summary>
        ''' The folder to list. GetList passes it unchanged to FileSystem.GetFiles.
        ''' </summary>
        Public Path As String
        ''' <summary>
        ''' These three flags choose which kinds of difference GetModifyWithSetting reports. All
        ''' three are on by default.
        ''' </summary>
        Public HasAdd As Boolean = True
        Public HasChange As Boolean = True
        Public HasDelete As Boolean = True
        ''' <summary>
        ''' By default only the folder's own files are listed. SearchAllSubDirectories also lists
        ''' files in subfolders, keyed by their full paths.
        ''' </summary>
        Public FileSearchOption As SearchOption = SearchOption.SearchTopLevelOnly

        ''' <summary>
        ''' フルパスをキーにしたファイル情報の一覧
        ''' </summary>
        Public Class FileInfoCollection
            Public FileInfo As New Dictionary(Of String, IO.FileInfo)
        End Class

        Public Function GetList() As FileInfoCollection
            Dim list As New FileInfoCollection
            ' Keys are the paths that GetFiles returns, so two lists are compared path by path. A
            ' renamed file therefore shows up as one deletion plus one addition.
            For Each f As String In FileSystem.GetFiles(Path, FileSearchOption)
                ' Refresh は今の状態を読み込んで保持する (FileInfo は初回参照まで読まない)
                list.FileInfo(f) = New IO.FileInfo(f)
                list.FileInfo(f).Refresh()
            Next
            Return list
        End Function

        ''' <summary>
        ''' HasAdd, HasChange, HasDelete で選んだ種類の差だけを返す
        ''' </summary>
        Public Function GetModifyWithSetting(ByVal oldList As FileInfoCollection, ByVal newList As FileInfoCollection) As FileInfoCollection
            ' Built only from the two lists, without reading the disk again. Added and changed
            ' entries carry the new FileInfo, and deleted entries carry the old one.
            Dim modList As New FileInfoCollection
            For Each kv As KeyValuePair(Of String, IO.FileInfo) In newList.FileInfo
                Dim old As IO.FileInfo = Nothing
                If Not oldList.FileInfo.TryGetValue(kv.Key, old) Then
                    If HasAdd Then modList.FileInfo(kv.Key) = kv.Value
                ElseIf HasChange AndAlso (old.LastWriteTime <> kv.Value.LastWriteTime OrElse old.Length <> kv.Value.Length) Then
                    modList.FileInfo(kv.Key) = kv.Value
                End If
            Next
            If HasDelete Then
                ' Deletions need a second pass over the old list, because the first pass only
                ' visits paths that exist in the new list.
                For Each kv As KeyValuePair(Of String, IO.FileInfo) In oldList.FileInfo
                    If Not newList.FileInfo.ContainsKey(kv.Key) Then modList.FileInfo(kv.Key) = kv.Value
                Next
            End If
            Return modList
        End Function
    End Class
End Namespace
