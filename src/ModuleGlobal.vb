''' <summary>
''' Data shared by the main window, the dialogs and the data classes. Form1_Load creates the
''' objects and sets g_saveFolder.
''' </summary>
Module ModuleGlobal
    Public g_mainobject As ClassMainData
    Public g_tagObject As ClassKeyword
    Public g_no As ClassNo
    ''' <summary>
    ''' Set to stop a running list update.
    ''' </summary>
    Public g_cancelFlag As Boolean = False
    Public g_saveFolder As String = ""

    ''' <summary>
    ''' The file that keeps the site icon of _url, one file per host in the icon folder under
    ''' g_saveFolder. "" when _url has no host.
    ''' </summary>
    Public Function g_saveIcon(ByVal _url As String) As String
        Dim uri As Uri = Nothing
        If Uri.TryCreate(_url, UriKind.Absolute, uri) = False OrElse uri.Host = "" Then
            Return ""
        End If
        Dim folder As String = g_saveFolder & System.IO.Path.DirectorySeparatorChar & "icon"
        If My.Computer.FileSystem.DirectoryExists(folder) = False Then
            My.Computer.FileSystem.CreateDirectory(folder)
        End If
        Return folder & System.IO.Path.DirectorySeparatorChar & uri.Host & ".ico"
    End Function

    ''' <summary>
    ''' The site's top address, e.g. "http://example.com/" for "http://example.com/a/b.html".
    ''' </summary>
    Public Function g_getUrlHome(ByVal _url As String) As String
        Dim uri As Uri = Nothing
        If Uri.TryCreate(_url, UriKind.Absolute, uri) = False OrElse uri.Host = "" Then
            Return ""
        End If
        Return uri.Scheme & "://" & uri.Authority & "/"
    End Function
End Module
