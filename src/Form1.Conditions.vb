' Builds the toolbar's view menus and two condition drop-downs from the tag tree in g_tagObject,
' and turns the chosen conditions into the rows shown in ListViewView. Each condition item carries
' its selector in Tag: a tag id, or 0, -1 or -2 for the (なし), (履歴) and (全件) entries. The click
' handlers copy that value into m_jouken1 or m_jouken2. m_filter then reads both fields and the
' search box text, and routes to m_listAll, m_rireki or g_mainobject.filteredList, each of which
' ends in m_listUpdate.
Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------
    '初期処理
    '------------------------------------------------------------------

    Private Sub m_listviewIni()

        ' A saved value outside 0 to 3 leaves the caption as it was; the thumbnail Select below
        ' behaves the same way for values other than 0 and 1.
        Select Case My.Settings.group
            Case 0
                ToolStripDropDownButtonGroup.Text = "グループ表示（なし）"
            Case 1
                ToolStripDropDownButtonGroup.Text = "グループ表示（登録日ごと）"
            Case 2
                ToolStripDropDownButtonGroup.Text = "グループ表示（購買日ごと）"
            Case 3
                ToolStripDropDownButtonGroup.Text = "グループ表示（アクセス日ごと）"
        End Select


        Select Case My.Settings.thumbnail
            Case 0
                ToolStripDropDownButtonThumbnail.Text = "アイコン表示"
            Case 1
                ToolStripDropDownButtonThumbnail.Text = "画像表示"
        End Select

        ' Re-runs the current filter so the list is rebuilt under the new settings; the menu
        ' handler below relies on this by ending with m_listviewIni.
        m_filter()


    End Sub
    ''' <summary>
    ''' Group items set groups 0 to 3, thumbnail items 0 and 1, in their menu order.
    ''' </summary>
    Private Sub なしToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles なしToolStripMenuItem.Click, 登録日ごとToolStripMenuItem.Click, 購買日ごとToolStripMenuItem.Click, アクセス日ごとToolStripMenuItem.Click, アイコン表示ToolStripMenuItem.Click, サムネイル表示ToolStripMenuItem.Click
        ' The array order must match the setting values read by m_listviewIni. For example,
        ' clicking 購買日ごと gives index 2, which m_listviewIni shows as グループ表示（購買日ごと）.
        Dim groups() As ToolStripItem = {なしToolStripMenuItem, 登録日ごとToolStripMenuItem, 購買日ごとToolStripMenuItem, アクセス日ごとToolStripMenuItem}
        Dim thumbnails() As ToolStripItem = {アイコン表示ToolStripMenuItem, サムネイル表示ToolStripMenuItem}
        If Array.IndexOf(groups, sender) > -1 Then
            My.Settings.group = Array.IndexOf(groups, sender)
        Else
            ' Only these six items are wired to this handler, so any sender not found in groups is
            ' one of the two thumbnail items.
            My.Settings.thumbnail = Array.IndexOf(thumbnails, sender)
        End If
        m_listviewIni()
    End Sub

    Private Sub m_listAll()
        ' Only entries whose flag is True are copied; the indexer assignment overwrites rather
        ' than throws if a key repeats.
        Dim _dic As New Dictionary(Of String, ClassMainData.mainData)
        For Each kvp As KeyValuePair(Of String, ClassMainData.mainData) In g_mainobject.getAllList()
            If kvp.Value.flag = True Then
                _dic.Item(kvp.Key) = kvp.Value
            End If
        Next

        ' All flagged entries are listed, whatever m_jouken2 or the search text hold.
        m_listUpdate(_dic)

    End Sub
    Private Sub m_joukenSet()
        Dim _errmsg As String = ""
        Dim _none As ToolStripMenuItem
        Dim _direct As ToolStripMenuItem
        Dim _rireki As ToolStripMenuItem
        Dim _all As ToolStripMenuItem
        Try
            ' Clearing first means a later call to m_joukenSet rebuilds the menu instead of
            ' appending to it.
            ToolStripDropDownButtonJouken1.DropDownItems.Clear()
            _none = New ToolStripMenuItem
            With _none
                .Text = "(なし)"
                ' Tag 0 means no condition; when both conditions are 0 and the search box is
                ' empty, m_filter empties the list.
                .Tag = 0
                AddHandler .Click, AddressOf m_menuitemClick
            End With
            ToolStripDropDownButtonJouken1.DropDownItems.Add(_none)

            _direct = New ToolStripMenuItem
            With _direct
                .Text = "(履歴)"
                ' Tag -1 marks the history entry; m_rirekiClick sets m_jouken1 to -1 itself and
                ' does not read this Tag.
                .Tag = -1
                AddHandler .Click, AddressOf m_rirekiClick
            End With
            ToolStripDropDownButtonJouken1.DropDownItems.Add(_direct)
        Catch ex As Exception
            ' Errors are collected and shown together in one message box at the end, so a failure
            ' in one part doesn't stop the rest of the menu from being built.
            _errmsg += ex.Message + vbNewLine
        End Try

        For Each kvp As KeyValuePair(Of Integer, ClassKeyword.tagdata) In g_tagObject.list
            Try
                With ToolStripDropDownButtonJouken1
                    ' Only root tags (parentNo 0) are added here; m_joukenSub then attaches their
                    ' descendants by matching parentNo against the parent item's Tag.
                    If kvp.Value.parentNo = 0 Then
                        Dim _menu As ToolStripMenuItem
                        _menu = m_dropItemAdd(kvp.Value)
                        .DropDownItems.Add(_menu)

                        '該当タグがフォルダだった場合、その配下にあるタグ/キーワードもすべて登録
                        m_joukenSub(_menu)

                    End If
                End With
            Catch ex As Exception
                _errmsg += ex.Message + vbNewLine
            End Try
        Next

        _all = New ToolStripMenuItem
        With _all
            .Text = "(全件)"
            ' m_filter routes -2 to m_listAll.
            .Tag = -2
            AddHandler .Click, AddressOf m_allClick
        End With
        ToolStripDropDownButtonJouken1.DropDownItems.Add(_all)

        ' In listCompact mode the second drop-down is not rebuilt at all.
        If My.Settings.hyoujiMode = hyoujiMode.listCompact Then
        Else
            Try
                ToolStripDropDownButtonJouken2.DropDownItems.Clear()
                _none = New ToolStripMenuItem
                With _none
                    .Text = "(なし)"
                    .Tag = 0
                    ' Items here use m_menuitem2Click, which sets m_jouken2; the (履歴) and (全件)
                    ' entries share their handlers with the first drop-down, and those handlers
                    ' reset condition 2.
                    AddHandler .Click, AddressOf m_menuitem2Click
                End With
                ToolStripDropDownButtonJouken2.DropDownItems.Add(_none)

                _rireki = New ToolStripMenuItem
                With _rireki
                    .Text = "(履歴)"
                    .Tag = -1
                    AddHandler .Click, AddressOf m_rirekiClick
                End With
                ToolStripDropDownButtonJouken2.DropDownItems.Add(_rireki)
            Catch ex As Exception
                _errmsg += ex.Message + vbNewLine
            End Try

            For Each kvp As KeyValuePair(Of Integer, ClassKeyword.tagdata) In g_tagObject.list
                Try
                    With ToolStripDropDownButtonJouken2
                        If kvp.Value.parentNo = 0 Then
                            Dim _menu As ToolStripMenuItem
                            ' m_dropItemAdd2 differs from m_dropItemAdd only in its click handler
                            ' and in not wiring MouseHover, so keyword items here get no
                            ' hover-filled submenu.
                            _menu = m_dropItemAdd2(kvp.Value)
                            .DropDownItems.Add(_menu)

                            '該当タグがフォルダだった場合、その配下にあるタグ/キーワードもすべて登録
                            m_joukenSub2(_menu)

                        End If
                    End With
                Catch ex As Exception
                    _errmsg += ex.Message + vbNewLine
                End Try
            Next

            _all = New ToolStripMenuItem
            With _all
                .Text = "(全件)"
                .Tag = -2
                AddHandler .Click, AddressOf m_allClick
            End With
            ToolStripDropDownButtonJouken2.DropDownItems.Add(_all)
        End If

        If _errmsg <> "" Then
            MsgBox(_errmsg, vbExclamation, "エラー")
        End If

    End Sub

    ''' <summary>
    ''' Recursive tree walk: adds under _parentitem every tag whose parentNo equals the parent's
    ''' Tag, then descends into each added item. Each call rescans the whole list. Example: for
    ''' folder 5 with keyword 8 (parentNo 5), the call for 5 adds 8 and then calls itself for 8,
    ''' which finds no children.
    ''' </summary>
    Private Sub m_joukenSub(ByVal _parentitem As ToolStripMenuItem)
        Dim _errmsg As String
        Dim _item As ToolStripMenuItem

        Try

            _errmsg = ""
            For Each kvp As KeyValuePair(Of Integer, ClassKeyword.tagdata) In g_tagObject.list
                Try
                    With _parentitem

                        ' Tag is an Object holding the id set by m_dropItemAdd, so this comparison
                        ' is late-bound against the Integer parentNo.
                        If kvp.Value.parentNo = _parentitem.Tag Then
                            _item = m_dropItemAdd(kvp.Value)
                            .DropDownItems.Add(_item)

                            m_joukenSub(_item)

                        End If

                    End With
                Catch ex As Exception
                    _errmsg += ex.Message + vbNewLine
                End Try
            Next
            If _errmsg <> "" Then
                MsgBox(_errmsg, vbExclamation, "エラー")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "エラー")
        End Try
    End Sub
    ''' <summary>
    ''' Same tree walk as m_joukenSub, but it builds second-drop-down items through m_dropItemAdd2.
    ''' </summary>
    Private Sub m_joukenSub2(ByVal _parentitem As ToolStripMenuItem)
        Dim _errmsg As String
        Dim _item As ToolStripMenuItem

        Try

            _errmsg = ""
            For Each kvp As KeyValuePair(Of Integer, ClassKeyword.tagdata) In g_tagObject.list
                Try
                    With _parentitem

                        If kvp.Value.parentNo = _parentitem.Tag Then
                            _item = m_dropItemAdd2(kvp.Value)
                            .DropDownItems.Add(_item)

                            m_joukenSub2(_item)

                        End If

                    End With
                Catch ex As Exception
                End Try
            Next
            If _errmsg <> "" Then
                MsgBox(_errmsg, vbExclamation, "エラー")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Only re-runs m_filter; m_jouken1, m_jouken2 and the search text keep their values.
    ''' </summary>
    Private Sub m_joukenReset()
        m_filter()
    End Sub

    '------------------------------------------------------------------
    '個別ファンクション
    '------------------------------------------------------------------


    Private Function m_dropItemAdd(ByVal _item As ClassKeyword.tagdata) As ToolStripMenuItem
        Dim _menu As New ToolStripMenuItem

        Try
            With _menu
                ' Folder tags get the folder icon; every other kind gets the plain tag icon.
                If _item.shurui = ClassKeyword.shurui.folder Then
                    .Image = My.Resources.tagfolder.ToBitmap
                Else
                    .Image = My.Resources.tag.ToBitmap
                End If
                .Text = _item.name
                ' m_menuitemClick copies this id into m_jouken1, and m_joukenSub matches it
                ' against parentNo.
                .Tag = _item.id
                AddHandler .Click, AddressOf m_menuitemClick
                ' Hovering triggers m_menuAdd, which fills a keyword's submenu with its matching
                ' entries.
                AddHandler .MouseHover, AddressOf m_menuAdd
            End With
            Return _menu
        Catch ex As Exception

            ' On any failure the caller receives Nothing instead of an item.
            _menu = Nothing
            Return _menu
        End Try
    End Function

    Private Function m_dropItemAdd2(ByVal _item As ClassKeyword.tagdata) As ToolStripMenuItem
        Dim _menu As New ToolStripMenuItem

        Try
            With _menu
                If _item.shurui = ClassKeyword.shurui.folder Then
                    .Image = My.Resources.tagfolder.ToBitmap
                Else
                    .Image = My.Resources.tag.ToBitmap
                End If
                .Text = _item.name
                .Tag = _item.id
                AddHandler .Click, AddressOf m_menuitem2Click
            End With
            Return _menu
        Catch ex As Exception

            _menu = Nothing
            Return _menu
        End Try
    End Function

    Private Sub m_menuitemClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            g_cancelFlag = True
            Dim _item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            ToolStripDropDownButtonJouken1.Text = _item.Text
            ToolStripDropDownButtonJouken1.Image = _item.Image
            ' The Object Tag is converted to the condition value: a tag id, or 0 for no condition.
            m_jouken1 = CInt(_item.Tag)
            ToolStripDropDownButtonJouken1.HideDropDown()
            m_filter()

            If My.Settings.hyoujiMode = hyoujiMode.listCompact Or My.Settings.hyoujiMode = hyoujiMode.toolCompact Then
                Dim _len As Integer = _item.Text.Length
                ' In the compact modes, the form width follows the caption length. For example,
                ' "(なし)" has 4 characters, giving 180 + 4 * 10 = 220 pixels.
                Me.Width = 180 + _len * 10
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "エラー")
        End Try
    End Sub

    Private Sub m_menuitem2Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            g_cancelFlag = True
            Dim _item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            ToolStripDropDownButtonJouken2.Text = _item.Text
            ToolStripDropDownButtonJouken2.Image = _item.Image
            ' Only the second condition changes; m_jouken1 keeps its value, and m_filter applies
            ' both.
            m_jouken2 = CInt(_item.Tag)
            ToolStripDropDownButtonJouken2.HideDropDown()
            m_filter()

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "エラー")
        End Try
    End Sub


    Private Sub m_menuAdd(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim _item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim _tagno As Integer = CInt(_item.Tag)

        ' Only keyword tags whose submenu is still empty are filled, so repeated hovers add no
        ' duplicates. Folder items keep the children added by m_joukenSub.
        If g_tagObject.getShurui(_tagno) = ClassKeyword.shurui.keyword And _item.DropDownItems.Count = 0 Then
            ' The keyword becomes the only condition: no second condition and an empty search
            ' string.
            m_listUpdateTag(_item, g_mainobject.filteredList(_tagno, 0, ""))
        End If

    End Sub

    Private Sub m_filter()
        Try
            g_cancelFlag = True

            ' With no conditions and no search text, the list, its sorter and the list drop-down
            ' are cleared, and the title shows zero items instead of everything.
            If m_jouken1 = 0 And m_jouken2 = 0 And ToolStripTextBoxSearch.Text = "" Then
                ToolStripDropDownButtonList.DropDownItems.Clear()
                ListViewView.ListViewItemSorter = Nothing
                ListViewView.Items.Clear()
                Me.Text = "タグランチャー　０件"
                Exit Sub
            End If

            ' -2 lists all flagged entries and -1 the history. Any other value, including 0 when
            ' condition 2 or the search text is set, goes to filteredList with all three inputs.
            Select Case m_jouken1
                Case -2
                    m_listAll()
                Case -1
                    m_rireki()
                Case Else
                    m_listUpdate(g_mainobject.filteredList(m_jouken1, m_jouken2, ToolStripTextBoxSearch.Text))
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "エラー")
        End Try
    End Sub

    Private Sub m_rirekiClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim _item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ToolStripDropDownButtonJouken1.Text = _item.Text
            ToolStripDropDownButtonJouken1.Image = _item.Image
            ' Choosing history resets condition 2 and the search box, because m_rireki reads
            ' neither. This is done even when the click came from the second drop-down.
            ToolStripDropDownButtonJouken2.Text = "(なし)"
            ToolStripDropDownButtonJouken2.Image = Nothing
            ToolStripTextBoxSearch.Text = ""
            m_jouken1 = -1
            m_jouken2 = 0

            m_rireki()

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "エラー")
        End Try
    End Sub

    Private Sub m_allClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim _item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ToolStripDropDownButtonJouken1.Text = _item.Text
        ToolStripDropDownButtonJouken1.Image = _item.Image
        ToolStripDropDownButtonJouken2.Text = "(なし)"
        ToolStripDropDownButtonJouken2.Image = Nothing
        ToolStripTextBoxSearch.Text = ""
        ' Same reset as m_rirekiClick, but with -2, so a later m_filter call lists all flagged
        ' entries again.
        m_jouken1 = -2
        m_jouken2 = 0

        m_listAll()

    End Sub
    Private Sub m_rireki()
        Try
            Dim _dic As New Dictionary(Of String, ClassMainData.mainData)
            Dim _count As Integer = 0

            ' Entries are taken in the order sortDate returns, and only flagged ones are counted.
            For Each kvp As KeyValuePair(Of String, ClassMainData.mainData) In g_mainobject.sortDate()
                If kvp.Value.flag = True Then
                    _dic.Item(kvp.Key) = kvp.Value
                    _count += 1
                End If
                ' The check comes after the increment, so the loop stops once a 26th flagged entry
                ' has been added; at most 26 entries are listed.
                If _count > 25 Then
                    Exit For
                End If
            Next

            m_listUpdate(_dic)
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the (更新) item. OwnerItem is the keyword menu that m_listUpdateTag placed it in, and
    ''' that menu shares this item's Tag.
    ''' </summary>
    Private Sub m_update(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim _item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim _tagno As Integer = CInt(_item.Tag)
        Dim _submenu As ToolStripMenuItem = DirectCast(_item.OwnerItem, ToolStripMenuItem)
        ' Clearing also removes the (更新) item; m_listUpdateTag adds a new one at the top of the
        ' refilled submenu.
        _submenu.DropDownItems.Clear()

        If g_tagObject.getShurui(_tagno) = ClassKeyword.shurui.keyword And _submenu.DropDownItems.Count = 0 Then
            m_listUpdateTag(_submenu, g_mainobject.filteredList(_tagno, 0, ""))
        End If

    End Sub

    Private Sub m_listUpdateTag(ByVal _menu As ToolStripMenuItem, ByVal _list As Dictionary(Of String, ClassMainData.mainData))
        Me.Cursor = Cursors.WaitCursor
        Dim _imageNo As String
        Dim _err As String = ""
        Dim _filepage As String
        Dim _menuitem As ToolStripMenuItem
        Dim _menuitemUpdate As New ToolStripMenuItem

        With _menuitemUpdate
            .Image = Nothing
            .Text = "（更新）"
            ' Copies the keyword's id so that m_update can query the same keyword again.
            .Tag = _menu.Tag
            .ToolTipText = "（更新）"
            AddHandler .Click, AddressOf m_update
        End With
        _menu.DropDownItems.Add(_menuitemUpdate)

        For Each kvp As KeyValuePair(Of String, ClassMainData.mainData) In _list
            _filepage = kvp.Key
            ' m_imageEntry returns the key of this entry's image in ImageListList, which is used
            ' just below as the menu icon.
            _imageNo = m_imageEntry(_filepage, kvp.Value.shurui, ImageListList, kvp.Value.pict)

            Try
                _menuitem = New ToolStripMenuItem
                With _menuitem
                    .Image = ImageListList.Images(_imageNo)
                    .Text = kvp.Value.title
                    ' The entry key is kept in Tag and in the tooltip, so that m_listitemClick can
                    ' identify the entry.
                    .Tag = _filepage
                    .ToolTipText = _filepage
                    AddHandler .Click, AddressOf m_listitemClick

                End With
                _menu.DropDownItems.Add(_menuitem)
            Catch ex As Exception
                _err += ex.Message
            End Try
            ' DoEvents lets the form process pending messages between items while a long submenu
            ' is being built.
            Application.DoEvents()
        Next

        Me.Cursor = Cursors.Default


    End Sub


    ''' <summary>
    ''' True disables both condition drop-downs and the search box and shows the stop button; False
    ''' restores them all.
    ''' </summary>
    Private Sub m_kensakuchuu_joutai(ByVal _isSearch As Boolean)
        If _isSearch = True Then
            ToolStripDropDownButtonJouken1.Enabled = False
            ToolStripDropDownButtonJouken2.Enabled = False
            ToolStripTextBoxSearch.Enabled = False
            ToolStripButtonStop.Visible = True
        Else
            ToolStripDropDownButtonJouken1.Enabled = True
            ToolStripDropDownButtonJouken2.Enabled = True
            ToolStripTextBoxSearch.Enabled = True
            ToolStripButtonStop.Visible = False
        End If

    End Sub

End Class
