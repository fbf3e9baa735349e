''' <summary>
''' Tests ClassMainData, ClassKeyword and ClassNo against data files written into Data.Folder, with
''' each test body run inside Ui.Run. Items builds one record of every item kind, including a real
''' file and two paths that do not exist. Tests queue dialog replies with Ui.Answer before the call
''' that shows the dialogs, then compare the text before the first colon of each Ui.Shown entry with
''' the expected titles. Tests assign the shared globals g_tagObject, g_mainobject and g_no
''' themselves before exercising them.
''' </summary>
Public Class DataTests
    Private Shared Function Items(ByVal Doc As String) As ClassMainData.mainData()
        ' The document is written empty so that the first record points at an existing file,
        ' unlike the "/no/such.txt" record.
        File.WriteAllText(Doc, "")
        Dim list As ClassMainData.mainData() = {
            Data.Item(Doc, "Report", ClassMainData.fileShurui.file, "_3__4_"),
            Data.Item("/no/such.txt", "Report", ClassMainData.fileShurui.file, "_3__4_"),
            Data.Item("/no/such", "gone", ClassMainData.fileShurui.folder),
            Data.Item(Data.Folder, "here", ClassMainData.fileShurui.folder, "_4_"),
            Data.Item("http://Example.com/", "web", ClassMainData.fileShurui.url, "_5__4_"),
            Data.Item("mailto:a@b", "mail", ClassMainData.fileShurui.mail, "", "Hello World"),
            Data.Item("アイテム1", "thing", ClassMainData.fileShurui.memo, "_4_")}
        ' Every record gets a distinct index, picture and buy date, so the round-trip comparison
        ' can catch any field that is lost.
        For i As Integer = 0 To list.Length - 1
            list(i).index = i + 10
            ' Access days rise with i, so sorting newest first must return exactly the reversed
            ' list.
            list(i).lastAccessDatetime = New Date(2024, 1, 1 + i, 9, 30, 15)
            list(i).pict = "p" & i & ".png"
            list(i).buyDate = New Date(2020, 2, 1 + i)
        Next
        Return list
    End Function

    <Fact>
    Public Sub MainDataFiltersSortsTagsAndKeepsEveryField()
        Ui.Run(Sub()
                   Dim Doc As String = Path.Combine(Data.Folder, "doc.txt")
                   Dim saved As ClassMainData.mainData() = Items(Doc)
                   Data.Fresh({Data.Tag(1, "A", _folder:=True), Data.Tag(2, "B", 1, True), Data.Tag(3, "c", 2), Data.Tag(4, "d"), Data.Tag(5, "e")}, saved)
                   g_tagObject = New ClassKeyword(Data.Folder)
                   Dim main As New ClassMainData(Data.Folder)
                   Dim keys = Function(t1 As Integer, t2 As Integer, text As String) main.filteredList(t1, t2, text).Keys.ToArray()

                   ' With no tag and no text, only the two records whose paths do not exist are
                   ' left out. The missing file is still held, with flag False.
                   Assert.Equal({Doc, Data.Folder, "http://Example.com/", "mailto:a@b", "アイテム1"}, keys(0, 0, ""))
                   Assert.False(main.getObject("/no/such.txt").flag)
                   ' Both tag numbers must be present. Doc's "_3__4_" matches (4, 3), and the
                   ' URL's "_5__4_" matches only (5, 4).
                   Assert.Equal({Doc, "http://Example.com/"}, keys(4, 3, "").Concat(keys(5, 4, "")))
                   ' Doc matches folder tag 1 only through tag 3, whose parent is 2, whose parent
                   ' is 1. So a folder also matches tags anywhere below it.
                   Assert.Equal({Doc}, keys(1, 0, ""))
                   ' Text matches title, path or the last field, ignoring case. "/no/such.txt" has
                   ' the title Report but is still not returned.
                   Assert.Equal({Doc, "http://Example.com/", "mailto:a@b"}, keys(0, 0, "REPORT").Concat(keys(0, 0, "example.COM")).Concat(keys(0, 0, "world")))
                   Assert.Equal(saved.Reverse().Select(Function(d) d.path), main.sortDate().Select(Function(kv) kv.Key))

                   ' Setting the same tag twice stores it once, appended after the tags already
                   ' there.
                   main.setTag("アイテム1", 5)
                   main.setTag("アイテム1", 5)
                   Assert.Equal("_4__5_", main.getTag("アイテム1"))
                   main.removeTag("アイテム1", 4)
                   Assert.Equal("_5_", main.getTag("アイテム1"))
                   Assert.Equal("_4_", main.getTag(Data.Folder))
                   ' Removing a tag by number alone strips it from every item, so the URL drops
                   ' from "_5__4_" to "_4_".
                   main.removeTag(5)
                   Assert.Equal({"", "_4_"}, {main.getTag("アイテム1"), main.getTag("http://Example.com/")})

                   ' The saved records are brought in line with the changes above. flag is copied
                   ' from the loaded record so that all other fields are compared.
                   saved(6).keyword = ""
                   saved(4).keyword = "_4_"
                   Dim loaded As New ClassMainData(Data.Folder)
                   For Each d As ClassMainData.mainData In saved
                       d.flag = loaded.getObject(d.path).flag
                       Assert.Equal(d, loaded.getObject(d.path))
                   Next
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub UnreadableMainXmlIsRestoredFromBackup()
        Ui.Run(Sub()
                   Data.Fresh(Nothing, {Data.Item("http://a/", "A", ClassMainData.fileShurui.url)})
                   File.Copy(Path.Combine(Data.Folder, "main.xml"), Path.Combine(Data.Folder, "main.bak"))
                   File.WriteAllText(Path.Combine(Data.Folder, "main.xml"), "<broken")
                   ' First attempt: error box, retry refused, restore refused, so construction
                   ' throws. The second attempt accepts the restore and reads main.bak.
                   Ui.Answer(DialogResult.OK)
                   Ui.Answer(DialogResult.Cancel)
                   Ui.Answer(DialogResult.No)
                   Assert.ThrowsAny(Of Exception)(Function() New ClassMainData(Data.Folder))
                   Ui.Answer(DialogResult.OK)
                   Ui.Answer(DialogResult.Cancel)
                   Ui.Answer(DialogResult.Yes)
                   Assert.Equal("A", New ClassMainData(Data.Folder).getObject("http://a/").title)
                   ' The three dialogs from the failed first attempt are skipped.
                   Assert.Equal({"エラー", "再試行", "バックアップの復元"}, Ui.Shown.Skip(3).Select(Function(s) s.Split(":"c)(0)))
               End Sub)
    End Sub

    <Fact>
    Public Sub UnreadableFileWithNoBackupStopsTheStartAndIsKept()
        Ui.Run(Sub()
                   Dim thrown As New List(Of Exception)
                   Dim record As Threading.ThreadExceptionEventHandler = Sub(sender, e) thrown.Add(e.Exception)
                   AddHandler Application.ThreadException, record
                   ' For each of the two files, a broken file with no backup makes the main window
                   ' close itself. The file stays unchanged, no .bak appears, and no thread
                   ' exception is raised.
                   For Each name As String In {"main", "tag"}
                       Data.Fresh()
                       File.WriteAllText(Path.Combine(Data.Folder, name & ".xml"), "<broken")
                       g_mainobject = Nothing
                       g_tagObject = Nothing
                       Assert.True(Data.ShowMain().IsDisposed)
                       Assert.Equal("<broken", File.ReadAllText(Path.Combine(Data.Folder, name & ".xml")))
                       Assert.False(File.Exists(Path.Combine(Data.Folder, name & ".bak")))
                   Next
                   RemoveHandler Application.ThreadException, record
                   Assert.Empty(thrown)
                   Assert.Equal({"エラー", "エラー"}, Ui.Shown.Select(Function(s) s.Split(":"c)(0)))
               End Sub)
    End Sub

    <Fact>
    Public Sub FailedSaveRetriesThenGoesToAnotherFolder()
        Ui.Run(Sub()
                   Data.Fresh({Data.Tag(1, "A"), Data.Tag(2, "B")})
                   g_tagObject = New ClassKeyword(Data.Folder)
                   Dim blocked As String = Path.Combine(Data.Folder, "tag.xml")
                   Dim other As String = Directory.CreateDirectory(Path.Combine(Data.Folder, "other")).FullName
                   File.Delete(blocked)
                   ' A directory named tag.xml makes every save to that path fail.
                   Directory.CreateDirectory(blocked)
                   Try
                       ' Replies in order: error box, retry, error box again, give up retrying,
                       ' then choose the other folder.
                       Ui.Answer(DialogResult.OK)
                       Ui.Answer(DialogResult.Retry)
                       Ui.Answer(DialogResult.OK)
                       Ui.Answer(DialogResult.Cancel)
                       Ui.Answer(Cmd.OpenFolder(other))
                       g_tagObject.deleteTag(2)
                       Assert.Equal({"エラー", "保存の再試行", "エラー", "保存の再試行"}, Ui.Shown.Take(4).Select(Function(s) s.Split(":"c)(0)))
                       ' deleteTag saved the remaining tags to the folder that was chosen.
                       Assert.Equal({1}, New ClassKeyword(other).list.Keys)
                   Finally
                       Directory.Delete(blocked)
                       Directory.Delete(other, True)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub KeywordsKeepEveryFieldAndNumbersContinueAfterRestart()
        Ui.Run(Sub()
                   Dim box As ClassKeyword.tagdata = Data.Tag(5, "箱", 1, True)
                   box.index = 9
                   Data.Fresh({Data.Tag(1, "A", _folder:=True), Data.Tag(3, "c", 1), box})
                   g_tagObject = New ClassKeyword(Data.Folder)
                   Assert.True(g_tagObject.isChild(1))
                   Assert.False(g_tagObject.isChild(3))
                   ' The highest id counts, even though numbers 2 and 4 are unused.
                   Assert.Equal(5, g_tagObject.getTagMaxNo())
                   box.name = "棚"
                   box.parentNo = 3
                   box.shurui = ClassKeyword.shurui.keyword
                   g_tagObject.setData(box)
                   Assert.Equal(box, New ClassKeyword(Data.Folder).list(5))

                   ' A fresh ClassNo on each pass reloads the counters, so numbers continue across
                   ' restarts and the last ones issued are written to the .ini files.
                   For Each expected As Integer() In {({7, 1}), ({8, 2})}
                       g_no = New ClassNo
                       g_no.itemNoLoad()
                       g_no.tagNoLoad()
                       Assert.Equal(expected, {g_tagObject.newNo(), g_no.itemNewNo})
                   Next
                   Assert.Equal({"8", "2"}, {File.ReadAllText(Data.Folder & "\tagno.ini"), File.ReadAllText(Data.Folder & "\itemno.ini")})
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

End Class
