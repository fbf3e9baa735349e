' Handles the main form's item list, detail panel, keyword tree and window modes. Selecting an
' item, by click or selection change, passes its path (the list row's second column) to m_infoSet,
' which fills the picture, text boxes, dates and tag list from g_mainobject. Leaving the title or
' comment box sends those edits back through m_dataUpdate, which m_isEditLock blocks while
' m_infoSet is filling the fields. New items from menus, toolbar buttons or drag-and-drop all go
' through m_entry's FormEntry dialog, which then refreshes the list. Form1_Load creates
' g_mainobject, g_tagObject and g_no before the display mode is applied and the keyword tree is
' built from g_tagObject, and FormClosing saves both data objects.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ListViewView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewView.Click
        ' m_lastSelectItem is set by MouseDown to the row under the pointer, or to Nothing on
        ' empty space, so a click beside the rows leaves the details as they were.
        If m_lastSelectItem IsNot Nothing Then
            Dim data As String
            data = m_lastSelectItem.SubItems(1).Text
            m_infoSet(data)
        End If
    End Sub

    ''' <summary>
    ''' Every dropped target comes back unchanged; the drop handler calls this only after it has
    ''' taken the title from the original string.
    ''' </summary>
    Private Function m_getTarget(ByVal _path As String) As String
        '設定なし
        Return _path
    End Function

    Private Sub m_infoSet(ByVal _path As String)
        'リストから選択
        m_isEditLock = True
        ' m_isEditLock stays True until the end of this method, so m_dataUpdate ignores any Leave
        ' raised while the fields are filled and cannot write half-loaded values back.
        Dim data As ClassMainData.mainData
        data = g_mainobject.getObject(_path)
        ' The previous picture is held so it can be disposed once a new one is set; the none kind
        ' and a missing picture file leave the box still showing it.
        Dim oldImage As System.Drawing.Image = PictureBoxImage.Image
        '画像
        If data.pict = "" Then
            PictureBoxImage.SizeMode = PictureBoxSizeMode.CenterImage
            Select Case data.shurui
                Case ClassMainData.fileShurui.file
                    ' ExtractAssociatedIcon needs the file to exist at _path. A moved or deleted
                    ' file shows the shared blueimg image, as in the list.
                    Try
                        PictureBoxImage.Image = Icon.ExtractAssociatedIcon(_path).ToBitmap()
                    Catch ex As Exception
                        PictureBoxImage.Image = My.Resources.blueimg.ToBitmap()
                    End Try
                Case ClassMainData.fileShurui.folder
                    PictureBoxImage.Image = My.Resources.Hyoujun.ToBitmap()
                Case ClassMainData.fileShurui.mail
                    PictureBoxImage.Image = My.Resources.post
                Case ClassMainData.fileShurui.memo
                    PictureBoxImage.Image = My.Resources.treasure
                Case ClassMainData.fileShurui.url
                    Dim siteicon As String
                    ' g_saveIcon gives a file path built from the item's path, and it is checked
                    ' before use; when that file is absent the generic internet image is shown
                    ' instead.
                    siteicon = g_saveIcon(data.path)
                    If My.Computer.FileSystem.FileExists(siteicon) Then
                        Dim Image As System.Drawing.Image = Icon.ExtractAssociatedIcon(siteicon).ToBitmap
                        PictureBoxImage.Image = Image
                    Else
                        PictureBoxImage.Image = My.Resources.internet.ToBitmap
                    End If

                Case ClassMainData.fileShurui.none
            End Select
        Else
            PictureBoxImage.SizeMode = PictureBoxSizeMode.Zoom
            ' data.pict holds a name relative to the pict folder beside the executable, so pict
            ' "a.jpg" loads that folder's a.jpg, scaled by Zoom; a missing file leaves the old
            ' picture in place.
            Dim picdata As String = data.pict
            'フルパスに直す
            picdata = My.Application.Info.DirectoryPath & "\pict\" & picdata
            If My.Computer.FileSystem.FileExists(picdata) Then
                PictureBoxImage.Image = Image.FromFile(picdata)
            End If

        End If
        ' A replaced picture is disposed, so its file is not kept open.
        If oldImage IsNot Nothing AndAlso oldImage IsNot PictureBoxImage.Image Then
            oldImage.Dispose()
        End If
        'タイトル
        Dim label As String = "パス"
        ' The group caption names what the path field holds for each kind; the none kind keeps the
        ' generic パス caption.
        Select Case data.shurui
            Case ClassMainData.fileShurui.file
                label = "ファイルパス"
            Case ClassMainData.fileShurui.folder
                label = "フォルダパス"
            Case ClassMainData.fileShurui.mail
                label = "メールアドレス"
            Case ClassMainData.fileShurui.memo
                label = "アイテムID"
            Case ClassMainData.fileShurui.url
                label = "URI"
        End Select
        GroupBox4.Text = label

        TextBoxTitle.Text = data.title
        TextBoxPath.Text = data.path
        TextBoxComent.Text = data.coment
        ' Dates earlier than 1900/1/1, such as an unset 0001/01/01, are shown as 1900/1/1; because
        ' m_dataUpdate copies the pickers back, a later edit of the title or comment stores
        ' 1900/1/1 in place of the old value.
        If data.entryDate < DateValue("1900/1/1") Then
            DateTimePickerEntry.Value = DateValue("1900/1/1")
        Else
            DateTimePickerEntry.Value = data.entryDate
        End If
        If data.buyDate < DateValue("1900/1/1") Then
            DateTimePickerBuy.Value = DateValue("1900/1/1")
        Else
            DateTimePickerBuy.Value = data.buyDate
        End If
        LabelAccess.Text = data.lastAccessDatetime.ToString("yyyy年MM月dd日")
        ' The tag list is filled from data.path as returned by the lookup, not from the path
        ' argument.
        m_wariateTaglistUpdate(data.path)
        m_isEditLock = False
    End Sub

    Private Sub m_dataUpdate()
        'リスト上の情報を更新
        If m_isEditLock = True Then
            Exit Sub
        End If
        Dim path As String = TextBoxPath.Text
        If path = "" Then
            Exit Sub
        End If
        Dim data As New ClassMainData.mainData
        ' The record is fetched by the shown path, and only the title, comment and the two dates
        ' are replaced before setMainData writes it back; every other field is passed on as
        ' fetched.
        data = g_mainobject.getObject(path)
        data.title = TextBoxTitle.Text
        data.coment = TextBoxComent.Text
        data.buyDate = DateTimePickerBuy.Value
        data.entryDate = DateTimePickerEntry.Value
        g_mainobject.setMainData(data)
    End Sub

    Private Sub m_treeKeywordUpdate()
        'ツリーの再構成
        TreeViewKeyword.Nodes.Clear()
        ' Only tags with parentNo 0 become roots here, and m_subNode then adds each one's
        ' descendants depth first. A tag whose parent is never added stays out of the tree, and an
        ' exception while adding one entry is swallowed so the loop moves on.
        For Each item In g_tagObject.list
            Try
                If item.Value.parentNo = 0 Then
                    Dim node As TreeNode
                    node = m_tagTreeAdd(item.Value)
                    m_subNode(node, item.Key)
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub

    Private Sub m_subNode(ByVal _parentNode As TreeNode, ByVal _id As Integer)
        'サブノード追加
        For Each item In g_tagObject.list
            Try
                If item.Value.parentNo = _id Then
                    Dim node As TreeNode
                    node = m_tagTreeAdd(item.Value, _parentNode)
                    m_subNode(node, item.Key)
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub

    Private Function m_tagTreeAdd(ByVal _item As ClassKeyword.tagdata, Optional ByVal _parentNode As TreeNode = Nothing) As TreeNode
        '親が無い場合は、ノードに追加。ある場合は親ノードに追加
        Dim node As New TreeNode
        Try
            ' parentNo 0 marks a root, which is added to the tree itself; any other value needs
            ' _parentNode, which m_subNode always supplies.
            If _item.parentNo = 0 Then
                node = TreeViewKeyword.Nodes.Add(_item.name)
            Else
                node = _parentNode.Nodes.Add(_item.name)
            End If
            ' Node tags prefix the id with k for keywords and f for folders, so keyword 12 gets
            ' "k12" and folder 12 gets "f12". Folders show image 0 when closed and image 1 when
            ' selected, keywords image 2 either way, and any other kind gets no image and no tag.
            If _item.shurui = ClassKeyword.shurui.keyword Then
                node.ImageIndex = 2
                node.SelectedImageIndex = 2
                node.Tag = "k" & CStr(_item.id)
            ElseIf _item.shurui = ClassKeyword.shurui.folder Then
                node.ImageIndex = 0
                node.SelectedImageIndex = 1
                node.Tag = "f" & CStr(_item.id)
            End If
        Catch ex As Exception

        End Try

        ' If adding fails, the fresh TreeNode created above is returned without being attached to
        ' the tree, and any children are then added under it out of sight.
        Return node

    End Function

    Private Sub m_wariateTaglistUpdate(ByVal _path As String)
        '該当データに紐づけられているタグリストを表示する
        If _path = "" Then
            ' With no path the previous tag list is left on screen.
            Exit Sub
        End If
        ListViewTag.Items.Clear()
        Dim wariTate As String
        ' getTag returns the assigned tag ids joined by underscores; a value like "_3_7" splits
        ' into "", "3" and "7", and the empty piece is skipped.
        wariTate = g_mainobject.getTag(_path)

        Dim wariTateArr() As String
        wariTateArr = Split(wariTate, "_")
        For Each itemid As String In wariTateArr
            Try
                'タグリストに該当タグを追加
                If itemid <> "" Then
                    Dim iconindex As Integer
                    '種類に応じて使用するアイコン設定
                    iconindex = 0
                    ' Folders use image 0 and every other kind image 2, matching the tree, and
                    ' each row keeps the id in its second column.
                    If g_tagObject.getShurui(CInt(itemid)) = ClassKeyword.shurui.folder Then
                        iconindex = 0
                    Else
                        'キーワード(タグ)
                        iconindex = 2
                    End If
                    Dim item As ListViewItem
                    item = ListViewTag.Items.Add(g_tagObject.getTagName(CInt(itemid)), iconindex)
                    item.SubItems.Add(itemid)
                End If

            Catch ex As Exception
                ' A non-numeric id or a failing lookup shows a message for that id only, and the
                ' loop goes on with the rest.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
            End Try
        Next
    End Sub

    Private Sub ListViewView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewView.DoubleClick
        '実行
        If m_lastSelectItem IsNot Nothing Then
            Cursor = Cursors.WaitCursor
            Dim data As String
            data = m_lastSelectItem.SubItems(1).Text
            Try
                Dim shurui As ClassMainData.fileShurui
                ' Mail items open as a mailto: link so the shell starts the mail program, memo
                ' items show their picture instead of launching, and other kinds pass the stored
                ' path or URL straight to Process.Start.
                shurui = g_mainobject.getShurui(data)
                Dim target As String = data
                If shurui = ClassMainData.fileShurui.mail Then
                    target = "mailto:" & data
                End If
                If shurui = ClassMainData.fileShurui.memo Then
                    m_bigPic(data)
                Else
                    ' If Process.Start throws, the access-date update below is skipped and only
                    ' the message is shown.
                    System.Diagnostics.Process.Start(target)
                End If
                'lastAccessDate更新
                g_mainobject.setLastAcessdate(data)

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
            End Try
            ' This is restored after the Try, so a failed launch does not leave the wait cursor
            ' showing.
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ListViewView_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop, ListViewView.DragDrop
        Dim target As String = ""
        Try
            '種類を自動判別してキーワードに追加
            If e.Data.GetDataPresent(GetType(String)) Then
                target = CStr(e.Data.GetData(GetType(String)))
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Dim targetFiles() As String
                targetFiles = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
                target = targetFiles(0)
            End If
            Dim title As String = ""
            ' The title is the last path segment without its extension, e.g. C:\docs\report.pdf
            ' gives report, and it is taken before m_getTarget sees the target.
            title = Path.GetFileNameWithoutExtension(target)
            target = m_getTarget(target)
            '新規登録
            m_entry(target, title)
            m_joukenSet()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try

    End Sub

    Private Sub ListViewView_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter, ListViewView.DragEnter
        ' Only text and file drops show the link cursor; anything else is refused, so DragDrop
        ' receives one of these two formats.
        If e.Data.GetDataPresent(GetType(String)) Or e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Link
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ListViewView_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewView.MouseDown
        '右クリック
        m_lastSelectItem = ListViewView.GetItemAt(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            '種類に応じて可不可
            Dim path As String = ""
            Dim shurui As ClassMainData.fileShurui = ClassMainData.fileShurui.none
            Dim openable, pathable, copyable, removable, masterable, hasPict, removeListScaneable As Boolean

            ' Every action starts enabled. Empty space turns off all item actions, and the kind
            ' then narrows them: memo items cannot be opened, located or copied, and mail items
            ' cannot be located.
            openable = True
            pathable = True
            copyable = True
            removable = True
            masterable = True
            hasPict = False
            removeListScaneable = True

            If m_lastSelectItem Is Nothing Then
                openable = False
                pathable = False
                copyable = False
                removable = False
                masterable = False
                hasPict = False
            Else
                path = m_lastSelectItem.SubItems(1).Text
                shurui = g_mainobject.getShurui(path)
                Select Case shurui
                    Case ClassMainData.fileShurui.file
                        openable = True
                        pathable = True
                        copyable = True
                    Case ClassMainData.fileShurui.folder
                        openable = True
                        pathable = True
                        copyable = True
                    Case ClassMainData.fileShurui.mail
                        openable = True
                        pathable = False
                        copyable = True
                    Case ClassMainData.fileShurui.memo
                        openable = False
                        pathable = False
                        copyable = False
                        hasPict = True
                    Case ClassMainData.fileShurui.url
                        openable = True
                        pathable = True
                        copyable = True
                End Select

                Dim pict As String
                ' hasPict is finally set from whether the item has a picture name, whatever its
                ' kind, so the memo kind's True above is replaced here.
                pict = g_mainobject.getPict(path)
                If pict = "" Then
                    hasPict = False
                Else
                    hasPict = True
                End If
                ' With several rows selected, only open and delete stay on among the item actions.
                If ListViewView.SelectedItems.Count > 1 Then
                    pathable = False
                    copyable = False
                    openable = True
                    masterable = False
                    hasPict = False
                End If
            End If
            '項目が一つも無いとき
            If ListViewView.Items.Count = 0 Then
                ' Select-all needs at least one row in the list, whether or not a row was hit.
                removeListScaneable = False
            Else
                removeListScaneable = True
            End If

            編集ToolStripMenuItem.Enabled = masterable
            開くOToolStripMenuItem.Enabled = openable
            ToolStripMenuItemGazouFull.Enabled = hasPict
            すべて選択ToolStripMenuItem2.Enabled = removeListScaneable
            保存されている場所を開くPToolStripMenuItem.Enabled = pathable
            コピーCToolStripMenuItem.Enabled = copyable
            削除DToolStripMenuItem.Enabled = removable

        End If

    End Sub

    ''' <summary>
    ''' Shows the item's picture, kept relative to the pict folder, in a dialog if the file exists.
    ''' </summary>
    Private Sub m_bigPic(ByVal _path As String)
        Dim picname As String
        picname = g_mainobject.getPict(_path)
        If picname <> "" Then
            picname = My.Application.Info.DirectoryPath & "\pict\" & picname
            If My.Computer.FileSystem.FileExists(picname) Then
                Dim bigpic As New FormBigPic
                With bigpic
                    .f_path = picname
                    .ShowDialog()
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' The list's menu shows the right-clicked item's picture, the detail picture the shown item's.
    ''' </summary>
    Private Sub ToolStripMenuItemGazouFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemGazouFull.Click, PictureBoxImage.Click
        Dim path As String = TextBoxPath.Text
        If sender Is ToolStripMenuItemGazouFull Then
            If m_lastSelectItem Is Nothing Then
                Exit Sub
            End If
            path = m_lastSelectItem.SubItems(1).Text
        End If
        m_bigPic(path)
    End Sub

    ''' <summary>
    ''' A single selection, by mouse or keyboard, shows its details as a click does.
    ''' </summary>
    Private Sub ListViewView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewView.SelectedIndexChanged
        ' With none or several rows selected, the details panel keeps the item it last showed.
        If ListViewView.SelectedItems.Count = 1 Then
            m_lastSelectItem = ListViewView.SelectedItems(0)
            m_infoSet(m_lastSelectItem.SubItems(1).Text)
        End If
    End Sub

    Private Sub TextBoxTitle_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTitle.Leave, TextBoxComent.Leave
        ' Leaving either box commits the title, the comment and both dates at once through
        ' m_dataUpdate.
        m_dataUpdate()
    End Sub

    Private Sub ファイルFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイルFToolStripMenuItem.Click, ToolStripButtonFileEntry.Click
        Dim ofd As New OpenFileDialog
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' File and folder entries pass an empty title, unlike drag-and-drop, which supplies
            ' the file name.
            m_entry(ofd.FileName, "")
        End If
    End Sub

    Private Sub フォルダDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダDToolStripMenuItem.Click, ToolStripButtonFolderEntry.Click
        Dim fbd As New FolderBrowserDialog
        If fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_entry(fbd.SelectedPath, "")
        End If
    End Sub

    ''' <summary>
    ''' FormEntry tells a URL, a mail address and other text apart.
    ''' </summary>
    Private Sub URLUToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles URLUToolStripMenuItem.Click, ToolStripButtonURLEntry.Click
        Dim dialog As New DialogUrl
        ' An item is registered only when the dialog returns OK and the box is not empty.
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK And dialog.TextBoxURL.Text <> "" Then
            m_entry(dialog.TextBoxURL.Text, "")
        End If
    End Sub

    ''' <summary>
    ''' The name given becomes the item's title; FormEntry numbers its path アイテムN.
    ''' </summary>
    Private Sub ToolStripMenuItemMono_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemMono.Click, ToolStripButtonmonoEntry.Click
        Dim name As String = InputBox("物品の名前を入力してください。", "物品の登録")
        ' InputBox returns an empty string on Cancel, so Cancel and a blank name both register
        ' nothing.
        If name <> "" Then
            m_entry(name, "")
        End If
    End Sub

    Private Sub m_entry(ByVal _path As String, ByVal _title As String)
        Dim formnew As New FormEntry
        With formnew
            ._title = _title
            ._path = _path
            ' The dialog is modal, so Dispose and the m_filter refresh run only after it closes,
            ' and the refresh runs whether or not anything was registered.
            .ShowDialog()
            .Dispose()
        End With
        m_filter()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The window position is stored for Form1_Load to restore, and both data stores are
        ' written back on every close.
        My.Settings.formTop = Me.Top
        My.Settings.formLeft = Me.Left
        'セーブ
        g_mainobject.m_xmlSave("")
        g_tagObject.m_xmlSave("")
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Upgrade copies settings kept for a previous application version; clearing isUpgrade
        ' makes this run only while the flag is still set.
        If My.Settings.isUpgrade = True Then
            My.Settings.Upgrade()
            My.Settings.isUpgrade = False
        End If
        Me.Left = My.Settings.formLeft
        Me.Top = My.Settings.formTop
        ' The window is shown disabled with a loading caption, and DoEvents lets it paint before
        ' the data files are read.
        Visible = True
        Enabled = False
        Text = "タグランチャー　loading・・"
        My.Application.DoEvents()
        'セーブフォルダ取得
        Dim saveFolder As String = ""
        saveFolder = My.Application.Info.DirectoryPath
        g_saveFolder = saveFolder

        'セーブフォルダ有無確認、作成

        Try
            ' Each failure below shows a message, disposes the form and stops loading, so nothing
            ' after it runs.
            If My.Computer.FileSystem.DirectoryExists(saveFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(saveFolder)
            End If
        Catch ex As Exception
            MsgBox("致命的なエラーが発生しました。アプリケーションを終了します。" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "エラー")
            Dispose()
            Exit Sub
        End Try
        'クラスデータロード
        Try
            g_mainobject = New ClassMainData(saveFolder)
        Catch ex As Exception
            MsgBox("致命的なエラーが発生しました。アプリケーションを終了します。" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "エラー")
            Dispose()
            Exit Sub
        End Try
        Try
            g_tagObject = New ClassKeyword(saveFolder)
        Catch ex As Exception
            MsgBox("致命的なエラーが発生しました。アプリケーションを終了します。" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "エラー")
            Dispose()
            Exit Sub
        End Try
        ' The number store is loaded after the two data objects; m_treeKeywordUpdate further down
        ' reads g_tagObject, so that object must exist first.
        g_no = New ClassNo
        g_no.itemNoLoad()
        g_no.tagNoLoad()

        m_topmost()
        m_hyoujiMode()
        Timer1.Start()
        Enabled = True
        Text = "タグランチャー"
        m_listviewIni()
        m_treeKeywordUpdate()
    End Sub

    ''' <summary>
    ''' The three mode items set display modes 0, 1 and 2 in their menu order.
    ''' </summary>
    Private Sub ツールバーフルTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ツールバーフルTToolStripMenuItem.Click, ツールバーコンパクトToolStripMenuItem.Click, リストビューフルFToolStripMenuItem.Click
        Dim modes() As ToolStripItem = {ツールバーフルTToolStripMenuItem, ツールバーコンパクトToolStripMenuItem, リストビューフルFToolStripMenuItem}
        My.Settings.hyoujiMode = Array.IndexOf(modes, sender)
        m_hyoujiMode()
    End Sub

    Private Sub ToolStripMenuItemTopmost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemTopmost.Click
        My.Settings.isTop = Not My.Settings.isTop
        m_topmost()
    End Sub

    Private Sub m_hyoujiMode()
        'モードによる動作変更

        ツールバーフルTToolStripMenuItem.Checked = False
        ツールバーコンパクトToolStripMenuItem.Checked = False

        リストビューフルFToolStripMenuItem.Checked = False

        ' All three check marks were cleared above and each mode sets its own; listCompact sets
        ' none.
        Select Case My.Settings.hyoujiMode
            Case hyoujiMode.listCompact
                'タイルシャドウ
                WindowState = FormWindowState.Normal
                FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
                ShowInTaskbar = False
                ControlBox = False
                ' MaximumSize is reset to no limit before Height is set, because the toolbar modes
                ' cap the height at the toolbar size, and 200 would otherwise be clamped to that
                ' cap.
                MaximumSize = New Size(0, 0)
                Height = 200

                ToolStripDropDownButtonList.Visible = False
                PanelBase.Visible = True
                ToolStrip1.Dock = DockStyle.Top

                ToolStripTextBoxSearch.Visible = False
                ToolStripDropDownButtonJouken2.Visible = False
                ToolStripSeparator4.Visible = False

                Width = 200
                ListViewView.View = View.LargeIcon

            Case hyoujiMode.listFull
                'not使用　フルシャドウ
                WindowState = FormWindowState.Normal
                FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                ShowInTaskbar = True
                ControlBox = True
                MaximumSize = New Size(0, 0)
                Height = 200
                ' The form is maximized, and in this mode TopMost is forced off and its menu item
                ' is disabled.
                WindowState = FormWindowState.Maximized
                リストビューフルFToolStripMenuItem.Checked = True
                ToolStripDropDownButtonList.Visible = False
                PanelBase.Visible = True
                ToolStrip1.Dock = DockStyle.Top

                ToolStripTextBoxSearch.Visible = True
                ToolStripDropDownButtonJouken2.Visible = True
                ToolStripSeparator4.Visible = True
                Width = 500
                ListViewView.View = View.LargeIcon
                TopMost = False
                ToolStripMenuItemTopmost.Enabled = False

            Case hyoujiMode.toolCompact
                'タイルｃ　タグランチャー
                WindowState = FormWindowState.Normal
                FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
                ShowInTaskbar = False
                ControlBox = False

                ' The height is the non-client height plus 25, which leaves a 25-pixel client area
                ' for the toolbar; e.g. a 300-high window with a 261-high client area gives 39 +
                ' 25 = 64.
                Dim listheigh As Integer = Bounds.Height - ClientSize.Height + 25
                Height = listheigh


                ToolStrip1.Dock = DockStyle.Fill

                '最大最小調節
                MaximumSize = New Size(1000, listheigh)
                ' Setting the minimum and maximum heights equal fixes the height, while the width
                ' may range from 100 to 1000.
                MinimumSize = New Size(100, listheigh)
                ツールバーコンパクトToolStripMenuItem.Checked = True
                ToolStripDropDownButtonList.Visible = True
                PanelBase.Visible = False

                ToolStripTextBoxSearch.Visible = False
                ToolStripDropDownButtonJouken2.Visible = False
                ToolStripSeparator4.Visible = False
                Width = 200

                ToolStripMenuItemTopmost.Enabled = True
                ' TopMost follows the saved setting only in the two toolbar modes.
                TopMost = My.Settings.isTop

            Case hyoujiMode.toolFull
                'フルシャドウ
                WindowState = FormWindowState.Normal
                FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                ShowInTaskbar = True
                ControlBox = True

                Dim listheigh As Integer = Bounds.Height - ClientSize.Height + 25
                Height = listheigh


                ToolStrip1.Dock = DockStyle.Fill

                '最大最小調節
                MaximumSize = New Size(1000, listheigh)
                MinimumSize = New Size(100, listheigh)

                ツールバーフルTToolStripMenuItem.Checked = True
                ToolStripDropDownButtonList.Visible = True
                PanelBase.Visible = False

                ToolStripTextBoxSearch.Visible = True
                ToolStripDropDownButtonJouken2.Visible = True
                ToolStripSeparator4.Visible = True
                Width = 500
                ToolStripMenuItemTopmost.Enabled = True
                TopMost = My.Settings.isTop
        End Select
        ' This runs after every mode change and at load; the list image collection is emptied
        ' before m_joukenSet and m_joukenReset run.
        ImageListList.Images.Clear()
        m_joukenSet()
        m_joukenReset()
    End Sub

End Class
