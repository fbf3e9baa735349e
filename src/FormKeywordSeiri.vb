''' <summary>
''' Lets the user arrange keyword tags and tag folders in a tree. When opened in entry mode, it also
''' assigns and unassigns those tags for the item identified by _path. The tree is rebuilt from
''' g_tagObject.list by parent number. Each node's Tag holds "k" (keyword) or "f" (folder) followed
''' by the tag id, and the handlers parse that back with Substring. Tree MouseDown records
''' m_lastSelectNode and sets which context-menu items are enabled; the menu, drag-and-drop and
''' cut/paste handlers then change g_tagObject and rebuild or patch the tree. Assignments are
''' tracked in _keyword as "_id_" segments for membership checks and stored through
''' g_mainobject.setTag/removeTag, which the assigned list reads back with getTag.
''' </summary>
Public Class FormKeywordSeiri
    ''' <summary>
    ''' Callers set these Friend fields before showing the form: _title for the label, _keyword as
    ''' the already-assigned ids in "_id_" segments, and _path as the key passed to g_mainobject.
    ''' </summary>
    Friend _title As String = ""
    Friend _keyword As String = ""
    Friend _path As String
    ''' <summary>
    ''' Defaults to True; when False, Load hides the assignment panel, and MouseDown and DoubleClick
    ''' refuse to assign.
    ''' </summary>
    Friend _entryMode As Boolean = True

    Dim m_shurui As fileShurui

    Private Sub TreeViewKeyword_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewKeyword.AfterSelect

    End Sub

    ''' <summary>
    ''' Commits an inline rename to g_tagObject; setting CancelEdit keeps the node's old text.
    ''' </summary>
    Private Sub TreeViewKeyword_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TreeViewKeyword.AfterLabelEdit

        ' In VB a Nothing label compares equal to "", so an edit that ends without any change is
        ' cancelled here as well as an emptied name.
        If e.Label = "" Then
            '新タグ名を入力しなければならない
            e.CancelEdit = True
        Else
            'オブジェクトに設定する
            Dim tag As String = e.Node.Tag
            Try
                If g_tagObject.reName(tag.Substring(1), e.Label) = False Then
                    e.CancelEdit = True

                End If
            Catch ex As Exception
                ' Any exception from reName also restores the old label instead of escaping the
                ' event.
                e.CancelEdit = True
            End Try
        End If
        ' Editing is switched off after every edit, so labels can only be edited after the rename
        ' or create handlers turn LabelEdit on first.
        TreeViewKeyword.LabelEdit = False

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the whole tree: each item with parentNo 0 becomes a root and m_subNode
    ''' attaches its descendants; an exception on one item is swallowed so the remaining items still
    ''' load.
    ''' </summary>
    Private Sub m_treeKeywordUpdate()
        TreeViewKeyword.Nodes.Clear()
        For Each Item In g_tagObject.list
            Try
                If Item.Value.parentNo = 0 Then
                    Dim parentBode As TreeNode
                    parentBode = m_tagTreeAdd(Item.Value)
                    m_subNode(parentBode, Item.Key)

                End If

            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Depth-first: each level scans the whole list again for items whose parentNo equals _id, so
    ''' parent numbers must not form a cycle or this recursion never ends.
    ''' </summary>
    Private Sub m_subNode(ByVal _parentNode As TreeNode, ByVal _id As Integer)
        For Each Item In g_tagObject.list
            Try
                If Item.Value.parentNo = _id Then
                    Dim addNode As TreeNode
                    addNode = m_tagTreeAdd(Item.Value, _parentNode)
                    m_subNode(addNode, Item.Key)

                End If

            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Adds at the root whenever parentNo is 0 and ignores _parentNode in that case, so a caller
    ''' passing a keyword node with parentNo 0 still gets a root node.
    ''' </summary>
    Private Function m_tagTreeAdd(ByVal _item As ClassKeyword.tagdata, Optional ByVal _parentNode As TreeNode = Nothing) As TreeNode
        Dim addNode As New TreeNode
        Try

            If _item.parentNo = 0 Then
                addNode = TreeViewKeyword.Nodes.Add(_item.name)
            Else
                addNode = _parentNode.Nodes.Add(_item.name)
            End If

            ' Keywords use image 2 in both states, while folders switch between 0 and 1 when
            ' selected; the "k"/"f" prefix written here is what every other handler reads.
            If _item.shurui = ClassKeyword.shurui.keyword Then
                addNode.ImageIndex = 2
                addNode.SelectedImageIndex = 2
                addNode.Tag = "k" & _item.id
            ElseIf _item.shurui = ClassKeyword.shurui.folder Then
                addNode.ImageIndex = 0
                addNode.SelectedImageIndex = 1
                addNode.Tag = "f" & _item.id
            End If
        Catch ex As Exception

        End Try
        ' If adding failed, this is the detached node created at the start and is not part of the
        ' tree.
        Return addNode

    End Function

    ''' <summary>
    ''' The tree is always built; the title and assigned list appear only in entry mode.
    ''' </summary>
    Private Sub FormKeywordSeiri_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_treeKeywordUpdate()
        If _entryMode Then
            LabelTitle.Text = _title
            '割り当て済みのタグをリストに表示する
            m_wariateTaglistUpdate()
            PanelInfo.Visible = True
        Else
            PanelInfo.Visible = False

        End If


    End Sub

    ''' <summary>
    ''' Fills the assigned list from g_mainobject.getTag(_path), not from _keyword. For a string
    ''' such as "_3__7_", Split gives "", "3", "", "7", "" and only the two non-empty ids become
    ''' rows.
    ''' </summary>
    Private Sub m_wariateTaglistUpdate()
        ListViewKeyword.Items.Clear()
        Dim strTag As String = g_mainobject.getTag(_path)
        Dim tags As String() = Split(strTag, "_")
        For Each s In tags
            Try
                If s <> "" Then
                    Dim tagshurui As Integer = 0
                    ' Uses the same image indices as the tree: 0 for folders, 2 for anything else.
                    If g_tagObject.getShurui(s) = ClassKeyword.shurui.folder Then
                        tagshurui = 0

                    Else
                        tagshurui = 2
                    End If

                    Dim AddText As ListViewItem
                    AddText = ListViewKeyword.Items.Add(g_tagObject.getTagName(s), tagshurui)
                    ' The second column keeps the id text, which 削除DToolStripMenuItem_Click reads
                    ' back to unassign.
                    AddText.SubItems.Add(s)
                End If
            Catch ex As Exception
                ' A failing id shows a message but the loop continues with the rest.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
            End Try

        Next

    End Sub
    ''' <summary>
    ''' 0 means nothing has been cut. The value stays set after pasting, so the same tag can be
    ''' pasted again.
    ''' </summary>
    Dim m_cutTagNo As Integer = 0
    ''' <summary>
    ''' Set only by tree MouseDown; Nothing means the last click hit no icon or label, which the
    ''' create and paste handlers treat as top level.
    ''' </summary>
    Dim m_lastSelectNode As TreeNode
    Private Sub 切り取りVToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 切り取りVToolStripMenuItem.Click
        Try

            ' Only the id is stored; nothing moves until paste. With no node, the exception is
            ' swallowed and the previous cut id is kept.
            m_cutTagNo = m_lastSelectNode.Tag.ToString.Substring(1)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Moves the cut tag under the clicked node, or to the top level (target 0) when the last click
    ''' hit no node.
    ''' </summary>
    Private Sub 張り付けVToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 張り付けVToolStripMenuItem.Click
        Try
            '同じ階層に貼り付けすることもできる

            Dim targetTagNo As Integer = 0
            If m_lastSelectNode Is Nothing Then
            Else
                targetTagNo = m_lastSelectNode.Tag.ToString.Substring(1)
            End If
            ' Changes the data first, then rebuilds the whole tree so the tag appears under its
            ' new parent.
            g_tagObject.parentNoChange(m_cutTagNo, targetTagNo)
            m_treeKeywordUpdate()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the context menu opens, so the Enabled flags set here decide what the menu
    ''' offers.
    ''' </summary>
    Private Sub TreeViewKeyword_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeViewKeyword.MouseDown
        割当ToolStripMenuItem1.Enabled = False
        ' Only hits on the icon or label count; clicks on indentation or blank row space leave
        ' m_lastSelectNode as Nothing.
        Dim HitTestData As TreeViewHitTestInfo = TreeViewKeyword.HitTest(e.Location)
        m_lastSelectNode = Nothing
        If HitTestData.Location = TreeViewHitTestLocations.Image Or HitTestData.Location = TreeViewHitTestLocations.Label Then
            'タグ位置をクリックした場合
            m_lastSelectNode = TreeViewKeyword.GetNodeAt(e.X, e.Y)

        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            'コンテキストメニュー
            フォルダの新規作成ToolStripMenuItem.Enabled = True
            キーワードタグの新規作成ToolStripMenuItem.Enabled = True

            ' Paste needs a cut id and a target that is a folder or blank space, because keyword
            ' tags cannot be parents.
            If m_cutTagNo = 0 Then
                張り付けVToolStripMenuItem.Enabled = False
            Else
                '貼り付けへの操作が有効
                張り付けVToolStripMenuItem.Enabled = True

                '貼り付け先がタグならば無効にする
                If Not (m_lastSelectNode Is Nothing) Then
                    Dim shuruiAt As String = m_lastSelectNode.Tag.ToString.Substring(0, 1)
                    If shuruiAt = "f" Then
                    Else
                        張り付けVToolStripMenuItem.Enabled = False
                    End If
                End If
            End If

            If m_lastSelectNode Is Nothing Then
                名前の変更ToolStripMenuItem.Enabled = False
                削除ToolStripMenuItem.Enabled = False
                切り取りVToolStripMenuItem.Enabled = False
                割当ToolStripMenuItem1.Enabled = False
                種類の変更ToolStripMenuItem.Enabled = False
            Else
                ' A right-click on a node also selects it visually.
                TreeViewKeyword.SelectedNode = m_lastSelectNode
                名前の変更ToolStripMenuItem.Enabled = True
                削除ToolStripMenuItem.Enabled = True
                切り取りVToolStripMenuItem.Enabled = True
                Dim selectnodeid As Integer = m_lastSelectNode.Tag.ToString.Substring(1)
                ' A tag already in _keyword cannot be assigned again.
                Dim isZumi As Boolean = m_isWAriatezumi(selectnodeid.ToString)
                If isZumi Then
                Else
                    割当ToolStripMenuItem1.Enabled = True
                End If
                Dim shuruiAt As String = m_lastSelectNode.Tag.ToString.Substring(0, 1)
                ' A keyword cannot hold children, so both create items are disabled while one is
                ' clicked.
                If shuruiAt = "k" Then
                    フォルダの新規作成ToolStripMenuItem.Enabled = False
                    キーワードタグの新規作成ToolStripMenuItem.Enabled = False
                End If
                ' The type change is refused while the tag has children, so a folder with contents
                ' cannot be turned into a keyword.
                If g_tagObject.isChild(selectnodeid) Then
                    種類の変更ToolStripMenuItem.Enabled = False
                Else
                    種類の変更ToolStripMenuItem.Enabled = True
                End If

            End If
            ' This block runs after the one above and decides the final state of 割当: outside entry
            ' mode it is disabled even if the earlier block enabled it.
            If m_lastSelectNode Is Nothing Or Not (_entryMode) Then
                割当ToolStripMenuItem1.Enabled = False
            Else
                TreeViewKeyword.SelectedNode = m_lastSelectNode
                Dim isZumi As Boolean = m_isWAriatezumi(m_lastSelectNode.Tag.ToString.Substring(1))
                If isZumi Then
                Else
                    割当ToolStripMenuItem1.Enabled = True
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Checks only _keyword, with delimiters on both sides; for example "_3_" matches inside
    ''' "_3__7_" but not inside "_13_".
    ''' </summary>
    Private Function m_isWAriatezumi(ByVal _id As String) As Boolean
        Dim currentTag As String = _keyword
        Dim checkTag As String = "_" & _id.ToString & "_"
        If currentTag.IndexOf(checkTag) > -1 Then
            'すでに存在する
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' Also wired to the toolbar button. New keywords go under a clicked folder; with a keyword or
    ''' nothing clicked, parentNo stays 0 and the tag goes to the top level.
    ''' </summary>
    Private Sub キーワードタグの新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles キーワードタグの新規作成ToolStripMenuItem.Click, 新規タグの作成ToolStripButton.Click
        Try

            Dim parentNo As Integer = 0
            If m_lastSelectNode Is Nothing Then
            Else
                Dim selectNodeTag As String = m_lastSelectNode.Tag
                Dim selectShurui As String = selectNodeTag.Substring(0, 1)
                If selectShurui = "f" Then
                    parentNo = selectNodeTag.Substring(1)
                End If
            End If

            Dim tag As New ClassKeyword.tagdata
            ' The tag is stored with setData before its node exists, so the reName call in
            ' AfterLabelEdit can find the new id.
            tag.id = g_tagObject.newNo
            tag.name = "新規キーワード"
            tag.parentNo = parentNo
            tag.shurui = ClassKeyword.shurui.keyword

            g_tagObject.setData(tag)

            Dim newNode As TreeNode
            ' LabelEdit must be on before BeginEdit; if the edit is cancelled, the tag keeps its
            ' default name.
            TreeViewKeyword.LabelEdit = True
            newNode = m_tagTreeAdd(tag, m_lastSelectNode)
            TreeViewKeyword.SelectedNode = newNode

            newNode.BeginEdit()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as creating a keyword, except the new tag is a folder and can later receive
    ''' children.
    ''' </summary>
    Private Sub フォルダの新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles フォルダの新規作成ToolStripMenuItem.Click, 新規タグフォルダToolStripButton.Click
        Try
            Dim parentNo As Integer = 0
            If m_lastSelectNode Is Nothing Then
            Else
                Dim selectNodeTag As String = m_lastSelectNode.Tag
                Dim selectShurui As String = selectNodeTag.Substring(0, 1)
                If selectShurui = "f" Then
                    parentNo = selectNodeTag.Substring(1)
                End If
            End If

            Dim tag As New ClassKeyword.tagdata
            ' The id comes from g_tagObject.newNo, and setData registers the folder before the
            ' node is added.
            tag.id = g_tagObject.newNo
            tag.name = "新規フォルダ"
            tag.parentNo = parentNo
            tag.shurui = ClassKeyword.shurui.folder

            g_tagObject.setData(tag)
            TreeViewKeyword.LabelEdit = True
            Dim newNode As TreeNode
            newNode = m_tagTreeAdd(tag, m_lastSelectNode)
            TreeViewKeyword.SelectedNode = newNode
            newNode.BeginEdit()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes in a fixed order: assignments are removed through g_mainobject.removeTag(id), then
    ''' the tag definition, then the tree and (in entry mode) the assigned list are rebuilt.
    ''' </summary>
    Private Sub 削除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 削除ToolStripMenuItem.Click
        Try

            ' With no node clicked, m_lastSelectNode is Nothing and the resulting exception ends
            ' in the error message below.
            Dim selectnodeid As Integer = m_lastSelectNode.Tag.ToString.Substring(1)
            Dim shuruiAt As String = m_lastSelectNode.Tag.ToString.Substring(0, 1)
            Dim tagName As String = m_lastSelectNode.Text
            If shuruiAt = "k" Then
                Dim msg As String = "「" & tagName & "」を削除します。いままで割り当てたデータも削除されます。よろしいですか？"
                If MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "タグの削除") = MsgBoxResult.Yes Then
                    g_mainobject.removeTag(selectnodeid)
                    g_tagObject.deleteTag(selectnodeid)
                    m_treeKeywordUpdate()
                    If _entryMode Then
                        m_wariateTaglistUpdate()
                    End If
                Else
                    Exit Sub
                End If

            ElseIf shuruiAt = "f" Then
                ' A folder with children is refused, so the user must empty it first.
                If g_tagObject.isChild(selectnodeid) Then
                    MsgBox("先にフォルダ内のタグを削除してからでなければ削除できません。", MsgBoxStyle.Information, "タグフォルダの削除")
                    Exit Sub
                Else
                    Dim msg As String = "「" & tagName & "」を削除します。いままで割り当てたデータも削除されます。よろしいですか？"
                    If MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "タグの削除") = MsgBoxResult.Yes Then
                        g_mainobject.removeTag(selectnodeid)
                        g_tagObject.deleteTag(selectnodeid)
                        m_treeKeywordUpdate()
                        If _entryMode Then
                            m_wariateTaglistUpdate()
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー削除")
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same edit path as newly created tags; the menu item is disabled in MouseDown when
    ''' no node was clicked.
    ''' </summary>
    Private Sub 名前の変更ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 名前の変更ToolStripMenuItem.Click
        TreeViewKeyword.LabelEdit = True
        m_lastSelectNode.BeginEdit()
    End Sub

    ''' <summary>
    ''' Assigns the clicked tag. For example, with _keyword "_3_", assigning 7 gives "_3__7_"; an id
    ''' already present exits early.
    ''' </summary>
    Private Sub 割当ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 割当ToolStripMenuItem1.Click
        Try
            Dim selectnodeid As Integer = m_lastSelectNode.Tag.ToString.Substring(1)
            Dim checkTag As String = "_" & selectnodeid.ToString & "_"
            If Me._keyword.IndexOf(checkTag) > -1 Then
                Exit Sub
            End If
            _keyword &= checkTag
            'リスト表示を更新する
            g_mainobject.setTag(_path, selectnodeid)
            m_wariateTaglistUpdate()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Double-click performs the same assignment as the menu item, but only in entry mode and only
    ''' when the last MouseDown hit a node.
    ''' </summary>
    Private Sub TreeViewKeyword_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeViewKeyword.DoubleClick
        If m_lastSelectNode Is Nothing Or Not (_entryMode) Then
            Exit Sub
        End If
        Try
            Dim selectnodeid As Integer = m_lastSelectNode.Tag.ToString.Substring(1)
            Dim checkTag As String = "_" & selectnodeid.ToString & "_"
            If Me._keyword.IndexOf(checkTag) > -1 Then
                Exit Sub
            End If
            _keyword &= checkTag
            'リスト表示を更新する
            g_mainobject.setTag(_path, selectnodeid)
            m_wariateTaglistUpdate()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub
    Dim m_lastListviewitem As ListViewItem = Nothing
    Dim m_lastZumiListviewitem As ListViewItem = Nothing
    ''' <summary>
    ''' Unassigns the row under the last list click. It acts only when that id is in _keyword, so an
    ''' id returned by getTag but absent from _keyword is left alone.
    ''' </summary>
    Private Sub 削除DToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 削除DToolStripMenuItem.Click
        If m_lastZumiListviewitem Is Nothing Then
            Exit Sub
        End If
        Dim selectnodeid As Integer = m_lastZumiListviewitem.SubItems.Item(1).Text
        Dim checkTag As String = "_" & selectnodeid.ToString & "_"
        If Me._keyword.IndexOf(checkTag) > -1 Then
            ' Replace removes every "_id_" occurrence for this id from _keyword.
            Me._keyword = Me._keyword.Replace(checkTag, "")
            g_mainobject.removeTag(_path, selectnodeid)
            m_wariateTaglistUpdate()
        End If

    End Sub


    ''' <summary>
    ''' Recorded on every button press, so a left click also changes which row 削除D acts on.
    ''' </summary>
    Private Sub ListViewKeyword_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewKeyword.MouseDown
        '右クリック可能に
        m_lastZumiListviewitem = ListViewKeyword.GetItemAt(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            'メニュー
            If m_lastZumiListviewitem Is Nothing Then
                削除DToolStripMenuItem.Enabled = False
            Else
                削除DToolStripMenuItem.Enabled = True
            End If
        End If

    End Sub

    Private Sub ListViewKeyword_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewKeyword.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' DoDragDrop blocks until the drop ends. DragDrop adds a clone at the target, and the original
    ''' is removed here when the result includes Move, so the net effect is a move.
    ''' </summary>
    Private Sub TreeViewKeyword_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeViewKeyword.ItemDrag
        TreeViewKeyword.SelectedNode = CType(e.Item, TreeNode)
        TreeViewKeyword.Focus()

        Dim ret As DragDropEffects = _
          TreeViewKeyword.DoDragDrop(e.Item, DragDropEffects.Move)

        If (ret And DragDropEffects.Move) = DragDropEffects.Move Then
            CType(e.Item, TreeNode).Remove()
        End If
    End Sub

    Private Sub TreeViewKeyword_DragOver(ByVal sender As Object, _
    ByVal e As DragEventArgs) Handles TreeViewKeyword.DragOver

        If e.Data.GetDataPresent(GetType(TreeNode)) Then
            ' Bit 8 of KeyState is the Ctrl key, so a Ctrl-drag asks for Copy and a plain drag
            ' asks for Move. ItemDrag allows only Move, since a tag has one parent, so a Ctrl-drag
            ' moves too.
            If (CInt(e.KeyState) And 8) = 8 And _
               (e.AllowedEffect And DragDropEffects.Copy) = _
                DragDropEffects.Copy Then
                e.Effect = DragDropEffects.Copy
            ElseIf (e.AllowedEffect And DragDropEffects.Move) = _
                DragDropEffects.Move Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
        ' Hover targets are checked only when a drop is still possible.
        If e.Effect <> DragDropEffects.None Then
            Dim tv As TreeView = CType(sender, TreeView)

            Dim destination As TreeNode
            destination = tv.GetNodeAt(tv.PointToClient(New Point(e.X, _
                e.Y)))
            Dim source As TreeNode = _
                CType(e.Data.GetData(GetType(TreeNode)), TreeNode)
            If destination Is Nothing Then
                ' Blank space takes the tag to the top level.
            ElseIf destination IsNot source AndAlso _
               Not IsChildNode(source, destination) Then
                ' Only folders accept drops; selecting the hovered folder highlights the drop
                ' target.
                If destination.Tag.ToString.Substring(0, 1) = "f" Then
                    'タグは親にはなりません
                    If Not destination.IsSelected Then
                        tv.SelectedNode = destination
                    End If
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Windows Forms raises DragDrop only if the last DragOver effect was not None, so keyword
    ''' targets were already rejected there.
    ''' </summary>
    Private Sub TreeViewKeyword_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeViewKeyword.DragDrop
        If e.Data.GetDataPresent(GetType(TreeNode)) Then

            Dim tv As TreeView = CType(sender, TreeView)

            Dim source As TreeNode = _
                CType(e.Data.GetData(GetType(TreeNode)), TreeNode)


            '移動
            Dim destination As TreeNode = tv.GetNodeAt(tv.PointToClient(New _
                Point(e.X, e.Y)))
            If destination IsNot Nothing AndAlso destination IsNot source AndAlso _
               Not IsChildNode(source, destination) Then

                ' Updates the parent in g_tagObject first, then attaches a clone; TreeNode.Clone
                ' copies the child nodes, so the subtree moves with it.
                Dim childno As Integer = source.Tag.ToString.Substring(1)
                Dim parentno As Integer = destination.Tag.ToString.Substring(1)
                g_tagObject.parentNoChange(childno, parentno)
                Dim movedNode As TreeNode = CType(source.Clone, TreeNode)
                destination.Nodes.Add(movedNode)
                destination.Expand()
                tv.SelectedNode = movedNode
            ElseIf destination Is Nothing Then
                ' A drop on blank space makes the tag top level (parent 0).
                g_tagObject.parentNoChange(CInt(source.Tag.ToString.Substring(1)), 0)
                Dim movedNode As TreeNode = CType(source.Clone, TreeNode)
                TreeViewKeyword.Nodes.Add(movedNode)
                tv.SelectedNode = movedNode
            Else
                ' Setting None here makes ItemDrag keep the original node.
                e.Effect = DragDropEffects.None
            End If

        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Walks up the ancestors of childNode. For A &gt; B &gt; C, IsChildNode(A, C) sees that C's
    ''' parent is B, recurses with B, and B's parent is A, so it returns True; reaching a root
    ''' returns the default False.
    ''' </summary>
    Private Shared Function IsChildNode(ByVal parentNode _
           As TreeNode, ByVal childNode As TreeNode) As Boolean

        If childNode.Parent Is parentNode Then
            Return True
        ElseIf childNode.Parent IsNot Nothing Then
            Return IsChildNode(parentNode, childNode.Parent)
        End If

    End Function

    ''' <summary>
    ''' Toggles the tag's type in g_tagObject. The assigned list is refreshed for its icons, then
    ''' the tree is rebuilt.
    ''' </summary>
    Private Sub 種類の変更ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 種類の変更ToolStripMenuItem.Click
        If m_lastSelectNode Is Nothing Then
            Exit Sub
        End If
        Dim tagNo As Integer = m_lastSelectNode.Tag.substring(1)
        g_tagObject.shuruiChange(tagNo)
        If _entryMode Then
            m_wariateTaglistUpdate()
        End If
        m_treeKeywordUpdate()

    End Sub


End Class
