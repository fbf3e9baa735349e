' Builds and drives the search-result view of the launcher window and the commands that act on one
' result. m_listUpdate fills either the ListView or a tool-strip drop-down, depending on the
' hyoujiMode setting, and asks m_imageEntry for an image-list key for each entry. In tool mode,
' m_addConfig hangs a command submenu under each drop-down entry. Menu items carry the item path
' in Tag, and list items carry it in sub-item 1, so every handler reduces to a path passed to
' m_開く, m_編集, m_copy, m_保存 or m_削除. Those methods look up the fileShurui value through
' g_mainobject. g_cancelFlag is shared with code elsewhere that can stop a fill in progress.
Partial Public Class Form1
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' ライストビューの一覧検索結果表示アップデート
   ''' </summary>
   Private Sub m_listUpdate(ByVal _list As Dictionary(Of String, ClassMainData.mainData))
      ' m_kensakuchuu_joutai(True) here is paired with m_kensakuchuu_joutai(False) at the very
      ' end, bracketing the whole fill. The cancel flag is reset so that a cancel from an earlier
      ' run cannot stop this one.
      m_kensakuchuu_joutai(True)
      g_cancelFlag = False
      ' Taken from the dictionary before any item is added, so the final title reports the number
      ' of results found, not the number that were added without error.
      Dim count As Integer = _list.Count
      Dim Lviewitem As System.Windows.Forms.ListViewItem
      Dim iconKey As String
      ' Tool modes put results into the drop-down button; every other mode uses the ListView. The
      ' same test is repeated in m_imageEntry.
      Dim isToolMode As Boolean = My.Settings.hyoujiMode = hyoujiMode.toolCompact Or My.Settings.hyoujiMode = hyoujiMode.toolFull

      ' Only the target of the current mode is cleared; the other view keeps whatever it last
      ' showed.
      If isToolMode = True Then
         ToolStripDropDownButtonList.DropDownItems.Clear()
      Else
         ListViewView.Items.Clear()
      End If

      Me.Text = "タグランチャー・・・検索中・・・"
      Me.Cursor = Cursors.WaitCursor
      Dim errMsg As String = ""
      Dim imageList As System.Windows.Forms.ImageList = Nothing
      'ilstアイコンの生成
      If isToolMode = False Then
         ' First pass: it collects the distinct date strings for the chosen group setting, and
         ' each date becomes one ListView group. Setting 0 adds none, so no groups are created.
         ListViewView.Groups.Clear()
         Dim sortListStr As New List(Of String)
         For Each keyValue As KeyValuePair(Of String, ClassMainData.mainData) In _list
            Dim dateData As String
            Select Case My.Settings.group
               Case 0
               Case 1 '登録日
                  dateData = keyValue.Value.entryDate.ToString("yyyy年MM月dd日")
                  If sortListStr.Contains(dateData) = False Then sortListStr.Add(dateData)
               Case 2 '購入日
                  dateData = keyValue.Value.buyDate.ToString("yyyy年MM月dd日")
                  If sortListStr.Contains(dateData) = False Then sortListStr.Add(dateData)
               Case 3 '最終アクセス日
                  dateData = keyValue.Value.lastAccessDatetime.ToString("yyyy年MM月dd日")
                  If sortListStr.Contains(dateData) = False Then sortListStr.Add(dateData)
            End Select

         Next

         ' narabi sorts in descending order. Because the format is zero-padded year, month and
         ' day, string order equals date order, so the newest date becomes the first group.
         sortListStr.Sort(AddressOf narabi)
         For Each str As String In sortListStr
            ' The key and the header are both the formatted date, so the second pass can find a
            ' group by formatting the same date the same way.
            ListViewView.Groups.Add(New ListViewGroup(str, str))
         Next

         ' Thumbnail setting 0 reuses ImageListList, emptied on every run. Setting 1 uses
         ' ImageListBig without clearing it, so thumbnails stored under an item path stay cached
         ' across searches until m_編集 clears both lists.
         Select Case My.Settings.thumbnail
            Case 0
               imageList = ImageListList
               imageList.Images.Clear()
            Case 1
               imageList = ImageListBig
         End Select
         ListViewView.LargeImageList = imageList
      Else
         ' Tool mode always draws menu icons from ImageListList and does not clear it here.
         imageList = ImageListList
      End If

      Dim count2 As Integer = 0
      For Each keyValue As KeyValuePair(Of String, ClassMainData.mainData) In _list
         count2 += 1
         Dim path As String = keyValue.Key
         ' Returns the key under which the item's image now sits in imageList; the menu item or
         ' list item then refers to that key.
         iconKey = m_imageEntry(path, keyValue.Value.shurui, imageList, keyValue.Value.pict)
         ' A failure on one item is appended to errMsg and the loop moves on. All collected
         ' messages are shown in a single box after the loop.
         Try

            If isToolMode = True Then
               Dim tool As New ToolStripMenuItem
               With tool
                  .Image = imageList.Images(iconKey)
                  .Text = keyValue.Value.title
                  .Tag = path
                  .ToolTipText = path
                  AddHandler .Click, AddressOf m_listitemClick
               End With
               Me.ToolStripDropDownButtonList.DropDownItems.Add(tool)


               ' m_addConfig copies tool.Tag into each submenu item, so the Tag must already hold
               ' the path at this point.
               m_addConfig(tool, keyValue.Value.shurui)
               ' The drop-down opens on the first result, so later entries appear in it while the
               ' loop keeps adding them.
               If count2 = 1 Then
                  ToolStripDropDownButtonList.ShowDropDown()
               End If

            Else
               Lviewitem = New ListViewItem
               With Lviewitem
                  .Text = keyValue.Value.title
                  .ImageKey = iconKey
                  ' The order of sub-items is relied on elsewhere. Index 1 is the path, read by
                  ' the menu handlers, and index 2 is the fileShurui value, parsed back with CInt
                  ' when several items are opened.
                  .SubItems.Add(path)
                  .SubItems.Add(keyValue.Value.shurui)
                  .SubItems.Add(keyValue.Value.keyword)
                  .SubItems.Add(keyValue.Value.coment)
                  .SubItems.Add(keyValue.Value.index)
                  .SubItems.Add(keyValue.Value.lastAccessDatetime)
               End With

               ' The group key is recomputed with the same format as in the first pass, so the
               ' lookup finds the group that pass created.
               Dim dateData As String = ""
               Select Case My.Settings.group
                  Case 0
                  Case 1 '登録日
                     dateData = keyValue.Value.entryDate.ToString("yyyy年MM月dd日")
                  Case 2 '購入日
                     dateData = keyValue.Value.buyDate.ToString("yyyy年MM月dd日")
                  Case 3 '最終アクセス日
                     dateData = keyValue.Value.lastAccessDatetime.ToString("yyyy年MM月dd日")
               End Select
               Lviewitem.Group = ListViewView.Groups(dateData)
               Me.ListViewView.Items.Add(Lviewitem)
            End If
         Catch ex As Exception
            errMsg &= ex.Message
         End Try

         ' Every tenth item, the loop checks for a cancel and then pumps window messages. With 25
         ' results it pauses after items 10 and 20, and a cancel raised during the pause after
         ' item 10 is seen at item 20.
         If count2 Mod 10 = 0 Then
            If g_cancelFlag = True Then
               ' On cancel, the partial results are discarded rather than left half-filled.
               If isToolMode = True Then
                  ToolStripDropDownButtonList.DropDownItems.Clear()
               Else
                  ListViewView.Items.Clear()
               End If
               Exit For
            End If
            My.Application.DoEvents()
         End If
      Next

      ' The summary and the "open all" entry are added only for a run that completed.
      If g_cancelFlag = False Then
         'すべて開く
         If isToolMode = True Then
            ' The "open all" entry is appended last with an empty Tag, which is how m_allOpen
            ' recognises it and skips it.
            If count > 0 Then
               Dim tool As New ToolStripMenuItem
               With tool
                  .Image = Nothing
                  .Text = "(すべて開く)"
                  .Tag = ""
                  .ToolTipText = "結果を物品以外すべて開きます"
                  AddHandler .Click, AddressOf m_allOpen
               End With
               ToolStripDropDownButtonList.DropDownItems.Add(tool)
            End If
         End If

         ' The title shows the dictionary count captured at the start.
         Me.Text = "タグランチャー" & count & "件"
         If errMsg <> "" Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, "エラー")
         End If
      Else
         Me.Text = "タグランチャー　前回の検索は中断されました"
      End If

      ' The cursor and the search state are restored on both the completed path and the cancelled
      ' path.
      Me.Cursor = Cursors.Default
      m_kensakuchuu_joutai(False)
   End Sub

   ''' <summary>
   ''' Comparison for List.Sort that reverses String.CompareTo, giving descending order. For
   ''' example, x = "b" and y = "a" gives CompareTo &gt; 0, so it returns -1 and "b" sorts first.
   ''' </summary>
   Private Function narabi(ByVal x As String, ByVal y As String) As Integer


      If x.CompareTo(y) = 0 Then
         'xとyが等しい場合
         Return 0
      ElseIf x.CompareTo(y) < 0 Then
         'xがyより小さい場合
         Return 1
      ElseIf x.CompareTo(y) > 0 Then
         'xがyより大きい場合
         Return -1
      End If

   End Function

   ''' <summary>
   ''' Opens every entry in the drop-down result menu after a Yes/No confirmation; answering No ends
   ''' it with nothing opened.
   ''' </summary>
   Private Sub m_allOpen()
      Dim res As MsgBoxResult
      res = MsgBox("結果リストをすべて開きますよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "開く確認")
      If res = MsgBoxResult.No Then
         Exit Sub
      End If

      ' Walks only the top-level entries, each created by m_listUpdate as a ToolStripMenuItem
      ' whose Tag holds the item path.
      For Each item As ToolStripMenuItem In ToolStripDropDownButtonList.DropDownItems
         Dim path As String = item.Tag
         If path <> "" Then
            ' The fileShurui value is read from g_mainobject by path rather than from the menu,
            ' and entries whose value is memo are skipped.
            Dim shurui As ClassMainData.fileShurui = g_mainobject.getShurui(path)
            If shurui <> ClassMainData.fileShurui.memo Then
               Try
                  ' m_開く shows its own error box for a failed start, so the empty Catch here only
                  ' absorbs what escapes it.
                  m_開く(path)
               Catch ex As Exception

               End Try
            End If
         End If
      Next
   End Sub


   ''' <summary>
   ''' Puts the image for one result into _imageList and returns the key to display it with. Icon
   ''' views share fixed keys for the built-in images, such as "blueimg", "hyoujun", "internet",
   ''' "post" and "memo", so each is stored once. Thumbnail views key by item path. When a key is
   ''' already present, the image is not rebuilt.
   ''' </summary>
   Private Function m_imageEntry(ByVal _path As String, ByVal _shurui As ClassMainData.fileShurui, ByVal _imageList As ImageList, ByVal _pictPath As String) As String
      m_imageEntry = ""
      Dim th As Integer = My.Settings.thumbnail
      Dim isToolMode As Boolean = My.Settings.hyoujiMode = hyoujiMode.toolCompact Or My.Settings.hyoujiMode = hyoujiMode.toolFull

      ' This picture is optional; if the file is absent, each thumbnail branch frames an icon
      ' instead.
      Dim 目的画像パス As String
      目的画像パス = My.Application.Info.DirectoryPath & "\pict\" & _pictPath

      Select Case _shurui
         Case ClassMainData.fileShurui.file
            ' The small-icon path is taken when thumbnails are off, in tool mode, or when the
            ' caller passed ImageListList, whatever the setting says.
            If th = 0 Or isToolMode Or _imageList Is ImageListList Then
               Try
                  If _imageList.Images.ContainsKey(_path) = False Then
                     ' The shell-associated icon of the file itself, stored under its path so that
                     ' each file keeps its own icon.
                     _imageList.Images.Add(_path, System.Drawing.Icon.ExtractAssociatedIcon(_path))
                  End If
                  m_imageEntry = _path
               Catch ex As Exception

                  ' Any failure to read the icon, for example a missing file, falls back to the
                  ' shared built-in image under the "blueimg" key.
                  m_imageEntry = "blueimg"
                  If _imageList.Images.ContainsKey(m_imageEntry) = False Then
                     _imageList.Images.Add(m_imageEntry, My.Resources.blueimg)
                  End If
               End Try
            Else
               Dim bm2 As System.Drawing.Image
               Dim bm As System.Drawing.Image
               ' Thumbnail branch: without a picture, the file's icon (or the fallback image) is
               ' framed to 128 by 128 by wakutuki. With a picture, createTh scales it to 128 by
               ' 128 with a gray fill.
               If My.Computer.FileSystem.FileExists(目的画像パス) = False Then
                  Try
                     bm = System.Drawing.Icon.ExtractAssociatedIcon(_path).ToBitmap()
                  Catch ex As Exception
                     bm = My.Resources.blueimg.ToBitmap()
                  End Try
                  bm2 = CreateThumbnailclass.wakutuki(128, 128, bm)
               Else
                  bm = System.Drawing.Bitmap.FromFile(目的画像パス)
                  bm2 = CreateThumbnailclass.createTh(bm, 128, 128, 0, Color.Gray)
                  ' The loaded picture is disposed once bm2 has been made from it; Bitmap.FromFile
                  ' keeps the file open until then.
                  bm.Dispose()
               End If
               If _imageList.Images.ContainsKey(_path) = False Then
                  _imageList.Images.Add(_path, bm2)
               End If
               m_imageEntry = _path
            End If
         Case ClassMainData.fileShurui.folder

            ' Folders have no per-folder icon in list or tool mode; all of them share the built-in
            ' image under "hyoujun".
            If th = 0 Or isToolMode Or _imageList Is ImageListList Then
               m_imageEntry = "hyoujun"
               If _imageList.Images.ContainsKey(m_imageEntry) = False Then
                  _imageList.Images.Add(m_imageEntry, My.Resources.Hyoujun)
               End If
            Else

               Dim bm As System.Drawing.Image
               Dim bm2 As System.Drawing.Image

               If My.Computer.FileSystem.FileExists(目的画像パス) = False Then
                  bm = My.Resources.Hyoujun.ToBitmap
                  bm2 = CreateThumbnailclass.wakutuki(128, 128, bm)
               Else
                  bm = System.Drawing.Bitmap.FromFile(目的画像パス)
                  bm2 = CreateThumbnailclass.createTh(bm, 128, 128, 0, Color.Gray)
                  bm.Dispose()
               End If

               If _imageList.Images.ContainsKey(_path) = False Then
                  _imageList.Images.Add(_path, bm2)
               End If
               m_imageEntry = _path
            End If

         Case ClassMainData.fileShurui.url
            If th = 0 Or isToolMode Or _imageList Is ImageListList Then
               Try
                  ' g_saveIcon returns a path; when that file exists, its icon is used and keyed
                  ' by that path, so URLs that yield the same icon path share one entry.
                  Dim path As String = g_saveIcon(_path)
                  If My.Computer.FileSystem.FileExists(path) = True Then
                     If _imageList.Images.ContainsKey(path) = False Then

                        Dim im As System.Drawing.Image = System.Drawing.Icon.ExtractAssociatedIcon(path).ToBitmap
                        _imageList.Images.Add(path, im)
                     End If
                     m_imageEntry = path
                  Else
                     m_imageEntry = "internet"

                     If _imageList.Images.ContainsKey(m_imageEntry) = False Then
                        _imageList.Images.Add(m_imageEntry, My.Resources.internet)
                     End If
                  End If
               Catch ex As Exception
                  ' A failure anywhere in the icon lookup falls back to the shared "internet"
                  ' image, the same result as a missing icon file.
                  m_imageEntry = "internet"

                  If _imageList.Images.ContainsKey(m_imageEntry) = False Then
                     _imageList.Images.Add(m_imageEntry, My.Resources.internet)
                  End If
               End Try
            Else
               ' In thumbnail mode the key is the item path, since each URL can have its own picture.
               Dim index As String = g_saveIcon(_path)
               Dim bm2 As System.Drawing.Image
               Dim bm As System.Drawing.Image

               If My.Computer.FileSystem.FileExists(目的画像パス) = False Then
                  ' The icon file from g_saveIcon is used only when no picture exists for the URL;
                  ' otherwise the built-in image is used.
                  If My.Computer.FileSystem.FileExists(index) Then
                     bm = System.Drawing.Icon.ExtractAssociatedIcon(index).ToBitmap
                  Else
                     bm = My.Resources.internet.ToBitmap
                  End If
                  bm2 = CreateThumbnailclass.wakutuki(128, 128, bm)
               Else
                  bm = System.Drawing.Bitmap.FromFile(目的画像パス)
                  bm2 = CreateThumbnailclass.createTh(bm, 128, 128, 0, Color.Gray)
                  bm.Dispose()
               End If
               If _imageList.Images.ContainsKey(_path) = False Then
                  _imageList.Images.Add(_path, bm2)
               End If
               m_imageEntry = _path
            End If

         Case ClassMainData.fileShurui.mail
            ' Mail entries share the built-in image under "post" in icon views.
            If th = 0 Or isToolMode Or _imageList Is ImageListList Then
               m_imageEntry = "post"
               If _imageList.Images.ContainsKey(m_imageEntry) = False Then
                  _imageList.Images.Add(m_imageEntry, My.Resources.post)
               End If
            Else
               ' The built-in image is replaced by the loaded picture when one exists; only a
               ' loaded picture is disposed.
               Dim bm As System.Drawing.Image = My.Resources.post
               Dim bm2 As System.Drawing.Image

               If My.Computer.FileSystem.FileExists(目的画像パス) = False Then
                  bm2 = CreateThumbnailclass.wakutuki(128, 128, bm)
               Else
                  bm = System.Drawing.Bitmap.FromFile(目的画像パス)
                  bm2 = CreateThumbnailclass.createTh(bm, 128, 128, 0, Color.Gray)
                  bm.Dispose()
               End If

               If _imageList.Images.ContainsKey(_path) = False Then
                  _imageList.Images.Add(_path, bm2)
               End If
               m_imageEntry = _path
            End If
         Case ClassMainData.fileShurui.memo
            ' Memo entries show the treasure resource but are stored under the key "memo".
            If th = 0 Or isToolMode Or _imageList Is ImageListList Then
               m_imageEntry = "memo"
               If _imageList.Images.ContainsKey(m_imageEntry) = False Then
                  _imageList.Images.Add(m_imageEntry, My.Resources.treasure)
               End If
            Else
               Dim bm2 As System.Drawing.Image
               Dim bm As System.Drawing.Image = My.Resources.treasure
               If My.Computer.FileSystem.FileExists(目的画像パス) = False Then
                  bm2 = CreateThumbnailclass.wakutuki(128, 128, bm)
               Else
                  bm = System.Drawing.Bitmap.FromFile(目的画像パス)
                  bm2 = CreateThumbnailclass.createTh(bm, 128, 128, 0, Color.Gray)
                  bm.Dispose()
               End If

               If _imageList.Images.ContainsKey(_path) = False Then
                  _imageList.Images.Add(_path, bm2)
               End If
               m_imageEntry = _path
            End If
      End Select

   End Function

   ''' <summary>
   ''' Adds the command submenu for one result in tool mode: open, open location, a separator, copy,
   ''' delete and edit. Each command carries the parent's Tag (the path) and routes to the same
   ''' method the context-menu handler uses.
   ''' </summary>
   Private Sub m_addConfig(ByVal _dropitem As ToolStripDropDownItem, ByVal _shurui As ClassMainData.fileShurui)

      Dim separator As New ToolStripSeparator
      Dim openMo As ToolStripMenuItem

      openMo = New ToolStripMenuItem
      With openMo
         .Text = "開く"
         .Tag = _dropitem.Tag
         .ToolTipText = _dropitem.Tag & "を開く"
         ' Opening is disabled for memo entries; m_listitemClick sends a click on the parent entry
         ' of a memo to the editor instead.
         If _shurui = ClassMainData.fileShurui.memo Then
            .Enabled = False
         Else
            .Enabled = True
         End If
         AddHandler .Click, AddressOf m_listitemClick
      End With
      _dropitem.DropDownItems.Add(openMo)

      Dim hozonMo As New ToolStripMenuItem
      With hozonMo
         .Text = "保存場所を開く"
         .Tag = _dropitem.Tag
         .ToolTipText = "保存場所を開く"
         ' Enabled for exactly the fileShurui values that m_保存 can resolve to a location.
         If _shurui = ClassMainData.fileShurui.file Or _shurui = ClassMainData.fileShurui.folder Or _shurui = ClassMainData.fileShurui.url Then
            .Enabled = True
         Else
            .Enabled = False
         End If
         AddHandler .Click, AddressOf m_hozonClick
      End With
      _dropitem.DropDownItems.Add(hozonMo)

      _dropitem.DropDownItems.Add(separator)

      Dim copyMo As New ToolStripMenuItem
      With copyMo
         .Text = "コピー"
         .Image = My.Resources.copy.ToBitmap
         .Tag = _dropitem.Tag
         .ToolTipText = "コピー"
         ' Enabled for exactly the values that m_copy handles; for any other value it would do
         ' nothing.
         If _shurui = ClassMainData.fileShurui.file Or _shurui = ClassMainData.fileShurui.folder Or _shurui = ClassMainData.fileShurui.url Or _shurui = ClassMainData.fileShurui.mail Then
            .Enabled = True
         Else
            .Enabled = False
         End If
         AddHandler .Click, AddressOf m_copyClick
      End With
      _dropitem.DropDownItems.Add(copyMo)

      Dim deleteMo As New ToolStripMenuItem
      With deleteMo
         .Text = "削除"
         .Image = My.Resources.sakujo.ToBitmap
         .Tag = _dropitem.Tag
         .ToolTipText = "削除"
         AddHandler .Click, AddressOf m_sakujoClick
      End With
      _dropitem.DropDownItems.Add(deleteMo)

      Dim editMo As New ToolStripMenuItem
      With editMo
         .Text = "編集"
         .Tag = _dropitem.Tag
         .ToolTipText = "編集"
         AddHandler .Click, AddressOf m_editClick
      End With
      _dropitem.DropDownItems.Add(editMo)

   End Sub


   ''' <summary>
   ''' The submenu handlers cast the sender back to the menu item and read the path from its Tag.
   ''' </summary>
   Private Sub m_hozonClick(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
      Dim path As String = menuItem.Tag
      m_保存(path)
   End Sub

   Private Sub m_copyClick(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
      Dim path As String = menuItem.Tag
      m_copy(path)
   End Sub

   Private Sub m_sakujoClick(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
      Dim path As String = menuItem.Tag
      m_削除(path)
   End Sub

   Private Sub m_editClick(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
      Dim path As String = menuItem.Tag
      m_編集(path)
   End Sub


   ''' <summary>
   ''' Shared by top-level result entries and their open commands. A memo opens in the editor; every
   ''' other value is started by m_開く. Errors raised here are shown in a box.
   ''' </summary>
   Private Sub m_listitemClick(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
         Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
         Dim path As String = menuItem.Tag
         Dim shurui As ClassMainData.fileShurui = g_mainobject.getShurui(path)
         If shurui = ClassMainData.fileShurui.memo Then
            m_編集(path)
         Else
            ' m_開く adds the mailto: prefix itself and records the access date under the path.
            m_開く(path)
         End If

      Catch ex As Exception
         MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
      End Try
   End Sub

   Private Sub 編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集ToolStripMenuItem.Click
      ' Context-menu handlers read the path from sub-item 1 of the last selected list item.
      Dim path As String = m_lastSelectItem.SubItems(1).Text
      m_編集(path)
   End Sub

   ''' <summary>
   ''' Opens FormEntry modally for the path. Only on OK are both image lists cleared, the search
   ''' condition and filter rerun and the keyword tree refreshed, so images cached under a path are
   ''' rebuilt after an edit.
   ''' </summary>
   Private Sub m_編集(ByVal _path As String)
      With New FormEntry
         ._path = _path
         If .ShowDialog = DialogResult.OK Then
            ImageListList.Images.Clear()
            ImageListBig.Images.Clear()
            m_joukenSet()
            m_filter()
            m_treeKeywordUpdate()
            ' The detail panel is reloaded only while it is showing an item.
            If TextBoxPath.Text <> "" Then m_infoSet(TextBoxPath.Text)
         End If
      End With
   End Sub

   Private Sub 開くOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 開くOToolStripMenuItem.Click
      If m_lastSelectItem Is Nothing = True Then
         Exit Sub
      End If
      ' Several selected items are opened after a confirmation, skipping those whose sub-item 2
      ' parses to the memo value. A single selection opens m_lastSelectItem, even for a memo.
      Dim lenght As Integer = ListViewView.SelectedItems.Count
      If lenght > 1 Then
         Dim res As MsgBoxResult
         res = MsgBox("複数のアイテムを開きます。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "複数開く確認")
         If res = MsgBoxResult.Yes Then
            For Each item As ListViewItem In ListViewView.SelectedItems
               If CInt(item.SubItems(2).Text) <> ClassMainData.fileShurui.memo Then
                  m_開く(item.SubItems(1).Text)
               End If
            Next
         End If

      Else
         Dim path As String = m_lastSelectItem.SubItems(1).Text
         m_開く(path)
      End If
   End Sub

   Private Sub m_開く(ByVal _path As String)
      Try
         ' Messages are pumped before the start, so the window repaints first, for example after a
         ' menu closes.
         My.Application.DoEvents()

         Dim shurui As ClassMainData.fileShurui = g_mainobject.getShurui(_path)
         Dim target As String = _path
         If shurui = ClassMainData.fileShurui.mail Then
            target = "mailto:" & _path
         End If
         System.Diagnostics.Process.Start(target)
         ' The access date is recorded only after Process.Start returns; a failed start jumps to
         ' the Catch and leaves it unchanged.
         g_mainobject.setLastAcessdate(_path)
      Catch ex As Exception
         MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
      End Try
   End Sub

   Private Sub コピーCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コピーCToolStripMenuItem.Click
      If m_lastSelectItem Is Nothing = True Then
         Exit Sub
      End If
      ' Nothing happens when no item has been selected yet.
      Dim path As String = m_lastSelectItem.SubItems(1).Text
      m_copy(path)
   End Sub

   Private Sub m_copy(ByVal _path As String)
      Dim shu As ClassMainData.fileShurui = g_mainobject.getShurui(_path)
      Select Case shu
         ' Files and folders go on the clipboard as a file drop list, so pasting in a file window
         ' copies the item itself. URL and mail entries are copied as text. A memo matches no case
         ' and nothing is copied.
         Case ClassMainData.fileShurui.file, ClassMainData.fileShurui.folder
            Try
               Dim files As New System.Collections.Specialized.StringCollection
               files.Add(_path)
               Clipboard.SetFileDropList(files)
            Catch ex As Exception
               MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
            End Try
         Case ClassMainData.fileShurui.url, ClassMainData.fileShurui.mail
            Try
               Clipboard.SetText(_path)
            Catch ex As Exception
               MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
            End Try
      End Select

   End Sub

   Private Sub 保存されている場所を開くPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存されている場所を開くPToolStripMenuItem.Click
      If m_lastSelectItem Is Nothing = True Then
         Exit Sub
      End If
      Dim path As String = m_lastSelectItem.SubItems(1).Text

      m_保存(path)
   End Sub

   ''' <summary>
   ''' Opens the place that holds the item: a file's or folder's containing folder, or a URL's
   ''' site top. Other kinds have no such place.
   ''' </summary>
   Private Sub m_保存(ByVal _path As String)
      Try
         Dim target As String = ""
         Select Case g_mainobject.getShurui(_path)
            Case ClassMainData.fileShurui.file, ClassMainData.fileShurui.folder
               ' For a folder, GetDirectoryName gives its parent, and for "C:\a\b.txt" it gives
               ' "C:\a". The item's own location is opened, not the item.
               target = System.IO.Path.GetDirectoryName(_path)
            Case ClassMainData.fileShurui.url
               target = g_getUrlHome(_path)
         End Select
         ' Values with no location leave the target empty and nothing is started.
         If target <> "" Then
            System.Diagnostics.Process.Start(target)
         End If
      Catch ex As Exception
         MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
      End Try
   End Sub

   Private Sub 削除DToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除DToolStripMenuItem.Click
      If m_lastSelectItem Is Nothing = True Then
         Exit Sub
      End If
      m_削除(m_lastSelectItem.SubItems(1).Text)
   End Sub

   Private Sub m_削除(ByVal _path As String)
      ' The title is read before deleteData, while the entry still exists, so the confirmation can
      ' name it.
      Dim msg As String = "「" & g_mainobject.getObject(_path).title & "」を削除します。よろしいですか？"
      If MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "アイテムの削除") = MsgBoxResult.Yes Then
         g_mainobject.deleteData(_path)
         ' The panel shows no item once its item is gone.
         If _path = TextBoxPath.Text Then
            TextBoxPath.Text = ""
            TextBoxTitle.Text = ""
            TextBoxComent.Text = ""
            ListViewTag.Items.Clear()
            PictureBoxImage.Image = Nothing
         End If
         ' The filter is rerun only after a confirmed delete, so the deleted item drops out of the
         ' current results.
         m_filter()
      End If
   End Sub

   ''' <summary>
   ''' Applies the isTop setting both to the window's TopMost property and to the check mark on its
   ''' menu item, keeping the two in step.
   ''' </summary>
   Private Sub m_topmost()
      TopMost = My.Settings.isTop
      ToolStripMenuItemTopmost.Checked = My.Settings.isTop
   End Sub

End Class

