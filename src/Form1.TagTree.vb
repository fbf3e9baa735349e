' Drives the keyword tag tree and the list of tags assigned to the current item. Mouse-down and
' select events record which node the commands act on, and the context-menu handlers create,
' rename, delete, cut, paste, retype and assign tags. Each tree node's Tag string is a kind
' letter, "f" for folder or "k" for keyword, followed by the tag number, and a parent number of 0
' means the top level. m_lastSelectTag is shared by every tree command, and m_cutTagno carries a
' cut tag to the later paste, with -1 meaning nothing is cut. Tag definitions change through
' g_tagObject and assignments to item paths through g_mainobject, after which m_treeKeywordUpdate,
' m_joukenSet or m_wariateTaglistUpdate redraw what changed.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "共有データ"

    ''' <summary>
    ''' Display modes; toolFull is 0 and the others follow as 1, 2 and 3.
    ''' </summary>
    Public Enum hyoujiMode
        toolFull = 0
        toolCompact
        listFull
        listCompact
    End Enum

#End Region

#Region "Form1"


    Private Sub TreeViewKeyword_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeViewKeyword.MouseDown
        ' Assignment starts disabled on every mouse-down and is enabled again below only when a
        ' right-click lands on a node.
        Me.割当ToolStripMenuItem1.Enabled = False   'タグの割り当て
        'マウスの右クリック時にSelectedNodeを変更する
        Dim info As System.Windows.Forms.TreeViewHitTestInfo

        info = TreeViewKeyword.HitTest(e.Location)
        ' Cleared first, so a click on blank space, the indent or the expand button leaves no tag
        ' chosen, and creation and paste then work at the top level.
        m_lastSelectTag = Nothing
        If info.Location = TreeViewHitTestLocations.Image Or info.Location = TreeViewHitTestLocations.Label Then
            m_lastSelectTag = TreeViewKeyword.GetNodeAt(e.X, e.Y)
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.フォルダの新規作成ToolStripMenuItem.Enabled = True
            Me.キーワードタグの新規作成ToolStripMenuItem.Enabled = True
            'contextmenuの処理

            If m_cutTagno = -1 Then
                ' Nothing has been cut yet, so there is nothing to paste.
                Me.張り付けVToolStripMenuItem.Enabled = False
            Else
                '張り付けできる場所を判定
                Me.張り付けVToolStripMenuItem.Enabled = True
                If m_lastSelectTag IsNot Nothing Then
                    ' Pasting is allowed only under a folder or on blank space; a keyword node
                    ' such as "k7" cannot take children.
                    If m_lastSelectTag.Tag.ToString.Substring(0, 1) <> "f" Then
                        Me.張り付けVToolStripMenuItem.Enabled = False
                    End If
                End If
            End If
            If m_lastSelectTag Is Nothing Then
                Me.名前の変更ToolStripMenuItem.Enabled = False
                Me.削除ToolStripMenuItem.Enabled = False
                Me.切り取りVToolStripMenuItem.Enabled = False
                Me.割当ToolStripMenuItem1.Enabled = False
                Me.種類の変更ToolStripMenuItem.Enabled = False
            Else
                '選択されたマウスのある位置にあるノードを選択する
                TreeViewKeyword.SelectedNode = m_lastSelectTag
                Me.名前の変更ToolStripMenuItem.Enabled = True
                Me.削除ToolStripMenuItem.Enabled = True
                Me.切り取りVToolStripMenuItem.Enabled = True

                ' The digits after the kind letter, so "f12" gives 12.
                Dim lastselecttagno As Integer = CInt(m_lastSelectTag.Tag.ToString.Substring(1))

                Me.割当ToolStripMenuItem1.Enabled = True
                Select Case m_lastSelectTag.Tag.ToString.Substring(0, 1)
                    ' Keywords cannot hold tags, so both create commands are turned off.
                    Case "k"
                        Me.フォルダの新規作成ToolStripMenuItem.Enabled = False
                        Me.キーワードタグの新規作成ToolStripMenuItem.Enabled = False
                    Case "f"


                End Select
                Dim isChild As Boolean = False
                ' isChild is read as "has tags beneath it", the same way the folder delete uses
                ' it, so a tag with children cannot change its kind.
                If g_tagObject.isChild(lastselecttagno) Then
                    isChild = True
                End If

                If isChild = True Then
                    Me.種類の変更ToolStripMenuItem.Enabled = False
                Else
                    Me.種類の変更ToolStripMenuItem.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a keyword under the right-clicked folder, or at the top level when no node or a
    ''' keyword is chosen; for example, a right-click on "f3" gives parentNo 3. The tag is stored
    ''' through setData before its node is added, and the node then opens for label editing so the
    ''' default name can be replaced at once, with TreeViewKeyword_AfterLabelEdit committing the
    ''' name.
    ''' </summary>
    Private Sub キーワードタグの新規作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles キーワードタグの新規作成ToolStripMenuItem.Click
        Try
            Dim lastparent As Integer = 0
            If m_lastSelectTag IsNot Nothing Then
                Dim tagname As String = m_lastSelectTag.Tag
                If tagname.Substring(0, 1) = "f" Then
                    lastparent = CInt(tagname.Substring(1))
                End If

            End If

            Dim newTag As ClassKeyword.tagdata = New ClassKeyword.tagdata
            newTag.id = g_tagObject.newNo
            newTag.name = "新規キーワード"
            newTag.parentNo = lastparent
            newTag.shurui = ClassKeyword.shurui.keyword
            g_tagObject.setData(newTag)

            Dim tn As TreeNode
            ' BeginEdit fails unless LabelEdit is on; AfterLabelEdit turns it off again.
            TreeViewKeyword.LabelEdit = True
            tn = m_tagTreeAdd(newTag, m_lastSelectTag)
            ' Selecting the new node in code leaves m_lastSelectTag on the folder, because
            ' TreeViewKeyword_AfterSelect records only mouse and keyboard selections.
            TreeViewKeyword.SelectedNode = tn
            tn.BeginEdit()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the keyword command, but with the folder kind and its own default name, so a
    ''' folder made on "f3" is nested in folder 3.
    ''' </summary>
    Private Sub フォルダの新規作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダの新規作成ToolStripMenuItem.Click
        Try
            Dim lastparent As Integer = 0
            If m_lastSelectTag IsNot Nothing Then
                Dim tagname As String = m_lastSelectTag.Tag
                If tagname.Substring(0, 1) = "f" Then
                    lastparent = CInt(tagname.Substring(1))
                End If

            End If

            Dim newTag As ClassKeyword.tagdata = New ClassKeyword.tagdata
            newTag.id = g_tagObject.newNo
            newTag.name = "新規フォルダ"
            newTag.parentNo = lastparent
            newTag.shurui = ClassKeyword.shurui.folder
            g_tagObject.setData(newTag)
            TreeViewKeyword.LabelEdit = True
            Dim tn As TreeNode
            tn = m_tagTreeAdd(newTag, m_lastSelectTag)
            TreeViewKeyword.SelectedNode = tn
            tn.BeginEdit()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try

    End Sub

    ''' <summary>
    ''' Removes the tag's assignments through g_mainobject before removing its definition from
    ''' g_tagObject, then rebuilds the tree; both steps wait for a Yes. A folder that still holds
    ''' tags is refused with a message, and any exception, such as no node being chosen, is reported
    ''' with the title "エラー削除".
    ''' </summary>
    Private Sub 削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除ToolStripMenuItem.Click
        ' キーワード、フォルダを削除する。
        ' 子供が居る場合には対応していない。
        Try
            Dim lasttagno As Integer = CInt(m_lastSelectTag.Tag.ToString.Substring(1))
            Dim shuruitmp As String = m_lastSelectTag.Tag.ToString.Substring(0, 1)
            Dim tagmeitmp As String = m_lastSelectTag.Text
            Select Case shuruitmp
                Case "k"
                    Dim msg As String = "「" & tagmeitmp & "」を削除します。いままで割り当てたデータも削除されます。よろしいですか？"
                    If MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "タグの削除") = MsgBoxResult.Yes Then
                        g_mainobject.removeTag(lasttagno)
                        g_tagObject.deleteTag(lasttagno)
                        m_treeKeywordUpdate()
                    End If

                Case "f"
                    If g_tagObject.isChild(lasttagno) Then
                        MsgBox("先にフォルダ内のタグを削除してからでなければ削除できません。", MsgBoxStyle.Information, "タグフォルダの削除")
                    Else
                        Dim msg As String = "「" & tagmeitmp & "」を削除します。いままで割り当てたデータも削除されます。よろしいですか？"
                        If MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "タグの削除") = MsgBoxResult.Yes Then
                            g_mainobject.removeTag(lasttagno)
                            g_tagObject.deleteTag(lasttagno)
                            m_treeKeywordUpdate()
                        End If
                    End If


            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー削除")
        End Try
    End Sub

    Private Sub 名前の変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 名前の変更ToolStripMenuItem.Click
        '１　コンテキストメニューから無条件で名前の変更に入る
        Me.TreeViewKeyword.LabelEdit = True
        ' Editing stays possible only until TreeViewKeyword_AfterLabelEdit turns LabelEdit off
        ' again.
        m_lastSelectTag.BeginEdit()

    End Sub

    ''' <summary>
    ''' Also runs on a tree double-click, so double-clicking a tag assigns it. With more than one
    ''' list item selected, each selected item's path from column 1 gets the tag after a single
    ''' confirmation; for example, 3 items put the count 3 in the message and make three setTag
    ''' calls. With one or no item selected, only the path in TextBoxPath gets the tag. Either way,
    ''' the assigned-tag list is then redrawn for TextBoxPath.
    ''' </summary>
    Private Sub 割当ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 割当ToolStripMenuItem1.Click, TreeViewKeyword.DoubleClick
        Try
            Dim tagNo As Integer = CInt(m_lastSelectTag.Tag.ToString.Substring(1))
            If Me.ListViewView.SelectedItems.Count > 1 Then
                Dim count As Integer = Me.ListViewView.SelectedItems.Count
                Dim msg As String = "「" & m_lastSelectTag.Text & "」タグを" & count & "件のアイテムに割り当てます。よろしいですか？"
                If MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "タグの割り当て") = MsgBoxResult.Yes Then
                    For Each i As ListViewItem In Me.ListViewView.SelectedItems
                        Dim path As String = i.SubItems.Item(1).Text
                        g_mainobject.setTag(path, tagNo)
                    Next
                End If
            Else
                Dim path As String = TextBoxPath.Text
                g_mainobject.setTag(path, tagNo)
            End If
            m_wariateTaglistUpdate(TextBoxPath.Text)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Records the assigned-tag row under the pointer for the delete command, and enables that
    ''' command only over a row.
    ''' </summary>
    Private Sub ListViewTag_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewTag.MouseDown
        m_lastSelectTagItem = ListViewTag.GetItemAt(e.X, e.Y)
        If m_lastSelectTagItem Is Nothing Then
            Me.削除DToolStripMenuItem1.Enabled = False
        Else
            Me.削除DToolStripMenuItem1.Enabled = True
        End If
    End Sub

    Private Sub ListViewTag_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewTag.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Column 1 of the assigned-tag row holds the tag number; only that tag is taken off the item
    ''' in TextBoxPath, and the list is then redrawn.
    ''' </summary>
    Private Sub 削除DToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除DToolStripMenuItem1.Click
        If m_lastSelectTagItem IsNot Nothing Then
            Dim tagno As Integer = CInt(m_lastSelectTagItem.SubItems(1).Text)
            Dim path As String = TextBoxPath.Text
            g_mainobject.removeTag(path, tagno)
            m_wariateTaglistUpdate(path)
        End If

    End Sub

    ''' <summary>
    ''' Switches the chosen tag between keyword and folder, then redraws the conditions, the tree
    ''' and the assigned list. The right-click menu offers this command only for tags with nothing
    ''' beneath them.
    ''' </summary>
    Private Sub 種類の変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 種類の変更ToolStripMenuItem.Click
        If m_lastSelectTag IsNot Nothing Then
            Dim tagno As Integer = CInt(m_lastSelectTag.Tag.subString(1))

            'タグの種類：キーワードタグ、フォルダの切り替えを行う。
            g_tagObject.shuruiChange(tagno)
            m_joukenSet()
            m_treeKeywordUpdate()
            m_wariateTaglistUpdate(TextBoxPath.Text)
        End If

    End Sub

    ''' <summary>
    ''' Selects every item in the main list, which lets one assignment cover them all.
    ''' </summary>
    Private Sub すべて選択ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles すべて選択ToolStripMenuItem2.Click
        For Each i As ListViewItem In Me.ListViewView.Items
            i.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Only the id is kept; nothing moves until paste.
    ''' </summary>
    Private Sub 切り取りVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 切り取りVToolStripMenuItem.Click
        ' Paste does not clear m_cutTagno, so the same tag can be pasted again elsewhere.
        m_cutTagno = CInt(m_lastSelectTag.Tag.ToString.Substring(1))
    End Sub

    ''' <summary>
    ''' The cut tag goes under the right-clicked folder, or to the top level on blank space.
    ''' </summary>
    Private Sub 張り付けVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 張り付けVToolStripMenuItem.Click
        Try
            Dim targetTagNo As Integer = 0
            If m_lastSelectTag IsNot Nothing Then
                ' A folder's number becomes the new parent, while blank space leaves 0, the top
                ' level; for example, cutting "k5" and pasting on "f2" calls parentNoChange(5, 2).
                targetTagNo = CInt(m_lastSelectTag.Tag.ToString.Substring(1))
            End If
            g_tagObject.parentNoChange(m_cutTagno, targetTagNo)
            m_treeKeywordUpdate()
            m_joukenSet()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' An empty or cancelled label keeps the old name, and so does a refused rename.
    ''' </summary>
    Private Sub TreeViewKeyword_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TreeViewKeyword.AfterLabelEdit
        ' In Visual Basic, the Nothing label that a cancelled edit gives compares equal to "", so
        ' this one test covers both cases.
        If e.Label = "" Then
            e.CancelEdit = True
        Else
            Try
                ' An exception from reName is handled the same as a False result.
                If g_tagObject.reName(CInt(e.Node.Tag.ToString.Substring(1)), e.Label) = False Then
                    e.CancelEdit = True
                End If
            Catch ex As Exception
                e.CancelEdit = True
            End Try
        End If
        ' Runs whether or not the edit was accepted, so a later click on a label does not start an
        ' edit by itself.
        TreeViewKeyword.LabelEdit = False
        m_joukenSet()
    End Sub

    ''' <summary>
    ''' A tag chosen by mouse or keyboard is the one the tree's commands act on. The list and its
    ''' selection stay as they are, so a double-click assigns the tag to the selected items.
    ''' </summary>
    Private Sub TreeViewKeyword_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewKeyword.AfterSelect
        ' Selections made in code, such as after creating a tag or in the mouse-down handler,
        ' arrive with another action and are ignored.
        If e.Action = TreeViewAction.ByMouse Or e.Action = TreeViewAction.ByKeyboard Then
            m_lastSelectTag = e.Node
        End If
    End Sub

    Private Sub ToolStripMenuItemKeywordtagEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemKeywordtagEdit.Click
        ' Opens FormKeywordSeiri modally with _entryMode False; once it closes, the tree and the
        ' conditions are rebuilt from the tag data.
        Dim seiri As New FormKeywordSeiri
        seiri._entryMode = False
        seiri.ShowDialog()
        m_treeKeywordUpdate()
        m_joukenSet()
    End Sub

    Private Sub ToolStripDropDownButtonMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButtonMenu.Click, ToolStripDropDownButtonMenu.MouseHover, ToolStripDropDownButtonJouken1.MouseHover, ToolStripDropDownButtonJouken2.Click, ToolStripDropDownButtonJouken2.MouseHover, ToolStripDropDownButtonList.MouseHover, ToolStripDropDownButtonThumbnail.Click
        ' Each listed button opens its drop-down on hover or click without waiting for the arrow;
        ' the cast expects sender to be a ToolStripDropDownButton.
        CType(sender, ToolStripDropDownButton).ShowDropDown()
    End Sub

    Private Sub ToolStripTextBoxSearch_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBoxSearch.MouseHover
        ' Hovering moves focus into the search box so typing can start at once.
        ToolStripTextBoxSearch.Focus()
    End Sub

    Private Sub Form1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        ' Hovering over the form brings its window to the front.
        Activate()
    End Sub

    Private Sub バージョン情報VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報VToolStripMenuItem.Click
        ' The title and version come from the assembly's information.
        MsgBox(My.Application.Info.Title & "　バージョン " & My.Application.Info.Version.ToString, MsgBoxStyle.Information, "バージョン情報")
    End Sub

    ''' <summary>
    ''' The build copies README.md beside the program; it opens as the open commands open items.
    ''' </summary>
    Private Sub ヘルプF1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヘルプF1ToolStripMenuItem.Click
        Try
            ' A failure to start, such as a missing file or no program for .md files, is shown in
            ' a message.
            System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & System.IO.Path.DirectorySeparatorChar & "README.md")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Closing the main window saves the data (Form1_FormClosing).
    ''' </summary>
    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click, ToolStripMenuItemEnd.Click
        Close()
    End Sub

    Private Sub ToolStripTextBoxSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBoxSearch.Click

    End Sub

    Private Sub ToolStripButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonStop.Click
        ' Only sets the shared g_cancelFlag; whatever work reads that flag decides when to stop.
        g_cancelFlag = True
    End Sub


#End Region

End Class
