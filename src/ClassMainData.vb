' Keeps an in-memory dictionary of entries (files, folders, URLs, mail, memos) keyed by path. The
' constructor loads it from main.xml in a base folder, and m_xmlSave writes the whole list back
' whenever an entry is added, changed or removed. Tags live in each entry's keyword string as
' concatenated "_N_" tokens, which setTag, removeTag and the filters search and edit. The filters
' also follow parentNo links in g_tagObject.list, so a parent tag matches entries that carry any
' descendant tag. A load that does not throw copies main.xml to main.bak, and a failed load can
' restore from that copy.
Imports System.Xml.Serialization
Imports System.IO
Public Class ClassMainData
    ''' <summary>
    ''' Base folder set by the constructor. m_xmlSave writes main.xml here unless it is given
    ''' another folder, and saving to another folder never changes this value.
    ''' </summary>
    Private m_saveFolder As String
    ''' <summary>
    ''' タグデータの構造体
    ''' </summary>
    Public Structure mainData
        Public title As String
        ''' <summary>
        ''' Holds the same value as the entry's dictionary key: m_xmlSave writes the key here, and
        ''' m_xmlLoad and setMainData key the dictionary by this field.
        ''' </summary>
        Public path As String
        Public shurui As fileShurui
        ''' <summary>
        ''' Tags as back-to-back tokens of underscore, number, underscore; for example tags 3 and 12
        ''' give "_3__12_".
        ''' </summary>
        Public keyword As String
        Public coment As String
        Public index As Integer
        Public lastAccessDatetime As DateTime
        Public entryDate As DateTime
        Public buyDate As DateTime
        Public pict As String
        ''' <summary>
        ''' m_xmlSave does not copy this field, so for loaded entries it comes from m_checkData at
        ''' load time; filteredList returns only entries where it is True.
        ''' </summary>
        Public flag As Boolean
    End Structure

    ''' <summary>
    ''' ファイル種類。
    ''' </summary>
    Public Enum fileShurui
        file
        folder
        url
        ''' <summary>
        ''' getShurui returns this for unregistered paths, and m_checkData treats it as invalid.
        ''' </summary>
        none
        mail
        memo
    End Enum
    ''' <summary>
    ''' Entries keyed by path, so a path appears at most once; when a file repeats a path, the first
    ''' occurrence read wins.
    ''' </summary>
    Private mainList As New Dictionary(Of String, mainData)
    Private subList As Dictionary(Of String, mainData)

    ''' <summary>
    ''' Builds the main.xml and main.bak paths inside _base and loads at once. Errors rethrown by
    ''' m_xmlLoad propagate out of the constructor, so no instance is created.
    ''' </summary>
    Public Sub New(ByVal _base As String)


        m_saveFolder = _base
        Dim mainfile As String = m_saveFolder & System.IO.Path.DirectorySeparatorChar & "main.xml"
        Dim backup As String = m_saveFolder & System.IO.Path.DirectorySeparatorChar & "main.bak"
        m_xmlLoad(mainfile, backup)

    End Sub

    ''' <summary>
    ''' Builds a new dictionary of the entries whose file or folder exists on disk at call time.
    ''' url, mail, memo and none entries are kept without a check, and the flag field is ignored. If
    ''' an existence check throws, the message goes to the console and that entry is left out.
    ''' </summary>
    Public Function getAllList() As Dictionary(Of String, ClassMainData.mainData)

        Dim sonomama As New Dictionary(Of String, ClassMainData.mainData)

        For Each kvp As KeyValuePair(Of String, ClassMainData.mainData) In mainList
            Try
                Dim deleteed As Boolean = False
                If kvp.Value.shurui = ClassMainData.fileShurui.file _
                    And My.Computer.FileSystem.FileExists(kvp.Key.ToString) = False Then
                    deleteed = True
                End If
                If kvp.Value.shurui = ClassMainData.fileShurui.folder _
                    And My.Computer.FileSystem.DirectoryExists(kvp.Key) = False Then
                    deleteed = True
                End If

                If deleteed = False Then
                    sonomama(kvp.Key) = kvp.Value
                End If
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try

        Next
        Return sonomama
    End Function

    ''' <summary>
    ''' Removing an unknown path leaves the dictionary as it was but still rewrites main.xml.
    ''' </summary>
    Public Sub deleteData(ByVal _path As String)
        mainList.Remove(_path)
        m_xmlSave()
    End Sub

    Public Function getPict(ByVal _path As String) As String
        If mainList.ContainsKey(_path) Then
            Return mainList(_path).pict
        Else
            Return ""
        End If

    End Function
    Public Function getShurui(ByVal _path As String) As fileShurui
        If mainList.ContainsKey(_path) Then
            Return mainList(_path).shurui
        Else
            Return fileShurui.none
        End If

    End Function

    Public Function isEntry(ByVal _path As String) As Boolean

        If mainList.ContainsKey(_path) Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function getObject(ByVal _path As String) As ClassMainData.mainData

        If mainList.ContainsKey(_path) Then
            Return mainList(_path)
        End If

    End Function
    ''' <summary>
    ''' Stamps the current local time and saves; unknown paths are ignored with no save. The
    ''' structure is copied out, changed and stored back because a Structure value held in a
    ''' dictionary cannot be edited in place.
    ''' </summary>
    Public Sub setLastAcessdate(ByVal _path As String)
        If mainList.ContainsKey(_path) Then
            Dim item As mainData = Nothing
            item = mainList(_path)
            item.lastAccessDatetime = Now
            mainList(_path) = item

            m_xmlSave()
        End If

    End Sub
    ''' <summary>
    ''' An entry is returned only if its flag is True and it passes both tag conditions and the text
    ''' condition; a tag id of 0 or an empty text turns that condition off. Example: filteredList(5,
    ''' 0, "abc") keeps flagged entries tagged 5 or a descendant of 5 whose title, path or comment
    ''' contains abc in any letter case. An exception for one entry drops only that entry.
    ''' </summary>
    Public Function filteredList(ByVal _jouken1 As Integer, ByVal _jouken2 As Integer, ByVal _filtermes As String) As Dictionary(Of String _
    , ClassMainData.mainData)

        Dim sonomama As New Dictionary(Of String, ClassMainData.mainData)

        For Each kvp As KeyValuePair(Of String, ClassMainData.mainData) In mainList
            Try
                If kvp.Value.flag = True Then
                    Dim tagstr As String = kvp.Value.keyword
                    Dim tagJouken1 As Boolean = m_joukenHyouka(_jouken1, tagstr)
                    Dim tagJouken2 As Boolean = m_joukenHyouka(_jouken2, tagstr)
                    Dim textjouken As Boolean = m_joukenText(_filtermes, kvp.Value)
                    If tagJouken1 And tagJouken2 And textjouken Then
                        sonomama(kvp.Key) = kvp.Value
                    End If
                End If
            Catch ex As Exception

            End Try

        Next

        Return sonomama


    End Function
    ''' <summary>
    ''' Case-insensitive substring test over title, path and comment. A Nothing or empty filter
    ''' matches everything, since VB compares Nothing as equal to "". A field that is Nothing makes
    ''' ToLower throw, and filteredList catches that.
    ''' </summary>
    Public Function m_joukenText(ByVal _text As String, ByVal _item As mainData) As Boolean
        Dim ret As Boolean = False
        If _text = "" Then
            ret = True
        Else
            _text = _text.ToLower
            Dim title As String = _item.title
            title = title.ToLower
            Dim path As String = _item.path
            path = path.ToLower
            Dim coment As String = _item.coment
            coment = coment.ToLower
            If title.IndexOf(_text) > -1 Then
                ret = True
            End If
            If path.IndexOf(_text) > -1 Then
                ret = True
            End If
            If coment.IndexOf(_text) > -1 Then
                ret = True
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Id 0 means no tag condition. Otherwise the keyword must contain "_id_" itself, or the token
    ''' of a tag whose parentNo is id, or, through m_subFolderJouken, the token of a deeper
    ''' descendant. Example: tag 8 has parent 5 and tag 11 has parent 8. For keyword "_11_", the
    ''' checks for 5 and for child 8 fail, then the recursion from 8 finds 11 and returns True.
    ''' </summary>
    Private Function m_joukenHyouka(ByVal _id As Integer, ByVal _keyword As String) As Boolean
        Dim ret As Boolean = False

        Dim find As String = "_" & _id & "_"
        If _id = 0 Then
            ret = True
        Else

            If _keyword.IndexOf(find) > -1 Then
                ret = True
            Else

                '子フォルダのタグ番号をしらべる

                For Each kvp As KeyValuePair(Of Integer, ClassKeyword.tagdata) In g_tagObject.list
                    ' An exception for one tag is swallowed and the scan goes on to the next tag.
                    Try
                        If kvp.Value.parentNo = _id Then
                            Dim tag As String = "_" & kvp.Key.ToString & "_"

                            If _keyword.IndexOf(tag) > -1 Then
                                ret = True
                                Exit For
                            Else
                                If m_subFolderJouken(kvp.Key, _keyword) Then
                                    ret = True
                                    Exit For
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                Next
            End If

        End If
        Return ret
    End Function
    ''' <summary>
    ''' Runs the same descendant search as the child loop in m_joukenHyouka, starting below tag _id,
    ''' and stops at the first match at any depth.
    ''' </summary>
    Private Function m_subFolderJouken(ByVal _id As Integer, ByVal _keyword As String) As Boolean
        Dim taget As Boolean = False


        '子フォルダのタグ番号
        For Each kvp As KeyValuePair(Of Integer, ClassKeyword.tagdata) In g_tagObject.list
            Try
                If kvp.Value.parentNo = _id Then
                    Dim tag As String = "_" & kvp.Key.ToString & "_"
                    If _keyword.IndexOf(tag) > -1 Then
                        taget = True
                        Exit For
                    Else
                        If m_subFolderJouken(kvp.Key, _keyword) Then
                            taget = True
                            Exit For
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
        Next

        Return taget
    End Function

    Public Function getTag(ByVal _path As String) As String
        If mainList.ContainsKey(_path) Then
            Return mainList(_path).keyword
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Appends the token only when it is absent, so repeated calls leave a single copy and only the
    ''' first call saves. Unknown paths and any exception are ignored silently.
    ''' </summary>
    Public Sub setTag(ByVal _path As String, ByVal _tag As Integer) '保存タグをtxt文字列にして

        Try
            If mainList.ContainsKey(_path) Then
                Dim item As mainData = Nothing
                Dim tagstr As String
                item = mainList(_path)
                tagstr = "_" & _tag.ToString() & "_"

                If item.keyword.IndexOf(tagstr) <= -1 Then
                    item.keyword = item.keyword & tagstr
                    mainList(_path) = item
                    m_xmlSave()
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Replace removes every copy of the token; nothing is saved when the token is absent.
    ''' </summary>
    Public Sub removeTag(ByVal _path As String, ByVal _tag As Integer)
        If mainList.ContainsKey(_path) Then
            Dim item As mainData = Nothing
            item = mainList(_path)
            Dim tagstr As String = "_" & _tag.ToString() & "_"
            Dim keyword As String = item.keyword

            If keyword.IndexOf(tagstr) > -1 Then
                item.keyword = keyword.Replace(tagstr, "")
                mainList(_path) = item
                m_xmlSave()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Strips one tag from every entry. Matching paths are collected first and changed in a second
    ''' loop, so the dictionary is not written while it is being enumerated. main.xml is saved once
    ''' at the end, even when no entry held the tag.
    ''' </summary>
    Public Sub removeTag(ByVal _tag As Integer)
        Dim targetPath As New List(Of String)
        Dim tagstr As String = "_" & _tag.ToString() & "_"
        For Each kvp As KeyValuePair(Of String, mainData) In mainList

            Dim path As String = kvp.Key
            Dim item As mainData = kvp.Value

            Dim keyword As String = item.keyword
            If keyword.IndexOf(tagstr) > -1 Then
                targetPath.Add(path)
            End If
        Next

        For Each path As String In targetPath
            Dim item As mainData = Nothing
            item = mainList(path)
            Dim keyword As String = item.keyword
            If keyword.IndexOf(tagstr) > -1 Then
                keyword = keyword.Replace(tagstr, "")
                item.keyword = keyword
                mainList(path) = item
            End If
        Next

        m_xmlSave()

    End Sub

    ''' <summary>
    ''' _safeFolder replaces m_saveFolder for this one write only.
    ''' </summary>
    Public Sub m_xmlSave(Optional ByVal _safeFolder As String = "")
        Try

            ' An upper bound of Count - 1 gives exactly Count slots, so an empty dictionary saves
            ' an empty array.
            Dim ata(mainList.Count - 1) As mainData
            Dim cnt As Integer = 0
            For Each kvp As KeyValuePair(Of String, mainData) In mainList
                ata(cnt) = New mainData
                ata(cnt).title = kvp.Value.title
                ' The path comes from the key, so the file and the dictionary keys match; flag is
                ' not copied.
                ata(cnt).path = kvp.Key
                ata(cnt).shurui = kvp.Value.shurui
                ata(cnt).keyword = kvp.Value.keyword
                ata(cnt).coment = kvp.Value.coment
                ata(cnt).index = kvp.Value.index
                ata(cnt).lastAccessDatetime = kvp.Value.lastAccessDatetime
                ata(cnt).entryDate = kvp.Value.entryDate
                ata(cnt).buyDate = kvp.Value.buyDate
                ata(cnt).pict = kvp.Value.pict
                cnt = cnt + 1
            Next
            'XML シリアライズ
            Dim strSavefile As String = ""
            If _safeFolder = "" Then
                strSavefile = m_saveFolder & System.IO.Path.DirectorySeparatorChar & "main.xml"
            Else
                strSavefile = _safeFolder & System.IO.Path.DirectorySeparatorChar & "main.xml"
            End If

            Dim xs1 As New XmlSerializer(GetType(mainData()))


            ' FileMode.Create replaces any existing main.xml in the target folder.
            Using fs As New FileStream(strSavefile, FileMode.Create)

                xs1.Serialize(fs, ata)

            End Using
        Catch ex As Exception
            ' On failure the user can retry, which calls m_xmlSave again for m_saveFolder, or
            ' choose another folder. Each attempt can fail and ask again, and cancelling both
            ' leaves the data only in memory.
            MsgBox("データの保存に失敗しました。", MsgBoxStyle.Exclamation, "エラー")
            If MsgBox("main.xmlファイルをほかのアプリケーションファイルで開いている場合は終了させてから、再試行してください。", MsgBoxStyle.RetryCancel,  _
                           "保存の再試行") = MsgBoxResult.Retry Then
                m_xmlSave()
            Else
                Dim fbd As New FolderBrowserDialog
                With fbd
                    .Description = "別の場所への保存を試みます。保存したいフォルダを選択してください。"
                    If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                        m_xmlSave(.SelectedPath)
                    Else
                        MsgBox("データは保存されていません。", MsgBoxStyle.Information, "エラー")

                    End If
                End With
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Decides the load-time flag: a file or folder must exist on disk now, url, mail and memo
    ''' always pass, and none or any other value fails.
    ''' </summary>
    Private Function m_checkData(ByVal _data As mainData) As Boolean

        Dim ret As Boolean = False

        Select Case _data.shurui
            Case ClassMainData.fileShurui.file
                If My.Computer.FileSystem.FileExists(_data.path) Then
                    ret = True
                End If

            Case ClassMainData.fileShurui.folder
                If My.Computer.FileSystem.DirectoryExists(_data.path) Then
                    ret = True
                End If
            Case ClassMainData.fileShurui.url, ClassMainData.fileShurui.mail, ClassMainData.fileShurui.memo
                ret = True
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' Does nothing, including no backup, when _path does not exist. Paths already in mainList are
    ''' skipped, which also keeps a retried load from doubling entries read before the failure.
    ''' </summary>
    Public Sub m_xmlLoad(ByVal _path As String, Optional ByVal _backUp As String = "")
        Dim ato As Integer = 0

        If My.Computer.FileSystem.FileExists(_path) Then

            '逆シリアル化して宣言したオブジェクトに格納
            Dim xs2 As New XmlSerializer(GetType(mainData()))
            Dim atox() As mainData
            Try
                Using fs As New FileStream(_path, FileMode.Open)
                    atox = xs2.Deserialize(fs)
                    For Each x As mainData In atox
                        If Not (mainList.ContainsKey(x.path)) Then

                            Dim line As New mainData
                            line.title = x.title
                            line.path = x.path
                            line.keyword = x.keyword
                            line.shurui = x.shurui
                            line.coment = x.coment
                            line.index = x.index
                            line.lastAccessDatetime = x.lastAccessDatetime
                            line.entryDate = x.entryDate
                            line.buyDate = x.buyDate
                            line.pict = x.pict
                            line.flag = m_checkData(line)

                            mainList(x.path) = line

                        End If

                    Next
                End Using
            Catch ex As Exception
                ' With no backup file the error is rethrown, so a save cannot overwrite main.xml.
                Dim exists As Boolean = My.Computer.FileSystem.FileExists(_backUp)
                ' With a backup present, the user may retry the same load, or copy main.bak over
                ' main.xml and load again; declining both rethrows the original error.
                If exists Then
                    Dim mes As String = ex.Message
                    MsgBox(mes, MsgBoxStyle.Exclamation, "エラー")
                    If MsgBox("main.xmlファイルを他のアプリケーションで開いている場合は閉じて再試行してください。", MsgBoxStyle.RetryCancel, "再試行") = MsgBoxResult.Retry Then
                        m_xmlLoad(_path, _backUp)
                    Else
                        If MsgBox("バックアップファイルが存在しますが復元しますか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo _
                                  , "バックアップの復元") = MsgBoxResult.Yes Then
                            Try
                                ' Restores the backup, then loads again; a failed copy rethrows
                                ' from fukugen and is passed on.
                                fukugen(_backUp, _path)
                                m_xmlLoad(_path, _backUp)
                            Catch ex1 As Exception
                                'also fatal error
                                Throw ex1
                            End Try

                        Else
                            ex.HelpLink = "http://support.example"
                            Throw ex
                        End If
                    End If

                Else
                    Throw ex
                End If
            End Try
            ' Runs only after a load that did not throw, so main.bak is overwritten with the file
            ' that was just read.
            backup(_path, _backUp)
        End If
    End Sub
    ''' <summary>
    ''' Overwrites _backup. A failure only shows a message, and the program goes on without a fresh
    ''' backup.
    ''' </summary>
    Private Sub backup(ByVal _moto As String, ByVal _backup As String)
        Try
            My.Computer.FileSystem.CopyFile(_moto, _backup, True)
        Catch ex As Exception
            MsgBox("バックアップに失敗しました", MsgBoxStyle.Exclamation, "エラー")
        End Try

    End Sub
    ''' <summary>
    ''' Unlike backup, a failed restore shows a message and then rethrows to the caller.
    ''' </summary>
    Private Sub fukugen(ByVal _backup As String, ByVal _main As String)
        Try
            My.Computer.FileSystem.CopyFile(_backup, _main, True)
        Catch ex As Exception
            MsgBox("復元に失敗しました", MsgBoxStyle.Exclamation, "エラー")
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Adds or replaces the whole entry for _data.path with the caller's values, sets
    ''' lastAccessDatetime to now, and saves. An existing path keeps the index the caller passed. A
    ''' new path takes the next My.Settings.mainNo; for example, mainNo 41 gives index 42 and stores
    ''' 42 back.
    ''' </summary>
    Public Sub setMainData(ByVal _data As mainData)
        Dim index As Integer = _data.index
        If m_isPath(_data) Then


        Else
            index = My.Settings.mainNo + 1
            My.Settings.mainNo = index
        End If

        Dim item As ClassMainData.mainData = Nothing
        item = _data
        item.index = index
        item.lastAccessDatetime = Now
        mainList(_data.path) = item
        m_xmlSave()
    End Sub

    ''' <summary>
    ''' Throws KeyNotFoundException when the path is not registered.
    ''' </summary>
    Private Function m_getData(ByVal _data As mainData) As ClassMainData.mainData
        Return mainList(_data.path)
    End Function

    ''' <summary>
    ''' True only when the entry existed and was removed; an absent path returns False without
    ''' saving.
    ''' </summary>
    Private Function m_removeList(ByVal _data As mainData) As Boolean
        Dim ret As Boolean

        Try
            If mainList.ContainsKey(_data.path) Then
                mainList.Remove(_data.path)
                ret = True
                m_xmlSave()
            End If
        Catch ex As Exception
            ret = False
        End Try

        Return ret
    End Function

    Private Function m_isPath(ByVal _data As mainData) As Boolean
        Dim ret As Boolean = False
        If mainList.ContainsKey(_data.path) Then
            ret = True
        Else
            ret = False
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Copies the entries into a new list sorted by most recent access first; mainList itself is
    ''' not changed.
    ''' </summary>
    Public Function sortDate() As List(Of KeyValuePair(Of String, ClassMainData.mainData))
        Dim sorted As New List(Of KeyValuePair(Of String, ClassMainData.mainData))(mainList)
        sorted.Sort(AddressOf hikaku)
        Return sorted
    End Function

    ''' <summary>
    ''' The arguments to DateTime.Compare are swapped, so later times sort before earlier ones.
    ''' </summary>
    Public Function hikaku(ByVal _x As KeyValuePair(Of String, ClassMainData.mainData), ByVal _y As KeyValuePair(Of String, ClassMainData.mainData)) As Object
        Dim lastx As String = _x.Value.lastAccessDatetime
        Dim lasty As String = _y.Value.lastAccessDatetime
        Return DateTime.Compare(lasty, lastx)
    End Function

End Class
