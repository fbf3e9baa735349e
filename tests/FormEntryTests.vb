''' <summary>
''' Drives the entry dialog end to end: each test resets the stored data, shows the main form,
''' queues answers for the dialogs a drop will open, then drops text or files on the main list and
''' checks both what the dialog showed and what was written to disk. Note records the four fields as
''' the dialog displays them and presses OK, so one list gathers a row per drop in drop order. The
''' URL test serves a Shift-JIS page from a loopback TestSite and waits for the dialog's background
''' fetch before reading its fields. The other tests load and delete a picture and assign tags
''' through the nested keyword form.
''' </summary>
Public Class FormEntryTests

    ''' <summary>
    ''' Answers the next FormEntry by noting "kind|title|path|comment" as it shows them, then OK.
    ''' </summary>
    Private Shared Sub Note(ByVal _seen As List(Of String), Optional ByVal _ready As Func(Of FormEntry, Boolean) = Nothing)
        ' The row is read from the dialog's controls before OK, so it shows what the dialog filled
        ' in from the drop, which may differ from what is finally saved.
        AnswerEntry(Sub(e)
                        _seen.Add(String.Join("|", e.LabelShurui.Text, e.TextBoxTitle.Text, e.TextBoxPath.Text, e.TextBoxComent.Text))
                        e.ButtonOK.PerformClick()
                    End Sub, _ready)
    End Sub

    <Fact>
    Public Sub DropRegistersFileFolderMailAndMemoAndRefusesAnEmptyPath()
        Ui.Run(Sub()
                   Data.Fresh()
                   ' The item counter starts at 4, so the memo drop below is given the path アイテム5
                   ' and the counter file is expected to read 5 at the end.
                   File.WriteAllText(Data.Folder & "\itemno.ini", "4")
                   Dim dir As String = Jobs.Clean()
                   Dim doc As String = Path.Combine(dir, "報告書.txt")
                   File.WriteAllText(doc, "x")
                   Dim box As String = Directory.CreateDirectory(Path.Combine(dir, "資料箱")).FullName
                   ' The program's own assembly serves as an existing file that is opened through
                   ' the menu rather than dropped.
                   Dim exe As String = GetType(Form1).Assembly.Location
                   Dim main As Form1 = Data.ShowMain()
                   Dim seen As New List(Of String)
                   ' Each Note is queued just before the drop it answers, so the rows in seen
                   ' follow the order document, folder, mail text, memo text.
                   Note(seen)
                   Drop(main, New DataObject(DataFormats.FileDrop, {doc}))
                   Note(seen)
                   Drop(main, New DataObject(DataFormats.FileDrop, {box}))
                   Note(seen)
                   Drop(main, New DataObject("taro@example.com"))
                   Note(seen)
                   Drop(main, New DataObject("ノートパソコン"))
                   ' Only a file given with no title (the ファイル menu) reads its version info.
                   Ui.Answer(Cmd.OpenFile(exe))
                   Note(seen)
                   ' The menu click first opens a file chooser, answered with exe by the Ui.Answer
                   ' above, and then the entry dialog, answered by the Note queued after it.
                   main.ファイルFToolStripMenuItem.PerformClick()
                   ' The path field holds the full path for the file and folder, the address for
                   ' the mail and the generated item name for the memo; only the menu-opened file
                   ' arrives with a comment.
                   Assert.Equal({"ファイル|報告書|" & doc & "|", "フォルダ|資料箱|" & box & "|", "メール|taro@example|taro@example.com|",
                                 "物品|ノートパソコン|アイテム5|", "ファイル|part|" & exe & "|タグランチャー"}, seen)
                   ' A new ClassMainData reads back from the data folder, so this checks what was
                   ' persisted; Trim drops the trailing space left by an empty comment, e.g. "file
                   ' 報告書 " becomes "file 報告書".
                   Dim saved As New ClassMainData(Data.Folder)
                   Assert.Equal({"file 報告書", "folder 資料箱", "mail taro@example", "memo ノートパソコン", "file part タグランチャー"},
                                {doc, box, "taro@example.com", "アイテム5", exe}.Select(Function(p) Trim(saved.getShurui(p).ToString() & " " & saved.getObject(p).title & " " & saved.getObject(p).coment)))
                   ' Only the memo moved the counter, from 4 to 5; none of the other four entries
                   ' did.
                   Assert.Equal("5", File.ReadAllText(Data.Folder & "\itemno.ini"))

                   ' stayed records whether the dialog was still visible after OK with an empty
                   ' path; Cancel then closes it so the drop returns.
                   Dim stayed As Boolean
                   AnswerEntry(Sub(e)
                                   e.TextBoxPath.Text = ""
                                   e.ButtonOK.PerformClick()
                                   stayed = e.Visible
                                   e.ButtonCancel.PerformClick()
                               End Sub)
                   ' This answers the error box raised by OK inside the entry answer, which is why
                   ' it is queued after AnswerEntry.
                   Ui.Answer(DialogResult.OK)
                   Drop(main, New DataObject(DataFormats.FileDrop, {doc}))
                   Assert.True(stayed)
                   Assert.Contains("エラー: パスが入力されていません", Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub DropUrlFetchesShiftJisTitleDescriptionAndIcon()
        Ui.Run(Sub()
                   Data.Fresh()
                   Dim icon As Byte() = {0, 0, 1, 0, 7, 7}
                   Dim page As String = "<html><head><title>日本語のページ</title>" & vbLf &
                       "<meta name=""description"" content=""説明文です"">" & vbLf &
                       "<link rel=""shortcut icon"" href=""/site.ico""></head></html>"
                   ' The page goes out as Shift-JIS bytes and TestSite sends no charset, so the
                   ' expected Japanese title and description show the fetcher decoded them without
                   ' a header hint.
                   Dim pages As New Dictionary(Of String, Byte()) From {{"/", Text.Encoding.GetEncoding("shift_jis").GetBytes(page)}, {"/site.ico", icon}}
                   Using site As New TestSite(pages)
                       ' Removing any cached icon first means the byte comparison below proves the
                       ' icon was fetched in this run.
                       File.Delete(g_saveIcon(site.Url))
                       Dim main As Form1 = Data.ShowMain()
                       Dim seen As New List(Of String)
                       ' Waiting until BackgroundWorkerHtml is idle keeps Note from recording the
                       ' fields before the fetch fills in the title and description.
                       Note(seen, Function(e) Not e.BackgroundWorkerHtml.IsBusy)
                       Drop(main, New DataObject(site.Url))
                       Assert.Equal({"URL|日本語のページ|" & site.Url & "|説明文です"}, seen)
                       Assert.Equal(icon, File.ReadAllBytes(g_saveIcon(site.Url)))
                       Dim saved As ClassMainData.mainData = New ClassMainData(Data.Folder).getObject(site.Url)
                       Assert.Equal({"url", "日本語のページ", "説明文です"}, {saved.shurui.ToString(), saved.title, saved.coment})
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub PictureLoadedIsCopiedShownAgainAndDeleted()
        Ui.Run(Sub()
                   Data.Fresh()
                   Dim jpg As String = Path.Combine(Jobs.Clean(), "photo.jpg")
                   Using picture As New System.Drawing.Bitmap(4, 4)
                       picture.Save(jpg, System.Drawing.Imaging.ImageFormat.Jpeg)
                   End Using
                   ' Both possible stored names are removed so the first load is stored as
                   ' photo.jpg and the second as photo1.jpg.
                   For Each name As String In {"photo.jpg", "photo1.jpg"}
                       File.Delete(Data.Folder & "\pict\" & name)
                   Next
                   Dim main As Form1 = Data.ShowMain()
                   ' loaded again, the same picture takes a new name beside the stored one
                   Dim shown As New List(Of Boolean)
                   ' The first pass drops カメラ, which becomes item アイテム1 with no picture yet; the
                   ' second drops アイテム1 and reopens that item, whose picture is already shown.
                   For Each stored As String In {"photo.jpg", "photo1.jpg"}
                       AnswerEntry(Sub(e)
                                       shown.Add(e.PictureBoxView.Image IsNot Nothing)
                                       e.ToolStripButtonFileLoad.PerformClick()
                                       e.ButtonOK.PerformClick()
                                   End Sub)
                       ' Answers the file chooser opened by the load button inside the entry
                       ' answer.
                       Ui.Answer(Cmd.OpenFile(jpg))
                       Drop(main, New DataObject(If(stored = "photo.jpg", "カメラ", "アイテム1")))
                       Assert.Equal(File.ReadAllBytes(jpg), File.ReadAllBytes(Data.Folder & "\pict\" & stored))
                       Assert.Equal(stored, New ClassMainData(Data.Folder).getPict("アイテム1"))
                   Next

                   AnswerEntry(Sub(e)
                                   shown.Add(e.PictureBoxView.Image IsNot Nothing)
                                   e.ToolStripButtonPictDelete.PerformClick()
                                   shown.Add(e.PictureBoxView.Image IsNot Nothing)
                                   e.ButtonOK.PerformClick()
                               End Sub)
                   ' Yes answers the confirmation raised by the delete button.
                   Ui.Answer(DialogResult.Yes)
                   Drop(main, New DataObject("アイテム1"))
                   ' Traced: new item with no picture (False), reopened item with photo.jpg
                   ' (True), then before (True) and after (False) the delete.
                   Assert.Equal({False, True, True, False}, shown)
                   Assert.Equal("", New ClassMainData(Data.Folder).getPict("アイテム1"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AddTagAssignsByMenuAndDoubleClickAndUnassigns()
        Ui.Run(Sub()
                   Dim box As String = Directory.CreateDirectory(Path.Combine(Jobs.Clean(), "資料箱")).FullName
                   ' The folder starts tagged "_3_" (旅行); after the keyword form assigns 1 and 2
                   ' and removes 3 the item should hold "_1__2_".
                   Data.Fresh({Data.Tag(1, "本"), Data.Tag(2, "写真"), Data.Tag(3, "旅行")},
                              {Data.Item(box, "資料箱", ClassMainData.fileShurui.folder, "_3_")})
                   Dim main As Form1 = Data.ShowMain()
                   Dim listed As String() = Nothing
                   ' The add-tag click opens the keyword form modally, so listed is read only
                   ' after that form's answer below has closed it.
                   AnswerEntry(Sub(e)
                                   e.ToolStripButtonAddTag.PerformClick()
                                   listed = e.ListViewKeyword.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
                                   e.ButtonOK.PerformClick()
                               End Sub)
                   ' A right-click selects 本 so the menu assigns it, a double-click assigns 写真,
                   ' and a right-click on 旅行 in the list lets the delete item remove it before OK.
                   Ui.Answer(Function(f)
                                 Dim k As FormKeywordSeiri = CType(f, FormKeywordSeiri)
                                 Dim tree As TreeView = k.TreeViewKeyword
                                 Cmd.Press(tree, MouseButtons.Right, Jobs.Node(tree.Nodes, "本").Bounds)
                                 k.割当ToolStripMenuItem1.PerformClick()
                                 Cmd.Press(tree, MouseButtons.Left, Jobs.Node(tree.Nodes, "写真").Bounds)
                                 Cmd.Raise(tree, "OnDoubleClick", EventArgs.Empty)
                                 Dim trip As ListViewItem = k.ListViewKeyword.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "旅行")
                                 Cmd.Press(k.ListViewKeyword, MouseButtons.Right, trip.Bounds)
                                 k.削除DToolStripMenuItem.PerformClick()
                                 k.ButtonOk.PerformClick()
                                 Return True
                             End Function)
                   Drop(main, New DataObject(DataFormats.FileDrop, {box}))
                   Assert.Equal({"本", "写真"}, listed)
                   Assert.Equal("_1__2_", New ClassMainData(Data.Folder).getTag(box))
               End Sub)
    End Sub

End Class
