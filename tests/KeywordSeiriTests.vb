Imports System.Drawing

''' <summary>
''' Drives the tag editor and the big picture form directly instead of through a drop. Helpers find
''' a node by its Tag string, where "f" nodes are folders and "k" nodes keywords with the tag number
''' after the letter, right-click it so the context menu acts on it, type into the open label
''' editor, and drag it with a helper thread moving the pointer. The tag test sets the shared data
''' objects before showing the form, watches g_tagObject.list as the menus change it, and reloads
''' from disk after each drag to check the saved parent.
''' </summary>
Public Class KeywordSeiriTests

    ''' <summary>The centre of the tag's node, shown as the user expands its folder.</summary>
    Private Shared Function Centre(ByVal _form As FormKeywordSeiri, ByVal _tag As String) As Point
        Dim node As TreeNode = All(_form.TreeViewKeyword.Nodes).First(Function(n) CStr(n.Tag) = _tag)
        ' EnsureVisible expands the node's parent folders and scrolls to it, so its Bounds lie in
        ' the visible tree before the centre is taken.
        node.EnsureVisible()
        Dim b As Rectangle = node.Bounds
        ' Integer division gives the centre, e.g. bounds X=10, Width=41 give X=30.
        Return New Point(b.X + b.Width \ 2, b.Y + b.Height \ 2)
    End Function

    ''' <summary>Right-clicks the tag's node, so the menu acts on it.</summary>
    Private Shared Sub Press(ByVal _form As FormKeywordSeiri, ByVal _tag As String)
        Cmd.Press(_form.TreeViewKeyword, MouseButtons.Right, New Rectangle(Centre(_form, _tag), Size.Empty))
    End Sub

    ''' <summary>
    ''' Drags the tag's node to the point as the user does. ItemDrag starts Mono's drag loop, which
    ''' runs no timers here, so another thread has the form move the pointer there; the drop comes
    ''' once the tree accepts the move, as when the button is released.
    ''' </summary>
    Private Shared Sub Drag(ByVal _form As FormKeywordSeiri, ByVal _tag As String, ByVal _to As Point)
        Dim tv As TreeView = _form.TreeViewKeyword
        Dim accepted, dropped, landed As Boolean
        ' accepted keeps the tree's latest DragOver effect; query turns the next QueryContinueDrag
        ' into a Drop only once a Move was accepted, and dropped makes that happen once and stops
        ' the mover.
        Dim over As DragEventHandler = Sub(s, e) accepted = e.Effect = DragDropEffects.Move
        Dim drop As DragEventHandler = Sub(s, e) landed = True
        Dim query As QueryContinueDragEventHandler = Sub(s, e)
                                                         If accepted AndAlso Not dropped Then e.Action = DragAction.Drop : dropped = True
                                                     End Sub
        AddHandler tv.DragOver, over
        AddHandler tv.QueryContinueDrag, query
        AddHandler tv.DragDrop, drop
        Dim target As Point = tv.PointToScreen(_to)
        Dim mover As New Threading.Thread(Sub()
                                              ' At most 100 steps of 100 ms, about ten seconds,
                                              ' before the mover gives up.
                                              For i As Integer = 1 To 100
                                                  Threading.Thread.Sleep(100)
                                                  If dropped Then Exit For
                                                  ' Alternating the Y offset between 1 and 0 makes
                                                  ' every step a real change of pointer position.
                                                  Dim p As New Point(target.X, target.Y + i Mod 2)
                                                  ' BeginInvoke runs the move on the form's thread,
                                                  ' which is inside the drag loop; the check drops
                                                  ' moves queued after the drop was given.
                                                  tv.BeginInvoke(New Action(Sub() If Not dropped Then Cursor.Position = p))
                                              Next
                                          End Sub) With {.IsBackground = True}
        ' The pointer sits on the target before the drag begins, so the first move already lands
        ' there.
        Cursor.Position = target
        mover.Start()
        Cmd.Raise(tv, "OnItemDrag", New ItemDragEventArgs(MouseButtons.Left, All(tv.Nodes).First(Function(n) CStr(n.Tag) = _tag)))
        mover.Join()
        ' DragDrop can come after the mover ends, so the handlers are removed only once it has
        ' landed, leaving later drags with fresh flags.
        Ui.WaitFor(Function() landed)
        RemoveHandler tv.DragOver, over
        RemoveHandler tv.QueryContinueDrag, query
        RemoveHandler tv.DragDrop, drop
    End Sub

    ''' <summary>Types a name into the label being edited and ends the edit.</summary>
    Private Shared Sub Type(ByVal _form As FormKeywordSeiri, ByVal _name As String)
        Dim tv As TreeView = _form.TreeViewKeyword
        tv.Controls.OfType(Of TextBox)().First().Text = _name
        ' EndEdit(False) commits the typed text rather than cancelling the edit.
        tv.SelectedNode.EndEdit(False)
    End Sub

    <Fact>
    Public Sub TagEditorCreatesRenamesChangesDeletesAndMovesTags()
        Ui.Run(Sub()
                   ' Tag 2 sits in folder 1 and item A carries tags 2 and 3; the first tag created
                   ' below is expected as number 6.
                   Data.Fresh({Data.Tag(1, "仕事", _folder:=True), Data.Tag(2, "資料", 1), Data.Tag(3, "趣味"), Data.Tag(4, "箱", _folder:=True)},
                              {Data.Item("http://a/", "A", ClassMainData.fileShurui.url, "_2__3_")})
                   ' The form is shown without Form1, so the shared data, tag and number objects
                   ' are set up here first.
                   g_mainobject = New ClassMainData(Data.Folder)
                   g_tagObject = New ClassKeyword(Data.Folder)
                   g_no = New ClassNo
                   g_no.itemNoLoad()
                   g_no.tagNoLoad()
                   Dim f As New FormKeywordSeiri With {._entryMode = False}
                   f.Show()
                   Application.DoEvents()
                   ' tags is the live dictionary, so the asserts below see each menu action
                   ' without reloading.
                   Dim tags As Dictionary(Of Integer, ClassKeyword.tagdata) = g_tagObject.list
                   Assert.False(f.PanelInfo.Visible)

                   Press(f, "f1")
                   f.フォルダの新規作成ToolStripMenuItem.PerformClick()
                   Type(f, "企画")
                   Assert.Equal(("企画", 1, ClassKeyword.shurui.folder), (tags(6).name, tags(6).parentNo, tags(6).shurui))

                   Press(f, "f6")
                   f.キーワードタグの新規作成ToolStripMenuItem.PerformClick()
                   ' The new keyword typed as 資料 clashes with tag 2's name; No keeps the default
                   ' name, while the rename to 資料 below is confirmed with Yes, so the same
                   ' question is shown twice.
                   Ui.Answer(DialogResult.No)
                   Type(f, "資料")
                   Assert.Equal(("新規キーワード", 6, ClassKeyword.shurui.keyword), (tags(7).name, tags(7).parentNo, tags(7).shurui))
                   Press(f, "k7")
                   f.名前の変更ToolStripMenuItem.PerformClick()
                   Ui.Answer(DialogResult.Yes)
                   Type(f, "資料")
                   Assert.Equal("資料", tags(7).name)
                   Assert.Equal(Enumerable.Repeat("同名タグの確認: 同名のキーワードタグがありますが登録を続行しますか？", 2), Ui.Shown)

                   Press(f, "f1")
                   ' A folder cannot change kind; keyword 3 becomes a folder and is later found as
                   ' "f3".
                   Assert.False(f.種類の変更ToolStripMenuItem.Enabled)
                   Press(f, "k3")
                   f.種類の変更ToolStripMenuItem.PerformClick()
                   Assert.Equal(ClassKeyword.shurui.folder, tags(3).shurui)

                   Ui.Shown.Clear()
                   Press(f, "f1")
                   ' Folder 1 still holds tag 2 and folder 6, so its delete is refused; deleting
                   ' tag 2 also strips it from item A's "_2__3_", leaving "_3_".
                   f.削除ToolStripMenuItem.PerformClick()
                   Assert.True(tags.ContainsKey(1))
                   Assert.Equal("タグフォルダの削除: 先にフォルダ内のタグを削除してからでなければ削除できません。", Ui.Shown.Single())
                   Press(f, "k2")
                   Ui.Answer(DialogResult.Yes)
                   f.削除ToolStripMenuItem.PerformClick()
                   Assert.False(tags.ContainsKey(2))
                   Assert.Equal("_3_", g_mainobject.getTag("http://a/"))

                   Press(f, "k7")
                   f.切り取りVToolStripMenuItem.PerformClick()
                   Press(f, "f4")
                   f.張り付けVToolStripMenuItem.PerformClick()
                   Assert.Equal(4, tags(7).parentNo)

                   ' Folder 4 dropped on folder 1's centre becomes its child, and a fresh
                   ' ClassKeyword confirms it was saved.
                   Drag(f, "f4", Centre(f, "f1"))
                   Assert.Equal(1, New ClassKeyword(Data.Folder).list(4).parentNo)
                   ' a tag dragged out of its folder onto blank space goes to the top level, shown there alone
                   Drag(f, "k7", New Point(2, f.TreeViewKeyword.ClientSize.Height - 2))
                   Assert.Equal(0, New ClassKeyword(Data.Folder).list(7).parentNo)
                   ' All nodes in tree order against the top level alone: f6 and f4 now sit inside
                   ' f1, while f3 and k7 are top-level.
                   Assert.Equal({"f1", "f6", "f4", "f3", "k7"}, All(f.TreeViewKeyword.Nodes).Select(Function(n) CStr(n.Tag)))
                   Assert.Equal({"f1", "f3", "k7"}, f.TreeViewKeyword.Nodes.Cast(Of TreeNode).Select(Function(n) CStr(n.Tag)))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub BigPictureShowsTheFileAndClosesOnClick()
        Ui.Run(Sub()
                   Jobs.Clean()
                   ' 40 gives a 40x20 image expected centred, 2000 a 2000x1000 image expected
                   ' zoomed; the image keeps its size either way.
                   For Each size As Integer In {40, 2000}
                       Dim file As String = Path.Combine(Jobs.Scratch, "big" & size & ".png")
                       Using bmp As New Bitmap(size, size \ 2)
                           bmp.Save(file)
                       End Using
                       Dim shown As Size
                       Dim mode As PictureBoxSizeMode
                       Ui.Answer(Function(f)
                                     Dim big As FormBigPic = CType(f, FormBigPic)
                                     shown = big.PictureBoxMain.Image.Size
                                     mode = big.PictureBoxMain.SizeMode
                                     ' The click closes the form, which lets ShowDialog below
                                     ' return.
                                     Cmd.Raise(big.PictureBoxMain, "OnClick", EventArgs.Empty)
                                     Return True
                                 End Function)
                       Dim pic As New FormBigPic With {.f_path = file}
                       pic.ShowDialog()
                       Assert.Equal(New Size(size, size \ 2), shown)
                       Assert.Equal(If(size = 40, PictureBoxSizeMode.CenterImage, PictureBoxSizeMode.Zoom), mode)
                   Next
               End Sub)
    End Sub

End Class
