Imports System.Drawing
Imports Kind = タグランチャー.ClassMainData.fileShurui

''' <summary>
''' Exercises Form1's jobs on results: listing by the two condition menus, the search box and
''' history, showing and editing details, opening, copying, tree tag work and deleting. Data comes
''' from Data.Fresh and the Jobs helpers, mostly the three tags from Tags(), where 資料 sits inside
''' the folder 仕事. Rows, nodes and menu entries are reached by their text through Row, Node and
''' Entry. Opened items are shell scripts from Script, and Ran(n) waits until the scratch file runs
''' holds n lines, one per start, so Clean must run first for the count to begin at zero. Dialog
''' answers are queued with Ui.Answer before the click that needs them, and Ui.Shown is checked for
''' the prompts that appeared.
''' </summary>
Public Class Form1JobTests

    ''' <summary>
    ''' There are thirty items. Items 0 to 2 are the mail items 甲, 乙 and 丙, tagged _2_, _3_ and
    ''' _2__3_. The rest are memos 品3 to 品29. Each item's last access is one minute later than the
    ''' one before it.
    ''' </summary>
    <Fact>
    Public Sub ListsByMenusSearchHistoryAndAllAndStops()
        Ui.Run(Sub()
                   Dim items As New List(Of ClassMainData.mainData)
                   For i As Integer = 0 To 29
                       Dim d As ClassMainData.mainData = If(i < 3, Data.Item("m" & i & "@example.com", "甲乙丙".Substring(i, 1), Kind.mail, {"_2_", "_3_", "_2__3_"}(i)), Data.Item("アイテム" & i, "品" & i, Kind.memo))
                       d.lastAccessDatetime = #1/1/2024#.AddMinutes(i)
                       items.Add(d)
                   Next
                   Data.Fresh(Tags(), items.ToArray())
                   Dim main As Form1 = Data.ShowMain()
                   Dim list As ToolStripDropDownButton = main.ToolStripDropDownButtonList

                   ' 仕事 is the folder over 資料, tag 2, so it lists 甲 and 丙, the two items holding
                   ' tag 2, followed by the (すべて開く) entry.
                   Entry(main.ToolStripDropDownButtonJouken1, "仕事").PerformClick()
                   Assert.Equal({"甲", "丙", "(すべて開く)"}, Texts(list))
                   ' Condition 2 narrows the list further: only 丙 holds both tag 2 and tag 3.
                   Entry(main.ToolStripDropDownButtonJouken2, "趣味").PerformClick()
                   Assert.Equal({"丙", "(すべて開く)"}, Texts(list))
                   main.ToolStripTextBoxSearch.Text = "M0@"
                   Entry(main.ToolStripDropDownButtonJouken2, "(なし)").PerformClick()
                   Assert.Equal({"甲", "(すべて開く)"}, Texts(list))
                   ' History lists the 26 memos 品29 down to 品4, newest access first, followed by
                   ' (すべて開く).
                   Entry(main.ToolStripDropDownButtonJouken1, "(履歴)").PerformClick()
                   Assert.Equal(Enumerable.Range(4, 26).Reverse().Select(Function(i) "品" & i).Concat({"(すべて開く)"}), Texts(list))
                   ' (全件) lists all 30 items plus (すべて開く), which makes 31 entries.
                   Entry(main.ToolStripDropDownButtonJouken1, "(全件)").PerformClick()
                   Assert.Equal(31, list.DropDownItems.Count)
                   ' the stop button clicked while the list fills
                   main.BeginInvoke(Sub() main.ToolStripButtonStop.PerformClick())
                   Entry(main.ToolStripDropDownButtonJouken1, "(全件)").PerformClick()
                   Assert.Empty(list.DropDownItems)
                   Assert.Equal("タグランチャー　前回の検索は中断されました", main.Text)

                   ' a keyword lists its items on the first hover, and again on （更新）
                   Dim keyword As ToolStripMenuItem = Entry(main.ToolStripDropDownButtonJouken1, "仕事", "資料")
                   Cmd.Raise(keyword, "OnMouseHover", EventArgs.Empty)
                   Assert.Equal({"（更新）", "甲", "丙"}, Texts(keyword))
                   ' Tag 2 is given to 乙 after the first hover. The second hover does not relist,
                   ' so the count stays at three, and only （更新） picks up 乙.
                   g_mainobject.setTag("m1@example.com", 2)
                   Cmd.Raise(keyword, "OnMouseHover", EventArgs.Empty)
                   Assert.Equal(3, keyword.DropDownItems.Count)
                   Entry(keyword, "（更新）").PerformClick()
                   Assert.Equal({"（更新）", "甲", "乙", "丙"}, Texts(keyword))

                   ' The full list view shows the 30 items without the (すべて開く) entry, and nothing
                   ' in this test showed a message.
                   main.リストビューフルFToolStripMenuItem.PerformClick()
                   Assert.Equal(30, main.ListViewView.Items.Count)
                   main.Close()
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    ''' <summary>
    ''' Clicking a row puts each kind's label over the path box, and the file row, clicked last,
    ''' also fills in the comment, the dates and the tags. Edits are saved when focus moves, but not
    ''' after the shown item has been deleted.
    ''' </summary>
    <Fact>
    Public Sub ClickShowsDetailsByKindAndPanelEditsAreSaved()
        Ui.Run(Sub()
                   Clean()
                   Dim run As String = Script("run.sh")
                   ' run.sh is a file item titled 走, with tags 2 and 3 and the comment 注.
                   Dim file As ClassMainData.mainData = Data.Item(run, "走", Kind.file, "_2__3_", "注")
                   file.entryDate = #5/6/2020#
                   file.buyDate = #7/8/2021#
                   file.lastAccessDatetime = #9/10/2022#
                   ' gone.sh carries tag 9, which none of the tags from Tags() has.
                   Dim gone As String = Script("gone.sh")
                   Data.Fresh(Tags(), {file, Data.Item(Scratch, "棚", Kind.folder), Data.Item("http://example.com/", "網", Kind.url),
                                       Data.Item("a@example.com", "便", Kind.mail), Data.Item("アイテム1", "箱", Kind.memo), Data.Item(gone, "消", Kind.file, "_9_")})
                   My.MySettings.Default.hyoujiMode = 2
                   Dim main As Form1 = Data.ShowMain()
                   Entry(main.ToolStripDropDownButtonJouken1, "(全件)").PerformClick()

                   ' The file comes last, so the asserts after the loop read its details.
                   For Each shown As String() In {({"棚", "フォルダパス"}), ({"網", "URI"}), ({"便", "メールアドレス"}), ({"箱", "アイテムID"}), ({"走", "ファイルパス"})}
                       Click(main, shown(0))
                       Assert.Equal(shown(0), main.TextBoxTitle.Text)
                       Assert.Equal(shown(1), main.GroupBox4.Text)
                       ' The path box shows the same text as the row's second column.
                       Assert.Equal(Row(main, shown(0)).SubItems(1).Text, main.TextBoxPath.Text)
                   Next
                   Assert.Equal("注", main.TextBoxComent.Text)
                   Assert.Equal(#5/6/2020#, main.DateTimePickerEntry.Value.Date)
                   Assert.Equal(#7/8/2021#, main.DateTimePickerBuy.Value.Date)
                   ' The last access is shown as text written with 年, 月 and 日, while the entry and
                   ' buy dates go into the pickers.
                   Assert.Equal("2022年09月10日", main.LabelAccess.Text)
                   ' Each tag list row holds the tag's name, with its number in the second column.
                   Assert.Equal({"資料 2", "趣味 3"}, main.ListViewTag.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text))

                   main.TextBoxTitle.Text = "改題"
                   main.TextBoxComent.Text = "新注"
                   ' Focusing the title box and then the comment box fires the title box's Leave.
                   ' The assert shows that both edits have been saved by then.
                   main.TextBoxTitle.Focus()
                   main.TextBoxComent.Focus()
                   Assert.Equal("改題 新注", g_mainobject.getObject(run).title & " " & g_mainobject.getObject(run).coment)

                   ' 削除 of the item shown leaves the panel with no item to write back
                   Jobs.Press(main, "走", MouseButtons.Right)
                   Ui.Answer(DialogResult.Yes)
                   main.削除DToolStripMenuItem.PerformClick()
                   ' Focus moves after the delete must not write back, and the path and title
                   ' boxes are left empty.
                   main.TextBoxTitle.Focus()
                   main.TextBoxComent.Focus()
                   Assert.Equal({"", ""}, {main.TextBoxPath.Text, main.TextBoxTitle.Text})
                   Assert.False(g_mainobject.isEntry(run))

                   ' a file deleted since the start, with a tag that has gone, is shown and its edits are saved
                   IO.File.Delete(gone)
                   Click(main, "消")
                   ' The unknown tag 9 is still listed, with an empty name.
                   Assert.Equal({" 9"}, main.ListViewTag.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text))
                   main.TextBoxTitle.Text = "旧"
                   main.TextBoxTitle.Focus()
                   main.TextBoxComent.Focus()
                   Assert.Equal("旧", g_mainobject.getObject(gone).title)
                   main.Close()
                   ' The only message is the delete prompt, which names the item by its edited
                   ' title 改題.
                   Assert.Equal({"アイテムの削除: 「改題」を削除します。よろしいですか？"}, Ui.Shown)
               End Sub)
    End Sub

    ''' <summary>
    ''' Opening items: run.sh and gone.sh append to the same runs file, so Ran counts the starts of
    ''' both.
    ''' </summary>
    <Fact>
    Public Sub OpensItemsAndAllResultsAndShowsAMemosPicture()
        Ui.Run(Sub()
                   Clean()
                   Dim run As String = Script("run.sh")
                   Dim gone As String = Script("gone.sh")
                   Dim open As ClassMainData.mainData = Data.Item(run, "走", Kind.file)
                   ' The last access is set far in the past, so the check after opening shows it
                   ' moved to today.
                   open.lastAccessDatetime = #1/1/2000#
                   Dim memo As ClassMainData.mainData = Data.Item("アイテム1", "箱", Kind.memo)
                   memo.pict = "p.png"
                   Data.Fresh(Nothing, {open, Data.Item(gone, "消", Kind.file), memo})
                   Using picture As New Bitmap(8, 8)
                       picture.Save(Data.Folder & "\pict\p.png")
                   End Using
                   Dim main As Form1 = Data.ShowMain()
                   Dim list As ToolStripDropDownButton = main.ToolStripDropDownButtonList

                   Entry(main.ToolStripDropDownButtonJouken1, "(全件)").PerformClick()
                   ' Clicking the result entry itself opens the item, and its 開く sub-entry does
                   ' the same.
                   Entry(list, "走").PerformClick()
                   Assert.True(Ran(1))
                   Assert.Equal(Today, g_mainobject.getObject(run).lastAccessDatetime.Date)
                   Entry(list, "走", "開く").PerformClick()
                   Assert.True(Ran(2))
                   Ui.Answer(DialogResult.Yes)
                   ' (すべて開く) asks once, then starts both scripts, which brings the count from 2 to
                   ' 4.
                   Entry(list, "(すべて開く)").PerformClick()
                   Assert.True(Ran(4))
                   Assert.Equal({"開く確認: 結果リストをすべて開きますよろしいですか？"}, Ui.Shown)

                   main.リストビューフルFToolStripMenuItem.PerformClick()
                   ' The right-click menu's 開く acts on the pressed row, and a double-click on that
                   ' row opens the item too.
                   Jobs.Press(main, "走")
                   main.開くOToolStripMenuItem.PerformClick()
                   Assert.True(Ran(5))
                   Click(main, "走", "OnDoubleClick")
                   Assert.True(Ran(6))
                   ' The memo's double-click shows a message titled ビッグ, which OK answers.
                   Ui.Answer(DialogResult.OK)
                   Click(main, "箱", "OnDoubleClick")
                   Assert.Equal("ビッグ: ", Ui.Shown.Last())
                   ' With gone.sh deleted, the start fails and an エラー message appears instead of a
                   ' run.
                   File.Delete(gone)
                   Click(main, "消", "OnDoubleClick")
                   Assert.StartsWith("エラー: ", Ui.Shown.Last())
                   main.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' 編集 opens FormEntry filled from the item, and OK saves the new title. The result list, the
    ''' full list and the panel then refresh, while the index and tags are kept.
    ''' </summary>
    <Fact>
    Public Sub EditOpensTheEntryOnTheItemAndRefreshes()
        Ui.Run(Sub()
                   Dim box As ClassMainData.mainData = Data.Item("アイテム1", "箱", Kind.memo, "_1_", "注")
                   box.index = 7
                   Data.Fresh({Data.Tag(1, "趣味")}, {box})
                   Dim main As Form1 = Data.ShowMain()
                   Dim seen As String = ""
                   ' Both answers are queued up front, one per edit. The title is copied into a
                   ' variable for each pass, so each answer sets its own title.
                   For Each title As String In {"大箱", "小箱"}
                       Dim newTitle As String = title
                       Ui.Answer(Function(f)
                                     Dim form As FormEntry = CType(f, FormEntry)
                                     ' seen records the form's title, path, comment and first
                                     ' keyword as the form opened.
                                     seen = form.TextBoxTitle.Text & " " & form.TextBoxPath.Text & " " & form.TextBoxComent.Text & " " & form.ListViewKeyword.Items(0).Text
                                     form.TextBoxTitle.Text = newTitle
                                     form.ButtonOK.PerformClick()
                                     Return True
                                 End Function)
                   Next
                   Entry(main.ToolStripDropDownButtonJouken1, "趣味").PerformClick()
                   Entry(main.ToolStripDropDownButtonList, "箱", "編集").PerformClick()
                   Assert.Equal("箱 アイテム1 注 趣味", seen)
                   ' The result list shows the new title at once.
                   Assert.Equal({"大箱", "(すべて開く)"}, Texts(main.ToolStripDropDownButtonList))

                   main.リストビューフルFToolStripMenuItem.PerformClick()
                   Click(main, "大箱")
                   Jobs.Press(main, "大箱", MouseButtons.Right)
                   main.編集ToolStripMenuItem.PerformClick()
                   ' The second edit opened on 大箱, so FormEntry was given the saved title and not
                   ' the original one.
                   Assert.Equal("大箱 アイテム1 注 趣味", seen)
                   Assert.Equal("小箱", main.ListViewView.Items(0).Text)
                   ' the panel shows the edit, and leaving its title box keeps it
                   main.TextBoxTitle.Focus()
                   main.TextBoxComent.Focus()
                   Assert.Equal("小箱", main.TextBoxTitle.Text)
                   Assert.Equal("小箱", g_mainobject.getObject("アイテム1").title)
                   ' The edit keeps the item's index of 7 and its tag string.
                   Assert.Equal(7, g_mainobject.getObject("アイテム1").index)
                   Assert.Equal("_1_", g_mainobject.getTag("アイテム1"))
                   main.Close()
                   ' Each OK in FormEntry showed one 登録 message.
                   Assert.Equal({"登録: ", "登録: "}, Ui.Shown)
               End Sub)
    End Sub

    ''' <summary>
    ''' Copy, open location and delete act from a result's sub-menu, and which of them is enabled
    ''' depends on the item's kind.
    ''' </summary>
    <Fact>
    Public Sub CopiesOpensWhereStoredAndDeletes()
        Ui.Run(Sub()
                   Clean()
                   Dim folder As String = Path.Combine(Scratch, "棚")
                   Dim file As String = Path.Combine(folder, "a.txt")
                   Directory.CreateDirectory(folder)
                   IO.File.WriteAllText(file, "")
                   Data.Fresh(Nothing, {Data.Item(file, "文", Kind.file), Data.Item("http://example.com/a/b.html", "網", Kind.url),
                                        Data.Item("a@example.com", "便", Kind.mail), Data.Item("アイテム1", "箱", Kind.memo)})
                   Dim main As Form1 = Data.ShowMain()
                   Dim list As ToolStripDropDownButton = main.ToolStripDropDownButtonList
                   Entry(main.ToolStripDropDownButtonJouken1, "(全件)").PerformClick()
                   ' This reads the enabled state of 開く, 保存場所を開く and コピー under the named result.
                   Dim enabled As Func(Of String, Boolean()) = Function(t) {"開く", "保存場所を開く", "コピー"}.Select(Function(c) Entry(list, t, c).Enabled).ToArray()
                   ' A mail can be opened and copied but has no storage location, and a memo has
                   ' none of the three.
                   Assert.Equal({True, False, True}, enabled("便"))
                   Assert.Equal({False, False, False}, enabled("箱"))

                   Entry(list, "文", "コピー").PerformClick()
                   ' A file is copied as a file drop list, and a URL is copied as plain text.
                   Assert.Equal({file}, Clipboard.GetFileDropList().Cast(Of String))
                   Entry(list, "網", "コピー").PerformClick()
                   Assert.Equal("http://example.com/a/b.html", Clipboard.GetText())

                   ' Mono starts only executables: the file's folder becomes one, to see it opened
                   Directory.Delete(folder, True)
                   Script("棚")
                   ' Open location starts the file's folder path, which is now the script 棚, so
                   ' Ran(1) sees it run.
                   Entry(list, "文", "保存場所を開く").PerformClick()
                   Assert.True(Ran(1))

                   ' No and Yes are queued together, and the two deletes use them in that order.
                   Ui.Answer(DialogResult.No)
                   Ui.Answer(DialogResult.Yes)
                   Entry(list, "便", "削除").PerformClick()
                   Assert.True(g_mainobject.isEntry("a@example.com"))
                   Entry(list, "便", "削除").PerformClick()
                   Assert.False(g_mainobject.isEntry("a@example.com"))
                   ' 便 leaves the result list at once.
                   Assert.Equal({"網", "箱", "(すべて開く)"}, Texts(list))
                   Assert.Equal("アイテムの削除: 「便」を削除します。よろしいですか？", Ui.Shown.Last())
                   ' Mono fails to paint a drop-down left open on a closed form
                   list.HideDropDown()
                   main.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' The tree's context menu: a new folder and a new keyword under a folder, changing a tag's
    ''' kind, assigning to the selected rows, deleting a tag together with its assignments, a
    ''' refused folder delete, and removing a tag from the item shown.
    ''' </summary>
    <Fact>
    Public Sub TreeMakesChangesAndDeletesTagsAndAssignsAndRemovesThem()
        Ui.Run(Sub()
                   Data.Fresh(Tags(), {Data.Item("a@example.com", "甲", Kind.mail, "_2_"), Data.Item("b@example.com", "乙", Kind.mail),
                                       Data.Item("c@example.com", "丙", Kind.mail, "_3_")})
                   My.MySettings.Default.hyoujiMode = 2
                   Dim main As Form1 = Data.ShowMain()
                   Dim tree As TreeView = main.TreeViewKeyword
                   tree.ExpandAll()

                   RightClick(main, "仕事")
                   ' Changing the kind is disabled on the folder 仕事, which holds 資料.
                   Assert.False(main.種類の変更ToolStripMenuItem.Enabled)
                   main.フォルダの新規作成ToolStripMenuItem.PerformClick()
                   ' A new node starts in label edit. EndEdit(True) cancels the edit and keeps the
                   ' default name.
                   Assert.True(tree.SelectedNode.IsEditing)
                   tree.SelectedNode.EndEdit(True)
                   RightClick(main, "仕事")
                   main.キーワードタグの新規作成ToolStripMenuItem.PerformClick()
                   tree.SelectedNode.EndEdit(True)
                   Assert.Equal({"資料", "新規フォルダ", "新規キーワード"}, Node(tree.Nodes, "仕事").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                   ' The two new tags get numbers 5 and 6, with parent 1 and the folder and
                   ' keyword kinds.
                   Assert.Equal({"新規フォルダ 1 folder", "新規キーワード 1 keyword"}, {5, 6}.Select(Function(id) g_tagObject.list(id)).Select(Function(t) $"{t.name} {t.parentNo} {t.shurui}"))

                   RightClick(main, "趣味")
                   main.種類の変更ToolStripMenuItem.PerformClick()
                   ' After the first change, 趣味's node Tag reads f3, and the second change turns
                   ' tag 3 back into a keyword.
                   Assert.Equal("f3", Node(tree.Nodes, "趣味").Tag)
                   RightClick(main, "趣味")
                   main.種類の変更ToolStripMenuItem.PerformClick()
                   Assert.Equal(ClassKeyword.shurui.keyword, g_tagObject.getShurui(3))

                   Entry(main.ToolStripDropDownButtonJouken1, "(全件)").PerformClick()
                   ' With 乙 and 丙 selected, 割当 on 資料 asks once and adds tag 2 to both. 甲 already
                   ' had it and is left as it was.
                   Row(main, "乙").Selected = True
                   Row(main, "丙").Selected = True
                   tree.ExpandAll()
                   RightClick(main, "資料")
                   Ui.Answer(DialogResult.Yes)
                   main.割当ToolStripMenuItem1.PerformClick()
                   Assert.Equal({"_2_", "_2_", "_3__2_"}, {"a", "b", "c"}.Select(Function(n) g_mainobject.getTag(n & "@example.com")))

                   RightClick(main, "趣味")
                   Ui.Answer(DialogResult.Yes)
                   ' Deleting 趣味 also takes tag 3 off 丙, which leaves _2_.
                   main.削除ToolStripMenuItem.PerformClick()
                   Assert.Equal("_2_", g_mainobject.getTag("c@example.com"))
                   Assert.Null(Node(tree.Nodes, "趣味"))
                   RightClick(main, "仕事")
                   ' 仕事 still holds 資料, so its delete only shows a message, and tag 1 stays.
                   main.削除ToolStripMenuItem.PerformClick()
                   Assert.Equal({"タグの割り当て: 「資料」タグを2件のアイテムに割り当てます。よろしいですか？", "タグの削除: 「趣味」を削除します。いままで割り当てたデータも削除されます。よろしいですか？",
                                 "タグフォルダの削除: 先にフォルダ内のタグを削除してからでなければ削除できません。"}, Ui.Shown)
                   Assert.True(g_tagObject.list.ContainsKey(1))

                   ' the tag list's 削除(D) on the item shown
                   Click(main, "甲")
                   ' The tag list's menu, on 甲's only tag, removes it and leaves an empty tag
                   ' string.
                   Cmd.Press(main.ListViewTag, MouseButtons.Right, main.ListViewTag.Items(0).Bounds)
                   main.削除DToolStripMenuItem1.PerformClick()
                   Assert.Equal("", g_mainobject.getTag("a@example.com"))
                   Assert.Empty(main.ListViewTag.Items)
                   main.Close()
               End Sub)
    End Sub

End Class
