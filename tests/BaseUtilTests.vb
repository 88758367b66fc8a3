Imports JalsaTro.BaseUtil

''' <summary>The rules of the maker's utility library that the watching rests on.</summary>
Public Class BaseUtilTests
    <Fact>
    Public Sub FileModify_ReportsAddedChangedAndDeletedFiles_OnlyAsItsFlagsAsk_IncludingSubfolders()
        ' Each run uses a new temporary folder, so files left by other runs do not appear in the
        ' lists.
        Dim d As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(d, "sub"))
        Dim changed As String = Path.Combine(d, "changed.txt"), deleted As String = Path.Combine(d, "deleted.txt"), added As String = Path.Combine(d, "sub", "added.txt")
        IO.File.WriteAllText(changed, "a")
        IO.File.WriteAllText(deleted, "a")
        Dim fm As New FileModify With {.Path = d, .FileSearchOption = FileIO.SearchOption.SearchAllSubDirectories}
        Dim before As FileModify.FileInfoCollection = fm.GetList()
        ' The new text is longer, so the length differs even if the write time does not change
        ' within the clock's resolution.
        IO.File.WriteAllText(changed, "longer")
        IO.File.Delete(deleted)
        IO.File.WriteAllText(added, "a")
        Dim after As FileModify.FileInfoCollection = fm.GetList()

        ' With all flags on, all three kinds come back. The keys are sorted before comparing:
        ' changed, deleted, then the path under sub.
        Assert.Equal({changed, deleted, added}, fm.GetModifyWithSetting(before, after).FileInfo.Keys.OrderBy(Function(k) k))
        fm.HasChange = False
        fm.HasDelete = False
        ' Flag changes build on each other. After this step only HasAdd is still on.
        Assert.Equal({added}, fm.GetModifyWithSetting(before, after).FileInfo.Keys)
        fm.HasAdd = False
        fm.HasDelete = True
        ' Now only HasDelete is on, and the deleted file's entry comes from the before list.
        Assert.Equal({deleted}, fm.GetModifyWithSetting(before, after).FileInfo.Keys)
        fm.FileSearchOption = FileIO.SearchOption.SearchTopLevelOnly
        ' The added file lies in sub, so a top-level listing leaves it out.
        Assert.DoesNotContain(added, fm.GetList().FileInfo.Keys)
    End Sub
End Class
