Imports System.Drawing

''' <summary>
''' Drives Form1's menu items, tool buttons, tag tree and item list through the Cmd helpers, then
''' checks the effect on g_mainobject, g_tagObject, My.MySettings and the form's controls. Each test
''' runs inside Ui.Run, builds its data with Data.Fresh, opens the window with Data.ShowMain and
''' closes it at the end. Dialogs are answered ahead of time with Ui.Answer, given either a
''' DialogResult with text or a function that works the opened form. Answers must be queued before
''' the click that opens the dialog, and they are used in queue order. Ui.Shown gathers the message
''' texts that appeared, so its count and last entry show which prompts were raised.
''' </summary>
Public Class Form1CommandTests

    ''' <summary>
    ''' Registers one item of each kind through its entry command: a file through Mono's file
    ''' dialog, a folder through the folder browser, a mail address and a thing through the text
    ''' prompt. FormEntry then opens for each, and EntryOk confirms it.
    ''' </summary>
    <Fact>
    Public Sub EntryCommandsRegisterFileFolderMailAndThing()
        Ui.Run(Sub()
                   Data.Fresh()
                   ' The folder and file are real, so the path typed into the file dialog names an
                   ' existing file and the folder browser is given an existing folder.
                   Dim folder As String = Path.Combine(Data.Folder, "登録箱")
                   Dim file As String = Path.Combine(folder, "メモ.txt")
                   Directory.CreateDirectory(folder)
                   IO.File.WriteAllText(file, "x")
                   Dim main As Form1 = Data.ShowMain()

                   ' Two answers are queued in the order the command opens its dialogs: first the
                   ' file dialog, then FormEntry.
                   Ui.Answer(Cmd.OpenFile(file))
                   Ui.Answer(Cmd.EntryOk)
                   main.ファイルFToolStripMenuItem.PerformClick()
                   ' The title is the file name without its extension, so メモ.txt gives メモ.
                   Assert.Equal("メモ", g_mainobject.getObject(file).title)
                   Assert.Equal(ClassMainData.fileShurui.file, g_mainobject.getShurui(file))
                   ' The registration is written out at once, because main.xml in the data folder
                   ' already holds the file's path.
                   Assert.Contains(file, IO.File.ReadAllText(Path.Combine(Data.Folder, "main.xml")))

                   ' The title of a folder is its last path part, 登録箱, and its kind is folder.
                   Ui.Answer(Cmd.OpenFolder(folder))
                   Ui.Answer(Cmd.EntryOk)
                   main.ToolStripButtonFolderEntry.PerformClick()
                   Assert.Equal("登録箱", g_mainobject.getObject(folder).title)
                   Assert.Equal(ClassMainData.fileShurui.folder, g_mainobject.getShurui(folder))

                   ' The address typed into the URL command's prompt is stored as the mail kind.
                   Ui.Answer(DialogResult.OK, "a@example.com")
                   Ui.Answer(Cmd.EntryOk)
                   main.URLUToolStripMenuItem.PerformClick()
                   Assert.Equal(ClassMainData.fileShurui.mail, g_mainobject.getShurui("a@example.com"))
                   ' Cancel in the prompt, given through the tool button this time, registers
                   ' nothing. No FormEntry opens, so no EntryOk is queued for it.
                   Ui.Answer(DialogResult.Cancel, "b@example.com")
                   main.ToolStripButtonURLEntry.PerformClick()
                   Assert.False(g_mainobject.isEntry("b@example.com"))

                   ' A thing is keyed by a generated ID, here アイテム1, and the prompt's text becomes
                   ' its title with the memo kind.
                   Ui.Answer(DialogResult.OK, "傘")
                   Ui.Answer(Cmd.EntryOk)
                   main.ToolStripMenuItemMono.PerformClick()
                   Assert.Equal("傘", g_mainobject.getObject("アイテム1").title)
                   Assert.Equal(ClassMainData.fileShurui.memo, g_mainobject.getShurui("アイテム1"))
                   ' An empty name shows one more message and adds nothing, which leaves the four
                   ' items registered above.
                   Dim shown As Integer = Ui.Shown.Count
                   Ui.Answer(DialogResult.OK, "")
                   main.ToolStripButtonmonoEntry.PerformClick()
                   Assert.Equal(shown + 1, Ui.Shown.Count)
                   Assert.Equal(4, g_mainobject.getAllList().Count)
                   main.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Each display mode item writes hyoujiMode: compact writes 1, list view full writes 2 and
    ''' toolbar full writes 0. Only the chosen item stays checked, and PanelBase is visible only in
    ''' mode 2.
    ''' </summary>
    <Fact>
    Public Sub DisplayModeAndTopmostItems()
        Ui.Run(Sub()
                   Data.Fresh()
                   Dim main As Form1 = Data.ShowMain()
                   main.ツールバーコンパクトToolStripMenuItem.PerformClick()
                   Assert.Equal(1, My.MySettings.Default.hyoujiMode)
                   Assert.True(main.ツールバーコンパクトToolStripMenuItem.Checked)
                   Assert.False(main.ツールバーフルTToolStripMenuItem.Checked)
                   Assert.False(main.PanelBase.Visible)
                   main.リストビューフルFToolStripMenuItem.PerformClick()
                   Assert.Equal(2, My.MySettings.Default.hyoujiMode)
                   Assert.True(main.リストビューフルFToolStripMenuItem.Checked)
                   Assert.True(main.PanelBase.Visible)
                   main.ツールバーフルTToolStripMenuItem.PerformClick()
                   Assert.Equal(0, My.MySettings.Default.hyoujiMode)
                   Assert.True(main.ツールバーフルTToolStripMenuItem.Checked)
                   Assert.False(main.PanelBase.Visible)

                   ' Topmost toggles. The first click sets isTop, the form's TopMost and the check
                   ' mark, and the second click clears the setting and TopMost again.
                   main.ToolStripMenuItemTopmost.PerformClick()
                   Assert.True(My.MySettings.Default.isTop)
                   Assert.True(main.TopMost)
                   Assert.True(main.ToolStripMenuItemTopmost.Checked)
                   main.ToolStripMenuItemTopmost.PerformClick()
                   Assert.False(My.MySettings.Default.isTop)
                   Assert.False(main.TopMost)
                   main.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Grouping by entry date and the thumbnail view both rebuild the list from the settings they
    ''' write. The group header is the item's entry date written with 年, 月 and 日.
    ''' </summary>
    <Fact>
    Public Sub GroupAndThumbnailItemsRebuildTheList()
        Ui.Run(Sub()
                   Dim thing As ClassMainData.mainData = Data.Item("アイテム1", "傘", ClassMainData.fileShurui.memo)
                   thing.entryDate = #5/1/2020#
                   Data.Fresh(Nothing, {thing})
                   ' Mode 2 is the list view full mode. It is set before ShowMain so the window
                   ' opens with the list view showing.
                   My.MySettings.Default.hyoujiMode = 2
                   Dim main As Form1 = Data.ShowMain()
                   ' ListAll fills the list with every item before the grouping and image items
                   ' act on it.
                   Cmd.ListAll(main)

                   main.登録日ごとToolStripMenuItem.PerformClick()
                   Assert.Equal(1, My.MySettings.Default.group)
                   Assert.Equal("2020年05月01日", main.ListViewView.Items(0).Group.Header)
                   ' Thumbnail mode writes thumbnail 1 and points LargeImageList at ImageListBig,
                   ' which is 128 by 128 and keyed by the item's path.
                   main.サムネイル表示ToolStripMenuItem.PerformClick()
                   Assert.Equal(1, My.MySettings.Default.thumbnail)
                   Assert.Same(main.ImageListBig, main.ListViewView.LargeImageList)
                   Assert.Equal(New Size(128, 128), main.ImageListBig.ImageSize)
                   Assert.True(main.ImageListBig.Images.ContainsKey("アイテム1"))

                   ' Both settings go back to their defaults: no groups and the ImageListList
                   ' images. The single item is still listed.
                   main.なしToolStripMenuItem.PerformClick()
                   main.アイコン表示ToolStripMenuItem.PerformClick()
                   Assert.Equal(0, My.MySettings.Default.group)
                   Assert.Empty(main.ListViewView.Groups)
                   Assert.Same(main.ImageListList, main.ListViewView.LargeImageList)
                   Assert.Equal(1, main.ListViewView.Items.Count)
                   main.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' The keyword editor's answer notes whether its info panel is visible, creates a tag and
    ''' closes the editor. Afterwards the tree and the condition 1 menu must both list the new tag.
    ''' </summary>
    <Fact>
    Public Sub KeywordEditorOpensAndTreeAndMenusFollowItsTags()
        Ui.Run(Sub()
                   Data.Fresh({Data.Tag(1, "仕事")})
                   Dim main As Form1 = Data.ShowMain()
                   ' This starts as True, so the assertion below fails if the answer never runs.
                   Dim infoShown As Boolean = True
                   Ui.Answer(Function(f)
                                 Dim seiri As FormKeywordSeiri = CType(f, FormKeywordSeiri)
                                 infoShown = seiri.PanelInfo.Visible
                                 seiri.新規タグの作成ToolStripButton.PerformClick()
                                 seiri.Close()
                                 Return True
                             End Function)
                   main.ToolStripMenuItemKeywordtagEdit.PerformClick()
                   Assert.False(infoShown)
                   Assert.Contains(g_tagObject.list.Values, Function(t) t.name = "新規キーワード")
                   Assert.Equal({"仕事", "新規キーワード"}, main.TreeViewKeyword.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                   Assert.Contains(main.ToolStripDropDownButtonJouken1.DropDownItems.Cast(Of ToolStripItem), Function(i) i.Text = "新規キーワード")
                   main.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Selecting a row fills the detail panel, and leaving the title or comment box saves its text.
    ''' The picture menu item and the detail picture each open FormBigPic. Deleting asks first, and
    ''' only Yes removes the item.
    ''' </summary>
    <Fact>
    Public Sub ListItemShowsDetailsSavesEditsShowsPicturesAndDeletes()
        Ui.Run(Sub()
                   Dim items As New List(Of ClassMainData.mainData)
                   For Each n As Integer In {1, 2}
                       ' Two memo items are built: アイテム1 titled 傘 and アイテム2 titled 鞄, each with a
                       ' picture file named after its number.
                       Dim thing As ClassMainData.mainData = Data.Item("アイテム" & n, {"傘", "鞄"}(n - 1), ClassMainData.fileShurui.memo)
                       thing.pict = n & ".png"
                       items.Add(thing)
                   Next
                   Data.Fresh(Nothing, items.ToArray())
                   For Each thing As ClassMainData.mainData In items
                       ' Each picture is a 4 by 4 PNG written under the data folder's pict
                       ' subfolder, using the name in the item's pict field.
                       Using bmp As New Bitmap(4, 4), fs As FileStream = IO.File.Create(Data.Folder & "\pict\" & thing.pict)
                           bmp.Save(fs, Imaging.ImageFormat.Png)
                       End Using
                   Next
                   My.MySettings.Default.hyoujiMode = 2
                   Dim main As Form1 = Data.ShowMain()
                   Cmd.ListAll(main)
                   ' This finds a list row by the title it shows.
                   Dim listed As Func(Of String, ListViewItem) = Function(t) main.ListViewView.Items.Cast(Of ListViewItem).First(Function(i) i.Text = t)

                   listed("傘").Selected = True
                   Assert.Equal("傘", main.TextBoxTitle.Text)
                   Assert.Equal("アイテム1", main.TextBoxPath.Text)
                   main.TextBoxTitle.Text = "雨傘"
                   ' Setting Text alone does not save. The save happens on the box's Leave event,
                   ' which is raised directly here.
                   Cmd.Raise(main.TextBoxTitle, "OnLeave", EventArgs.Empty)
                   Assert.Equal("雨傘", g_mainobject.getObject("アイテム1").title)
                   main.TextBoxComent.Text = "玄関"
                   Cmd.Raise(main.TextBoxComent, "OnLeave", EventArgs.Empty)
                   Assert.Equal("玄関", g_mainobject.getObject("アイテム1").coment)

                   ' The menu shows the right-clicked item's picture, the detail picture the shown item's.
                   Dim pictures As New List(Of String)
                   ' This records the path each FormBigPic was opened on, then closes the form so
                   ' the test can go on.
                   Dim viewed As Func(Of Form, Boolean) = Function(f)
                                                              pictures.Add(CType(f, FormBigPic).f_path)
                                                              f.Close()
                                                              Return True
                                                          End Function
                   ' The right press on 鞄 leaves 傘 in the panel, which makes the two pictures
                   ' differ: the menu opens 2.png and the panel picture opens 1.png.
                   Cmd.Press(main.ListViewView, MouseButtons.Right, listed("鞄").Bounds)
                   Ui.Answer(viewed)
                   main.ToolStripMenuItemGazouFull.PerformClick()
                   Ui.Answer(viewed)
                   Cmd.Raise(main.PictureBoxImage, "OnClick", EventArgs.Empty)
                   Assert.Equal({Data.Folder & "\pict\2.png", Data.Folder & "\pict\1.png"}, pictures)

                   ' No keeps the item. The Yes that follows removes 鞄, the right-clicked row, and
                   ' not the 傘 item shown in the panel.
                   Ui.Answer(DialogResult.No)
                   main.削除DToolStripMenuItem.PerformClick()
                   Assert.True(g_mainobject.isEntry("アイテム2"))
                   Ui.Answer(DialogResult.Yes)
                   main.削除DToolStripMenuItem.PerformClick()
                   Assert.False(g_mainobject.isEntry("アイテム2"))
                   ' Only 傘 remains, listed under its saved new title 雨傘.
                   Assert.Equal({"雨傘"}, main.ListViewView.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                   Assert.Equal("アイテムの削除: 「鞄」を削除します。よろしいですか？", Ui.Shown.Last())
                   main.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Cut and paste in the tag tree, then renaming. 仕事 is a folder tag, so pasting onto it nests
    ''' 資料 under it with parentNo 1. Pasting on empty space returns 資料 to the top with parentNo 0.
    ''' </summary>
    <Fact>
    Public Sub TreeCutPasteAndRename()
        Ui.Run(Sub()
                   Data.Fresh({Data.Tag(1, "仕事", _folder:=True), Data.Tag(2, "資料"), Data.Tag(3, "趣味")})
                   My.MySettings.Default.hyoujiMode = 2
                   Dim main As Form1 = Data.ShowMain()
                   Dim tree As TreeView = main.TreeViewKeyword

                   ' Nothing has been cut yet, so paste is disabled.
                   Cmd.Press(tree, MouseButtons.Right, tree.Nodes(0).Bounds)
                   Assert.False(main.張り付けVToolStripMenuItem.Enabled)
                   Cmd.Press(tree, MouseButtons.Right, tree.Nodes(1).Bounds)
                   main.切り取りVToolStripMenuItem.PerformClick()
                   Cmd.Press(tree, MouseButtons.Right, tree.Nodes(0).Bounds)
                   Assert.True(main.張り付けVToolStripMenuItem.Enabled)
                   main.張り付けVToolStripMenuItem.PerformClick()
                   Assert.Equal(1, g_tagObject.list(2).parentNo)
                   Assert.Equal("資料", tree.Nodes(0).Nodes(0).Text)
                   ' Press aims at the centre of the rectangle. A zero-size rectangle therefore
                   ' hits the point 5 pixels in and 10 above the bottom edge, where no node is.
                   Cmd.Press(tree, MouseButtons.Right, New Rectangle(5, tree.Height - 10, 0, 0))
                   main.張り付けVToolStripMenuItem.PerformClick()
                   Assert.Equal(0, g_tagObject.list(2).parentNo)
                   Assert.Equal(3, tree.Nodes.Count)

                   ' The second pass, with an empty label, must leave the name 旅行 unchanged, as
                   ' the asserts after the loop show.
                   For Each label As String In {"旅行", ""}
                       Cmd.Press(tree, MouseButtons.Right, tree.Nodes(2).Bounds)
                       main.名前の変更ToolStripMenuItem.PerformClick()
                       ' While a label is being edited, the edit box is the tree's only TextBox
                       ' child.
                       tree.Controls.OfType(Of TextBox)().Single().Text = label
                       ' EndEdit(False) commits the typed label rather than cancelling it.
                       tree.Nodes(2).EndEdit(False)
                   Next
                   Assert.Equal("旅行", g_tagObject.list(3).name)
                   Assert.Equal("旅行", tree.Nodes(2).Text)
                   Assert.Contains(main.ToolStripDropDownButtonJouken1.DropDownItems.Cast(Of ToolStripItem), Function(i) i.Text = "旅行")
                   main.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Double-clicking a tag assigns it. With one row selected it goes to the item shown, without a
    ''' prompt. With two rows selected it goes to each row after one confirmation.
    ''' </summary>
    <Fact>
    Public Sub TreeSelectionKeepsTheListAndDoubleClickAssigns()
        Ui.Run(Sub()
                   ' Items carry their tag numbers as _n_ strings, so アイテム1 has tag 2 and アイテム2
                   ' has tag 3.
                   Data.Fresh({Data.Tag(2, "資料"), Data.Tag(3, "趣味")},
                              {Data.Item("アイテム1", "傘", ClassMainData.fileShurui.memo, "_2_"), Data.Item("アイテム2", "鞄", ClassMainData.fileShurui.memo, "_3_")})
                   My.MySettings.Default.hyoujiMode = 2
                   Dim main As Form1 = Data.ShowMain()
                   Dim tree As TreeView = main.TreeViewKeyword
                   Cmd.ListAll(main)
                   ' Click shows 傘 in the panel, and selecting its row as well leaves exactly one
                   ' row selected.
                   Jobs.Click(main, "傘")
                   Jobs.Row(main, "傘").Selected = True

                   ' One row selected: the tag goes to the item shown.
                   Cmd.Press(tree, MouseButtons.Left, tree.Nodes(1).Bounds)
                   ' Node 1 is 趣味, tag 3. It is appended after tag 2, giving _2__3_, and the
                   ' panel's tag list follows.
                   Cmd.Raise(tree, "OnDoubleClick", EventArgs.Empty)
                   Assert.Equal("_2__3_", g_mainobject.getTag("アイテム1"))
                   Assert.Equal({"資料", "趣味"}, main.ListViewTag.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

                   ' Choosing a tag leaves the list and its selection as they are; the double-click
                   ' asks once for the two rows.
                   Jobs.Row(main, "鞄").Selected = True
                   ' A full press and release on a node must leave both selected rows selected.
                   Cmd.Press(tree, MouseButtons.Left, tree.Nodes(0).Bounds)
                   Cmd.Press(tree, MouseButtons.Left, tree.Nodes(0).Bounds, "OnMouseUp")
                   Assert.Equal(2, main.ListViewView.SelectedItems.Count)
                   Ui.Answer(DialogResult.Yes)
                   Cmd.Raise(tree, "OnDoubleClick", EventArgs.Empty)
                   ' 資料, tag 2, is appended only where it is missing. アイテム1 already has it and
                   ' stays _2__3_, while アイテム2 goes from _3_ to _3__2_.
                   Assert.Equal({"_2__3_", "_3__2_"}, {"アイテム1", "アイテム2"}.Select(Function(p) g_mainobject.getTag(p)))
                   ' Ui.Shown holds only this one prompt, so the one-row assignment above asked
                   ' nothing.
                   Assert.Equal({"タグの割り当て: 「資料」タグを2件のアイテムに割り当てます。よろしいですか？"}, Ui.Shown)
                   ' The right-click menu selects its node in code.
                   Cmd.Press(tree, MouseButtons.Right, tree.Nodes(1).Bounds)
                   Assert.Same(tree.Nodes(1), tree.SelectedNode)
                   Assert.Equal(2, main.ListViewView.Items.Count)
                   main.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Covers the version box text, help running README.md, and the two exit commands, which close
    ''' the window and save main.xml.
    ''' </summary>
    <Fact>
    Public Sub VersionHelpAndExit()
        Ui.Run(Sub()
                   Data.Fresh()
                   Dim main As Form1 = Data.ShowMain()
                   main.バージョン情報VToolStripMenuItem.PerformClick()
                   ' Under the test host My.Application.Info names the entry assembly, tests.
                   Assert.Matches("^バージョン情報: \S+　バージョン 1\.0\.0\.0$", Ui.Shown.Single())

                   Dim readme As String = Path.Combine(Data.Folder, "README.md")
                   Dim marker As String = Path.Combine(Data.Folder, "help.ran")
                   ' The marker is deleted first, so a leftover file cannot satisfy the wait
                   ' below.
                   IO.File.Delete(marker)
                   ' The program's folder (a shadow copy under the test host) may hold no README.md.
                   Dim kept As Boolean = IO.File.Exists(readme)
                   If kept Then IO.File.Move(readme, readme & ".keep")
                   Try
                       ' README.md becomes a shell script that touches the marker, so help counts
                       ' as having opened it once the marker appears.
                       IO.File.WriteAllText(readme, "#!/bin/sh" & vbLf & "touch '" & marker & "'" & vbLf)
                       ' The script is made executable so that it can be started.
                       Process.Start("chmod", "+x " & readme).WaitForExit()
                       main.ヘルプF1ToolStripMenuItem.PerformClick()
                       Assert.True(Ui.WaitFor(Function() IO.File.Exists(marker)))
                   Finally
                       ' The test README is removed, and any file moved aside is put back, even
                       ' when an assertion fails.
                       IO.File.Delete(readme)
                       If kept Then IO.File.Move(readme & ".keep", readme)
                   End Try

                   ' main.xml is removed first, so its presence afterwards shows that exiting
                   ' saved the data.
                   IO.File.Delete(Path.Combine(Data.Folder, "main.xml"))
                   main.終了XToolStripMenuItem.PerformClick()
                   Assert.True(main.IsDisposed)
                   Assert.True(IO.File.Exists(Path.Combine(Data.Folder, "main.xml")))
                   ' A second window is opened for the other exit item. Ui.Shown still holds only
                   ' the version message, which shows that neither exit asked anything.
                   main = Data.ShowMain()
                   main.ToolStripMenuItemEnd.PerformClick()
                   Assert.True(main.IsDisposed)
                   Assert.Single(Ui.Shown)
               End Sub)
    End Sub

End Class
