' Keeps a set of keyword and folder tags in memory, keyed by id, and mirrors every change to
' tag.xml in the folder given to the constructor. The constructor loads tag.xml through m_xmlLoad.
' After a clean read, m_xmlLoad copies the file to tag.bak; when a read fails, it offers a retry
' or a restore from that backup. setData, reName, shuruiChange, parentNoChange and deleteTag each
' update m_list first and then call m_xmlSave, which rewrites the whole file. setData and reName
' go through m_isDoumei, which asks the user before a keyword name is used twice.
Option Explicit On

Imports System.IO
Imports System.Xml.Serialization

Public Class ClassKeyword

    ''' <summary>
    ''' 種類情報enum
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum shurui
        ''' <summary>
        ''' keyword is the enum's first member, so a tagdata created with New holds it, and
        ''' getShurui falls back to it.
        ''' </summary>
        keyword ' キーワード（タグ）
        folder
    End Enum

    ''' <summary>
    ''' タグのデータを記録する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure tagdata
        ''' <summary>
        ''' When saved, this field is replaced by the dictionary key, and when loaded it becomes the
        ''' key, so key and id are expected to be equal.
        ''' </summary>
        Public id As Integer ' id
        Public name As String ' タグ名
        Public shurui As shurui ' 種類
        ''' <summary>
        ''' A tagdata created with New has 0 here, and isChild compares this field with the id it is
        ''' given.
        ''' </summary>
        Public parentNo As Integer '娘タグの場合は親のタグ番号を記入する
        Public index As Integer '管理人用の番号として使う。入力はしない
    End Structure

    ''' <summary>
    ''' メインのファイル保持場所
    ''' </summary>
    ''' <remarks></remarks>
    Private m_saveFolder As String

    ''' <summary>
    ''' データを登録しておくディクショナリ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_list As Dictionary(Of Integer, tagdata)

    ''' <summary>
    ''' An exception rethrown by m_xmlLoad escapes the constructor, so no instance is made; a
    ''' missing tag.xml leaves the list empty instead.
    ''' </summary>
    Public Sub New(ByVal _base As String)
        m_saveFolder = _base ' ここに各種データの記録されたフォルダへのパスが求められる
        m_list = New Dictionary(Of Integer, tagdata)

        'ファイルパスの作成 
        Dim file As String = m_saveFolder & Path.DirectorySeparatorChar & "tag.xml"
        Dim backup As String = m_saveFolder & Path.DirectorySeparatorChar & "tag.bak"
        m_xmlLoad(file, backup)

    End Sub

    ''' <summary>
    ''' 読み込み専用のリストを開示する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property list() As Dictionary(Of Integer, tagdata)
        Get
            ' ReadOnly only stops the field being replaced. The live dictionary is returned, so
            ' changes made through it alter this instance but reach tag.xml only with the next
            ' m_xmlSave.
            Return m_list
        End Get
    End Property

    ''' <summary>
    ''' タグ名の取得
    ''' </summary>
    ''' <param name="_id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getTagName(ByVal _id As Integer) As String
        ' An unknown id gives an empty string rather than an exception.
        If m_list.ContainsKey(_id) Then
            Dim data As tagdata = m_list(_id)
            Return data.name
        End If
        Return ""
    End Function


    ''' <summary>
    ''' tagの種類を取得する
    ''' </summary>
    ''' <param name="_id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getShurui(ByVal _id As Integer) As shurui
        If m_list.ContainsKey(_id) Then
            Dim data As tagdata = m_list(_id)
            Return data.shurui
        End If
        ' An unknown id reports keyword, the same as a real keyword tag, so callers can't tell the
        ' two cases apart from this result.
        Return shurui.keyword
    End Function

    ''' <summary>
    ''' tagの種類を変更する（キーワード⇔フォルダー）
    ''' </summary>
    ''' <param name="_id"></param>
    ''' <remarks></remarks>
    Public Sub shuruiChange(ByVal _id As Integer)
        ' tagdata is a structure, so newdata is a copy that only reaches the list when it is
        ' stored back by key. The indexer throws KeyNotFoundException for an unknown id, and no
        ' same-name check is made when the type changes.
        Dim newdata As tagdata = m_list(_id)
        If newdata.shurui = shurui.folder Then
            newdata.shurui = shurui.keyword
        Else
            newdata.shurui = shurui.folder
        End If
        m_list(_id) = newdata
        m_xmlSave()
    End Sub

    ''' <summary>
    ''' tagをセットする（新規・id保持で）
    ''' </summary>
    ''' <param name="_data"></param>
    ''' <remarks></remarks>
    Public Sub setData(ByVal _data As tagdata)
        ' If the user declines the same-name prompt, nothing is stored or saved; otherwise an
        ' existing id is overwritten or a new one is added.
        If m_isDoumei(_data) Then
            m_list(_data.id) = _data
            m_xmlSave()
        End If
    End Sub

    ''' <summary>
    ''' 新しくタグを作る際の新しいId返還　（数当て方式）１～
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function newNo() As Integer
        ' The id comes from g_no.tagNewNo, not from m_list, so getTagMaxNo and m_shiyouCheck take
        ' no part here.
        Return g_no.tagNewNo
    End Function

    ''' <summary>
    ''' タグの親を設定する
    ''' </summary>
    ''' <param name="_tagID"></param>
    ''' <param name="_parentNo"></param>
    ''' <remarks></remarks>
    Public Sub parentNoChange(ByVal _tagID As Integer, ByVal _parentNo As Integer)
        ' Like shuruiChange, this throws for an unknown tag id; the new parent number is not
        ' checked against existing tags.
        Dim newdata As tagdata = m_list(_tagID)
        newdata.parentNo = _parentNo
        m_list(_tagID) = newdata
        m_xmlSave()
    End Sub

    ''' <summary>
    ''' タグの最大番号を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getTagMaxNo() As Integer
        ' Scans the stored ids, not the keys: an empty list gives 0, and ids 3, 7 and 5 give 7.
        Dim nomax As Integer = 0
        Try
            For Each _kvp As KeyValuePair(Of Integer, tagdata) In m_list
                If nomax < _kvp.Value.id Then
                    nomax = _kvp.Value.id
                End If
            Next
        Catch ex As Exception

        End Try
        Return nomax
    End Function

    ''' <summary>
    ''' 数字を入れて使用中かを調べる（ディクショナリのキーは数字と一致している前提の計算）
    ''' </summary>
    ''' <param name="_no"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function m_shiyouCheck(ByVal _no As Integer) As Boolean
        ' Returns True at the first entry whose id equals _no; an empty list gives False.
        Dim flag As Boolean = False
        Try
            For Each _kvp As KeyValuePair(Of Integer, tagdata) In m_list
                If _kvp.Value.id = _no Then
                    flag = True
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
        Return flag
    End Function

    ''' <summary>
    ''' オブジェクトの名前変更
    ''' </summary>
    ''' <param name="_tagno"></param>
    ''' <param name="_newTitle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function reName(ByVal _tagno As Integer, ByVal _newTitle As String) As Boolean
        ' The name is changed on a copy first, so if m_isDoumei refuses, m_list is untouched and
        ' False is returned. m_isDoumei still sees this tag under its old name, so renaming a
        ' keyword to its current name also brings up the prompt.
        Dim newdat As tagdata = m_list(_tagno)
        newdat.name = _newTitle
        If m_isDoumei(newdat) Then
            m_list(_tagno) = newdat
            m_xmlSave()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' タグを削除する
    ''' </summary>
    ''' <param name="_tagno"></param>
    ''' <remarks></remarks>
    Public Sub deleteTag(ByVal _tagno As Integer)
        ' Removing an id that isn't present does nothing, yet the file is still rewritten; tags
        ' whose parentNo points at the removed id keep that value.
        m_list.Remove(_tagno)
        m_xmlSave()
    End Sub

    ''' <summary>
    ''' 娘タグを持っているかどうか
    ''' </summary>
    ''' <param name="_tag"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function isChild(ByVal _tag As Integer) As Boolean
        ' Stops at the first entry whose parentNo equals _tag; an empty list gives False.
        Dim flag As Boolean = False
        For Each kvp As KeyValuePair(Of Integer, tagdata) In m_list
            If kvp.Value.parentNo = _tag Then
                flag = True
                Exit For
            End If
        Next
        Return flag
    End Function

    ''' <summary>
    ''' ダメなものは警告を発してfalse
    ''' </summary>
    ''' <param name="_data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function m_isDoumei(ByVal _data As tagdata) As Boolean
        ' キーワード名のみ重複を許さない
        '名前被りだった場合も警告を発する

        Dim flag As Boolean = True
        For Each kvp As KeyValuePair(Of Integer, tagdata) In m_list
            ' Only existing keyword-type entries count; the type of _data is not looked at. Adding
            ' a folder named A when a keyword A exists brings up the prompt, while adding a
            ' keyword B when only a folder B exists does not.
            If kvp.Value.shurui = shurui.keyword And kvp.Value.name = _data.name Then
                flag = False
                Exit For
            End If
        Next

        If flag = False Then
            Dim res As MsgBoxResult
            ' Answering Yes turns the refusal into acceptance, so a duplicate is stored whenever
            ' the user confirms; No keeps False.
            res = MsgBox("同名のキーワードタグがありますが登録を続行しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "同名タグの確認")
            If res = MsgBoxResult.Yes Then
                flag = True
            End If
        End If
        Return flag

    End Function

    ''' <summary>
    ''' xmlファイルとしてセーブ（データの書き換えもこのメソッド内で行う）
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub m_xmlSave(Optional ByVal _folder As String = "")
        Try
            ' An upper bound of Count - 1 gives a zero-length array for an empty list, so an empty
            ' array is still written to tag.xml.
            Dim dataArray(m_list.Count - 1) As tagdata
            Dim i As Integer = 0
            Dim kvp As KeyValuePair(Of Integer, tagdata)
            For Each kvp In m_list
                dataArray(i) = New tagdata
                ' The key, not the stored id, is written as id, which matches how m_xmlLoad keys
                ' entries when reading them back.
                dataArray(i).id = kvp.Key
                dataArray(i).name = kvp.Value.name
                dataArray(i).shurui = kvp.Value.shurui
                dataArray(i).parentNo = kvp.Value.parentNo
                dataArray(i).index = kvp.Value.index
                i += 1
            Next

            'ファイルパスの作成 
            Dim filename As String = ""
            ' An empty _folder means the main folder; any other value redirects only this one
            ' write, because m_saveFolder is not changed.
            If _folder = "" Then filename = m_saveFolder & Path.DirectorySeparatorChar & "tag.xml" Else filename = _folder & Path.DirectorySeparatorChar & "tag.xml"

            ' シリアル化する型を指定する 
            ' (例: カテゴリの配列をファイルに保存したい場合, 
            ' シリアル化する型に, カテゴリの配列を格納する変数の 
            ' 型を指定する。 
            Dim xs As New XmlSerializer(GetType(tagdata()))

            ' シリアル化して保存するファイル名を指定し, FileStream を開く 
            Dim sWriter As New FileStream(filename, FileMode.Create)

            ' FileMode.Create truncates an existing tag.xml before serializing. tag.bak is written
            ' only by m_xmlLoad, so saving never updates it.
            Using sWriter
                ' シリアル化を行う 
                xs.Serialize(sWriter, dataArray)
            End Using

            ' 自動的にファイルが閉じられるため, ファイルを閉じる必要はない

        Catch ex As Exception
            ' Any failure lands here, whether it comes from building the array, opening the file
            ' or serializing.
            MsgBox("データの保存に失敗しました。", MsgBoxStyle.Exclamation, "エラー")

            Dim rsl As MsgBoxResult
            rsl = MsgBox("tag.xmlファイルをほかのアプリケーションファイルで開いている場合は終了させてから、再試行してください。", MsgBoxStyle.RetryCancel, "保存の再試行")
            If rsl = MsgBoxResult.Retry Then
                ' The retry always targets the main folder, even when the failed write was to a
                ' chosen one, and it repeats for as long as the user keeps choosing Retry.
                m_xmlSave() '' 再試行
            Else
                '' 代替保存先を指定して保存を試みる
                Dim fb As New System.Windows.Forms.FolderBrowserDialog

                With fb
                    .Description = "別の場所への保存を試みます。保存したいフォルダを選択してください。"
                    If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' The chosen folder gets its own tag.xml; a failure there starts this same
                        ' dialog sequence again.
                        m_xmlSave(.SelectedPath)
                    Else
                        MsgBox("データは保存されていません。", MsgBoxStyle.Information, "エラー")
                    End If
                End With

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Entries are added to m_list without clearing it first, so entries read before a failure
    ''' remain when the file is read again.
    ''' </summary>
    Public Sub m_xmlLoad(ByVal _path As String, ByVal _backup As String)
        Dim maxNo As Integer = 0

        '' xmlファイルを読み込み
        If My.Computer.FileSystem.FileExists(_path) Then
            '' ファイルが存在する場合
            Dim load As XmlSerializer = New XmlSerializer(GetType(tagdata()))
            Dim dataArray() As tagdata
            Try
                ' FileMode.Open throws when the file is locked or has vanished, and Deserialize
                ' throws on malformed XML; both go to the Catch below.
                Using fs As New System.IO.FileStream(_path, IO.FileMode.Open)
                    dataArray = CType(load.Deserialize(fs), tagdata())
                    For Each _data As tagdata In dataArray
                        ' An id already present is skipped, so with repeated ids in the file the
                        ' first one wins, and a re-read after a failure does not add entries
                        ' twice.
                        If m_list.ContainsKey(_data.id) = False Then
                            Dim tg As tagdata
                            tg = New tagdata
                            tg.name = _data.name
                            tg.id = _data.id
                            tg.shurui = _data.shurui
                            tg.parentNo = _data.parentNo
                            tg.index = _data.index
                            m_list(_data.id) = tg
                        End If
                    Next
                End Using
            Catch ex As Exception
                ' Without a backup file, the error is rethrown, so a save cannot overwrite tag.xml.
                If My.Computer.FileSystem.FileExists(_backup) Then
                    '' バックアップがある場合、ファイルが開けない事態の可能性がある
                    Dim msg As String = ex.Message
                    MsgBox(msg, MsgBoxStyle.Exclamation, "エラー")

                    Dim rlt As MsgBoxResult
                    rlt = MsgBox("tag.xmlファイルを他のアプリケーションで開いている場合は閉じて再試行してください。", MsgBoxStyle.RetryCancel, "再試行")

                    ' Retry calls this method again; when that call returns, the backup step below
                    ' runs here as well, so tag.bak is copied once per level of recursion.
                    If rlt = MsgBoxResult.Retry Then
                        '' 再試行
                        m_xmlLoad(_path, _backup)
                    Else
                        '' バックアップの復元
                        Dim rlt2 As MsgBoxResult
                        rlt2 = MsgBox("バックアップファイルが存在しますが復元しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "バックアップの復元")

                        If rlt2 = MsgBoxResult.Yes Then
                            Try
                                ' The backup overwrites tag.xml and is then read again; if it also
                                ' fails to load, the same prompts come back.
                                fukugen(_backup, _path)
                                m_xmlLoad(_path, _backup)
                            Catch ex2 As Exception
                                ' fukugen has already shown its own message before its exception
                                ' arrives here and is passed on.
                                Throw ex2
                            End Try
                        Else
                            '' その他のエラーとしてリスロー
                            ex.HelpLink = "http://valrerio.example"
                            ' Declining the restore leaves the load failed, and the exception
                            ' escapes to the constructor's caller.
                            Throw ex
                        End If
                    End If

                Else
                    Throw ex
                End If
            End Try

            ' This runs on every path that does not throw.
            backup(_path, _backup)
        Else
            '' ファイルがない場合は新規ファイル

        End If
    End Sub

    Private Sub backup(ByVal _moto As String, ByVal _backup As String)
        '' 正しくロードできたときのみ呼ばれる
        Try
            ' Overwrites any earlier tag.bak; a failed copy is only reported, and the load still
            ' counts as complete.
            My.Computer.FileSystem.CopyFile(_moto, _backup, True)
        Catch ex As Exception
            MsgBox("バックアップに失敗しました", MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    Private Sub fukugen(ByVal _backup As String, ByVal _main As String)
        Try
            ' Unlike backup, a failed restore is rethrown, so m_xmlLoad does not reload a file
            ' that was never replaced.
            My.Computer.FileSystem.CopyFile(_backup, _main, True)
        Catch ex As Exception
            MsgBox("復元に失敗しました", MsgBoxStyle.Exclamation, "エラー")
            Throw ex
        End Try
    End Sub

End Class
