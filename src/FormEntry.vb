' Edits one entry (a file, folder, web address, mail address or memo item) that g_mainobject keys
' by its path. On load, the controls are filled from the stored record if one exists; for a new
' path they are filled from the file system. For web addresses, a BackgroundWorker fetches the
' page title, description and icon, and its results only fill fields that are still empty. Saving
' goes through m_entry, which first lets m_isCheckEnty copy a newly picked picture into the
' application's pict folder and then writes a mainData record. Assigned keywords are kept as an
' underscore-delimited id string, which m_getNowKeyword builds and m_wariateTaglistUpdate parses
' back into the list view.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Diagnostics
Imports System.IO
Imports System
Imports System.Text.RegularExpressions

Public Class FormEntry
    ''' <summary>
    ''' A caller can preset these before the form loads; for a new path, a preset non-empty _title
    ''' is kept instead of the name derived from the file or folder.
    ''' </summary>
    Friend _title As String = ""
    Friend _path As String = ""
    Friend _coment As String = ""
    ''' <summary>
    ''' Copied from the stored record on load and written back unchanged on save.
    ''' </summary>
    Friend _index As Integer = 0
    ''' <summary>
    ''' The kind decided during load; this is the value saved, so a web address reclassified as mail
    ''' or memo is stored with that kind.
    ''' </summary>
    Private m_shurui As fileShurui
    Private m_lastSelectNode As TreeNode
    Private m_cutTagNo As Integer = 0
    Private m_lastListviewitem As ListViewItem = Nothing
    ''' <summary>
    ''' Holds either a bare file name inside the pict folder or, right after a picture is picked,
    ''' its full source path until m_isCheckEnty copies it in.
    ''' </summary>
    Private m_viewImage As String = ""
    ''' <summary>
    ''' m_fileInfo fills only coment; the title comes from the file name instead.
    ''' </summary>
    Public Structure filec
        Dim title As String
        Dim coment As String
    End Structure

    Private Sub FormEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBoxPath.Text = _path

        Dim shurui As fileShurui

        Try
            ' A stored record takes precedence over anything that could be derived from the path.
            If g_mainobject.isEntry(_path) = True Then
                ToolStripButtonAddTag.Enabled = True

                Dim obj As ClassMainData.mainData = g_mainobject.getObject(_path)
                _title = obj.title
                TextBoxComent.Text = obj.coment
                shurui = obj.shurui
                '登録日の有無を確かめる
                If obj.entryDate < DateValue("1900/1/1") Then
                    DateTimePickerEntry.Value = Today
                Else
                    DateTimePickerEntry.Value = obj.entryDate
                End If

                If obj.buyDate < DateValue("1900/1/1") Then
                    DateTimePickerbuy.Value = DateValue("1900/1/1")
                Else
                    DateTimePickerbuy.Value = obj.buyDate
                End If

                m_viewImage = obj.pict
                _index = obj.index

            Else
                ' For a new path the kind comes from what exists on disk; anything that is neither
                ' a file nor a folder starts as a URL and is refined below.
                If File.Exists(_path) = True Then
                    If _title = "" Then
                        Dim fileinfo As New filec

                        fileinfo = m_fileInfo(_path)
                        _title = Path.GetFileNameWithoutExtension(_path)
                        _coment = fileinfo.coment
                        TextBoxComent.Text = _coment
                    End If
                    shurui = fileShurui.file
                ElseIf Directory.Exists(_path) Then
                    If _title = "" Then
                        Dim dirinfo As New DirectoryInfo(_path)
                        _title = dirinfo.Name
                    End If
                    shurui = fileShurui.folder
                Else
                    shurui = fileShurui.url
                End If
                DateTimePickerEntry.Value = Today
                DateTimePickerbuy.Value = DateValue("1900/1/1")
            End If

            TextBoxTitle.Text = _title
            m_shurui = shurui

            Dim shuruiStr As String = ""
            Select Case shurui
                Case fileShurui.file
                    shuruiStr = "ファイル"
                Case fileShurui.folder
                    shuruiStr = "フォルダ"
                Case fileShurui.url
                    shuruiStr = "URL"

                    ' Classification and page fetching run only when the title or comment is blank
                    ' or no icon file exists at g_saveIcon(_path), so a complete stored URL entry
                    ' opens without network work.
                    If TextBoxTitle.Text = "" Or TextBoxComent.Text = "" Or (My.Computer.FileSystem.FileExists(g_saveIcon(_path)) = False) Then

                        Try
                            ' IgnoreCase lets the upper-case character classes also match
                            ' lower-case addresses.
                            Dim MailAddressRegex As String = "^[A-Z0-9._%+-]+@[A-Z0-9.-]+\.[A-Z]{2,4}$"

                            ' The pattern also accepts an s before http or https; the worker runs
                            ' asynchronously, so the fetched values arrive after the form is
                            ' already shown.
                            If Regex.IsMatch(_path, "^s?https?://[-_.!~*'()a-zA-Z0-9;/?:@&=+$,%#]+$") = True Then
                                BackgroundWorkerHtml.RunWorkerAsync()
                            ElseIf Regex.IsMatch(_path, MailAddressRegex, _
                                      RegexOptions.IgnoreCase) = True Then
                                shurui = fileShurui.mail
                                shuruiStr = "メール"
                            Else
                                ' Text that is neither a web address nor a mail address becomes a
                                ' memo item: the typed text moves into the title, and アイテム
                                ' followed by g_no.itemNewNo replaces the path, so the record and
                                ' its tags are keyed by that name from here on.
                                Dim newpath As String = "アイテム" + g_no.itemNewNo.ToString
                                TextBoxTitle.Text = _path
                                TextBoxPath.Text = newpath
                                _path = newpath

                                shurui = fileShurui.memo
                                shuruiStr = "物品"

                            End If
                        Catch ex As Exception
                            ' Any failure while classifying closes the form instead of leaving a
                            ' half-filled entry open.
                            MsgBox("形式が該当するものがありません", MsgBoxStyle.Exclamation, "エラー")
                            Me.Close()
                        End Try
                    End If

            End Select
            ' Set again because the URL branch may have changed the kind to mail or memo.
            m_shurui = shurui
            LabelShurui.Text = shuruiStr

            m_setImage(m_viewImage)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try

        ' Runs even when loading failed, so the keyword list reflects whatever tags are stored for
        ' _path.
        Me.m_wariateTaglistUpdate()

    End Sub

    ''' <summary>
    ''' Reads the description from the file's version resource; files without one give an empty or
    ''' missing description.
    ''' </summary>
    Private Function m_fileInfo(ByVal _path As String) As filec
        Dim fvInfo As System.Diagnostics.FileVersionInfo = _
           System.Diagnostics.FileVersionInfo.GetVersionInfo(_path)
        Dim str As New filec

        str.coment = fvInfo.FileDescription

        Return str
    End Function

    ''' <summary>
    ''' Loads the named file from the pict folder under the application directory; an empty name or
    ''' a missing file leaves the picture box unchanged. Image.FromFile keeps the file open until
    ''' the image is disposed, which is why the picture handlers dispose the old image.
    ''' </summary>
    Private Sub m_setImage(ByVal _path As String)

        Dim imgObj As System.Drawing.Image
        Dim imgFilePath As String = My.Application.Info.DirectoryPath + "\pict\" + _path

        If _path = "" Then Exit Sub

        If My.Computer.FileSystem.FileExists(imgFilePath) = False Then
            Exit Sub
        End If
        imgObj = System.Drawing.Image.FromFile(imgFilePath)
        PictureBoxView.Image = imgObj

    End Sub

    ''' <summary>
    ''' Returns False only when the path box is empty. When m_viewImage still holds a path with a
    ''' directory part, it copies that picture into the pict folder under a free name and keeps just
    ''' the new name; copy errors are shown but do not fail the check.
    ''' </summary>
    Private Function m_isCheckEnty() As Boolean
        m_isCheckEnty = True

        Try

            If TextBoxPath.Text = "" Then
                m_isCheckEnty = False
                MsgBox("パスが入力されていません", MsgBoxStyle.Exclamation, "エラー")
            End If

            If m_viewImage = "" Then
                Exit Try
            End If
            Dim pictPath As String = ""
            pictPath = My.Application.Info.DirectoryPath
            pictPath += "\pict"
            If "" = Path.GetDirectoryName(m_viewImage) Then
                Exit Try
            End If

            If My.Computer.FileSystem.DirectoryExists(pictPath) = False Then
                My.Computer.FileSystem.CreateDirectory(pictPath)
            End If

            Dim filename As String = Path.GetFileName(m_viewImage)
            Dim minitype As String = Path.GetExtension(m_viewImage)
            Dim filenameMae As String = Path.GetFileNameWithoutExtension(m_viewImage)

            Dim newfilepath As String = pictPath + "\" + filename
            ' Inserts a counter before the extension until the name is free; for example, with
            ' cat.jpg and cat1.jpg present, the copy becomes cat2.jpg.
            Dim i As Integer = 1
            Do While My.Computer.FileSystem.FileExists(newfilepath) = True
                filename = filenameMae + i.ToString + minitype
                newfilepath = pictPath + "\" + filename
                i = i + 1
            Loop

            Try
                My.Computer.FileSystem.CopyFile(m_viewImage, newfilepath)
                ' Only the bare name is kept, so a later check finds no directory part and does
                ' not copy the picture again.
                m_viewImage = filename
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
            End Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try

    End Function

    ''' <summary>
    ''' Validates the entry and copies any new picture, then writes the whole record built from the
    ''' controls to g_mainobject; any exception is swallowed and reported as False.
    ''' </summary>
    Private Function m_entry() As Boolean
        Try
            If m_isCheckEnty() = False Then
                Return False
            End If

            Dim data As New ClassMainData.mainData

            data.title = TextBoxTitle.Text
            data.path = TextBoxPath.Text
            data.shurui = m_shurui
            data.keyword = m_getNowKeyword()
            data.coment = TextBoxComent.Text
            data.index = _index
            data.lastAccessDatetime = Now
            data.entryDate = DateTimePickerEntry.Value
            data.buyDate = DateTimePickerbuy.Value
            data.pict = m_viewImage
            data.flag = True

            g_mainobject.setMainData(data)
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Joins the ids in each item's second subitem as _id_ pairs; for example, ids 3 and 7 give
    ''' _3__7_.
    ''' </summary>
    Private Function m_getNowKeyword() As String
        m_getNowKeyword = ""
        Try

            For Each item As ListViewItem In ListViewKeyword.Items
                m_getNowKeyword += "_" + item.SubItems(1).Text + "_"
            Next

        Catch ex As Exception

        End Try
    End Function
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        If m_entry() = True Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves the icon for _url to the path from g_saveIcon. If the page supplied no icon address,
    ''' it tries favicon.ico at the site root given by g_getUrlHome. Download failures are ignored
    ''' and leave no icon file.
    ''' </summary>
    Private Sub m_downloadIcon(ByVal _url As String, ByVal _downUrl As String)
        Dim path As String = g_saveIcon(_url)

        If _downUrl = "" Then
            _downUrl = g_getUrlHome(_url) + "favicon.ico"
        End If

        If path = "" Or _downUrl = "" Then
            Exit Sub
        End If

        Try
            Console.WriteLine(_downUrl)
            'バイナリーファイルをダウンロードする
            Using wc As New System.Net.WebClient()
                'ダウンロード
                wc.DownloadFile(_downUrl, path)
            End Using


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Wrapping the id in underscores matches whole ids only, so _3_ is not found inside _13_.
    ''' </summary>
    Private Function m_isWariatezumi(ByVal _id As String) As Boolean

        Dim tag As String = g_mainobject.getTag(_path)
        Dim wariate As String = "_" + _id.ToString + "_"

        If tag.IndexOf(wariate) > -1 Then

            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Rebuilds the list from the stored tag string; splitting _3__7_ on underscores gives empty
    ''' pieces around 3 and 7, and these are skipped. Folder-type keywords use image 0 and the
    ''' others image 2, and the id is kept as the second subitem for m_getNowKeyword and removal.
    ''' </summary>
    Private Sub m_wariateTaglistUpdate()
        ListViewKeyword.Items.Clear()


        Dim path As String = _path
        Dim tags() As String

        Dim tagNo As String = g_mainobject.getTag(path)
        tags = Split(tagNo, "_")

        Dim tagid As String
        For Each tagid In tags

            Try
                If tagid <> "" Then

                    Dim imageType As Integer = 0

                    If g_tagObject.getShurui(tagid) = ClassKeyword.shurui.folder Then
                        imageType = 0
                    Else
                        imageType = 2
                    End If

                    Dim item As ListViewItem
                    item = ListViewKeyword.Items.Add(g_tagObject.getTagName(tagid), imageType)

                    item.SubItems.Add(tagid)

                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Remembers the item under the cursor; a left click enables the release button only when it
    ''' lands on an item.
    ''' </summary>
    Private Sub ListViewKeyword_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewKeyword.MouseDown

        m_lastListviewitem = CType(sender, ListView).GetItemAt(e.X, e.Y)

        If e.Button = Windows.Forms.MouseButtons.Left Then

            If m_lastListviewitem Is Nothing Then
                kaijoToolStripButton.Enabled = False
            Else
                kaijoToolStripButton.Enabled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' After confirmation, removes each selected keyword from the stored entry, then reloads the
    ''' list from the store whether or not the user agreed.
    ''' </summary>
    Private Sub ButtonTagDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles kaijoToolStripButton.Click
        Try

            Dim count As Integer = ListViewKeyword.SelectedItems.Count
            If MsgBox(count & "件の割当キーワードを削除しますよろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "割当キーワードの解除") = MsgBoxResult.Yes Then
                Dim item As ListViewItem
                For Each item In ListViewKeyword.SelectedItems
                    g_mainobject.removeTag(_path, item.SubItems(1).Text)
                Next
            End If

            m_wariateTaglistUpdate()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")

        End Try
    End Sub

    ''' <summary>
    ''' Runs off the UI thread and only constructs ClasshtmlInfo for the path; RunWorkerCompleted
    ''' consumes the result.
    ''' </summary>
    Private Sub BackgroundWorkerHtml_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerHtml.DoWork
        Dim html As New ClasshtmlInfo(_path)
        e.Result = html

    End Sub


    ''' <summary>
    ''' Only an empty title or comment takes the page values, so text already loaded or typed is
    ''' kept. If DoWork threw, reading e.Result raises that error, which the catch turns into a
    ''' request for manual input.
    ''' </summary>
    Private Sub BackgroundWorkerHtml_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerHtml.RunWorkerCompleted
        Try
            Dim htmlinfo As ClasshtmlInfo = CType(e.Result, ClasshtmlInfo)

            If TextBoxTitle.Text = "" Then
                TextBoxTitle.Text = htmlinfo.title
            End If

            If TextBoxComent.Text = "" Then
                TextBoxComent.Text = htmlinfo.description
            End If

            Dim iconPath As String
            Dim url As String = _path
            iconPath = g_saveIcon(url)
            If My.Computer.FileSystem.FileExists(iconPath) = False Then
                m_downloadIcon(url, htmlinfo.icon)
            End If

        Catch ex As Exception
            MsgBox("エラーが発生し情報を取得できませんでした。手動入力してください。", MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Saves first so the entry exists in g_mainobject before the keyword dialog works on its tags,
    ''' then reloads the list from the store.
    ''' </summary>
    Private Sub ToolStripButtonAddTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonAddTag.Click

        Me.m_entry()

        Dim keywordOpen As New FormKeywordSeiri

        With keywordOpen
            ._title = TextBoxTitle.Text
            ._keyword = m_getNowKeyword()
            ._path = _path
            .ShowDialog()
        End With

        m_wariateTaglistUpdate()


    End Sub

    ''' <summary>
    ''' Shows the chosen picture and saves at once; m_entry copies the file into the pict folder and
    ''' replaces m_viewImage with the copy's name.
    ''' </summary>
    Private Sub ToolStripButtonFileLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonFileLoad.Click
        Dim fd As New OpenFileDialog()

        With fd
            .DefaultExt = "jpg"
            .Filter = "jpgファイル(*.jpeg;*.jpg)|*.jpeg;*.jpg|すべてのファイル(*.*)|*.*"
            .InitialDirectory = System.Environment.GetFolderPath( _
                    Environment.SpecialFolder.MyPictures)
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The picture shown before is disposed, so its file is not kept open.
                Dim oldImage As System.Drawing.Image = PictureBoxView.Image
                PictureBoxView.Image = System.Drawing.Image.FromFile(.FileName)
                If oldImage IsNot Nothing Then oldImage.Dispose()
                m_viewImage = .FileName
                m_entry()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only drops the picture reference from the form; this handler removes nothing from the pict
    ''' folder.
    ''' </summary>
    Private Sub ToolStripButtonPictDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPictDelete.Click
        If vbYes <> MsgBox("画像を削除してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "画像の削除") Then
            Exit Sub
        End If

        Dim findPath As String = My.Application.Info.DirectoryPath
        findPath += "\pict\" + m_viewImage

        If PictureBoxView.Image IsNot Nothing Then PictureBoxView.Image.Dispose()
        PictureBoxView.Image = Nothing
        ' The picture file is released. The stored entry changes at the next save.
        m_viewImage = ""

    End Sub

    ''' <summary>
    ''' Saves the record, then enables keyword assignment, which needs the entry to be stored first.
    ''' </summary>
    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.m_entry()

        Me.ToolStripButtonAddTag.Enabled = True

    End Sub
End Class
