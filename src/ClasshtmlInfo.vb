' Fetches one web page when constructed and pulls its title, meta description and shortcut icon
' address out of the HTML with regular expressions, exposing them as read-only properties.
' m_download reads the page once as ASCII to find a declared charset, then again with that
' encoding. It passes the decoded text to the title, description and icon setters in turn. Each
' value stays an empty string when its pattern does not match.
Imports System.Text.RegularExpressions

Public Class ClasshtmlInfo

    Private m_url As String = ""

    Private m_code As String = ""

    Private m_title As String = ""

    Private m_description As String = ""

    ''' <summary>
    ''' Stays empty when the page has no matching icon link.
    ''' </summary>
    Private m_iconPath As String = ""

    ''' <summary>
    ''' The download runs inside the constructor, so network and encoding exceptions surface from
    ''' New and no instance is made.
    ''' </summary>
    Public Sub New(ByVal _url As String)
        m_url = _url
        m_download()
    End Sub
    ''' <summary>
    ''' ダウンロード
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub m_download()
        Dim targetUrl As String = m_url
        Dim html As String
        'WebClientオブジェクトのインスタンスを作成
        Using wc As New System.Net.WebClient()
            'asciiでひとまずダウンロード
            wc.Encoding = System.Text.Encoding.ASCII
            ' ASCII is enough for this first copy, because only the charset declaration is taken
            ' from it.
            Dim ascdata As String = wc.DownloadString(targetUrl)

            'コード調査
            Dim charcode As String = m_codeCheck(ascdata)
            '見つからない場合(空）はシフトジス
            If charcode = "" Then
                ' A page with no charset declaration is decoded as Shift_JIS.
                charcode = "shift-jis"
            End If
            'エンコーディングを変更してダウンロード
            wc.Encoding = System.Text.Encoding.GetEncoding(charcode)
            ' GetEncoding above throws ArgumentException for an unknown charset name; otherwise
            ' the page is requested a second time and decoded with that encoding.
            html = wc.DownloadString(targetUrl)
        '後始末
        End Using

        m_setTitle(html)
        m_setDiscription(html)
        m_setIconpath(html)

    End Sub

    ''' <summary>
    ''' sorce内にメタタグが記載されているか調べてそのcharcodeを返たす
    ''' </summary>
    ''' <param name="source"></param>
    ''' <returns>見つかった場合はcodeを記入された場合は""を返す</returns>
    ''' <remarks></remarks>
    Private Function m_codeCheck(ByVal source As String) As String
        'メタタグ調査
        Dim reg As Regex
        Dim matches As System.Text.RegularExpressions.MatchCollection
        ' [^>]* lets this match both charset="x" and content="text/html; charset=x". An opening
        ' quote is skipped and the capture stops at the closing one, so charset="UTF-8" gives UTF-8.
        reg = New Regex("<meta\s+[^>]*charset\s*=\s*[""']?([-_\w]+)", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        matches = reg.Matches(source)

        Dim code As String = ""

        ' Each match overwrites code, so when a page has several declarations the last one wins.
        For Each _m As Match In matches
            code = _m.Groups(1).Value
        Next

        Return code

    End Function

    ''' <summary>
    ''' ダウンロードしたhtmlコードからタイトルをセット
    ''' </summary>
    ''' <param name="_source"></param>
    ''' <remarks></remarks>
    Private Sub m_setTitle(ByVal _source As String)
        ' The lazy quantifiers stop at the first closing title tag; a page without a title gives
        ' an empty group value rather than an exception.
        Dim reg As Regex = New Regex("<title.*?>(?<tit>.*?)</title>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        Dim title As String
        Dim m As Match = reg.Match(_source)

        title = m.Groups("tit").Value

        '改行をなくす
        title = title.Replace(vbCrLf, "")
        ' Line breaks are removed rather than replaced with spaces, and surrounding spaces stay,
        ' so a title split as My, newline, Page becomes MyPage.
        title = title.Replace(vbCr, "")
        title = title.Replace(vbLf, "")

        m_title = title

    End Sub

    ''' <summary>
    ''' htmlのタイトル（読み込み専用）
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property title() As String
        Get
            Return m_title
        End Get
    End Property

    ''' <summary>
    ''' htmlのdiscriptionのコンテントをセット
    ''' </summary>
    ''' <param name="_source"></param>
    ''' <remarks></remarks>
    Private Sub m_setDiscription(ByVal _source As String)
        'メタタグ調査
        Dim reg1 As Regex = New Regex("<meta\s+[^>]*name\s*=\s*(?<quot>[""'])description(?<quot>[""'])\s+content\s*=(?<quot>[""'])\s*(?<cont>.*?)(?<quot>[""']).*>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        Dim description As String
        ' This pattern expects name before content, with only whitespace between them; the quote
        ' groups share one name, so mixed quote characters still match.
        Dim m As Match = reg1.Match(_source)

        description = m.Groups("cont").Value

        'description が””の時次を調査
        If description = "" Then
            ' The second pattern covers content written before name, again with only whitespace
            ' between the two attributes.
            Dim reg2 As Regex = New Regex("<meta\s+[^>]*content\s*=(?<quot>[""'])\s*(?<cont>.*?)(?<quot>[""'])\s+name\s*=\s*(?<quot>[""'])description(?<quot>[""']).*>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim m2 As Match = reg2.Match(_source)
            description = m2.Groups("cont").Value
        End If

        m_description = description

    End Sub

    ''' <summary>
    ''' htmlの概要（読み込み専用）
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property description() As String
        Get
            Return m_description
        End Get
    End Property

    Private Sub m_setIconpath(ByVal _source As String)
        ' Only rel equal to shortcut icon, followed directly by href, is recognised; a plain rel
        ' of icon leaves the icon empty.
        Dim reg As Regex = New Regex("<link\s+[^>]*rel\s*=\s*(?<quot>[""'])shortcut icon(?<quot>[""'])\s+href\s*=(?<quot>[""'])\s*(?<icon>.*?)(?<quot>[""']).*>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        Dim iconText As String
        Dim m As Match = reg.Match(_source)

        iconText = m.Groups("icon").Value

        If iconText = "" Then
            Return
        Else
            If iconText.ToLower.IndexOf("http://") = -1 Then
                '相対パスだった場合の処理
                Dim baseUrl As System.Uri = New System.Uri(m_url)
                Dim url As System.Uri = New System.Uri(baseUrl, iconText)
                m_iconPath = url.AbsoluteUri
            Else
                m_iconPath = iconText
            End If
        End If

    End Sub

    Public ReadOnly Property icon() As String
        Get
            Return m_iconPath
        End Get
    End Property

End Class
