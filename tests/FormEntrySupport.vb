Imports System.Net
Imports System.Threading

''' <summary>
''' Drives FormEntry as a user does: a drop on Form1, and answers for FormEntry.
''' </summary>
Public Module Registering
    ''' <summary>
    ''' Drops text or files on Form1's list, as the user does.
    ''' </summary>
    Public Sub Drop(ByVal _main As Form1, ByVal _data As DataObject)
        Cmd.Raise(_main.ListViewView, "OnDragDrop", New DragEventArgs(_data, 0, 0, 0, DragDropEffects.Link, DragDropEffects.Link))
    End Sub

    ''' <summary>
    ''' Answers the next FormEntry once _ready holds. _act runs after the answer is taken, so the
    ''' dialogs it opens get the answers queued after this one. Any other dialog met while waiting
    ''' is cancelled.
    ''' </summary>
    Public Sub AnswerEntry(ByVal _act As Action(Of FormEntry), Optional ByVal _ready As Func(Of FormEntry, Boolean) = Nothing)
        Ui.Answer(Function(f)
                      Dim entry As FormEntry = TryCast(f, FormEntry)
                      If entry Is Nothing Then
                          f.DialogResult = DialogResult.Cancel
                          Return False
                      End If
                      If _ready IsNot Nothing AndAlso Not _ready(entry) Then
                          Return False
                      End If
                      f.BeginInvoke(Sub() _act(entry))
                      Return True
                  End Function)
    End Sub
End Module

''' <summary>
''' A web server on 127.0.0.1 serving fixed bytes by path, with no charset in its headers.
''' </summary>
Public Class TestSite
    Implements IDisposable
    Private ReadOnly m_listener As New HttpListener
    Private ReadOnly m_pages As Dictionary(Of String, Byte())
    Public ReadOnly Url As String

    Public Sub New(ByVal _pages As Dictionary(Of String, Byte()))
        m_pages = _pages
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Url = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        m_listener.Prefixes.Add(Url)
        m_listener.Start()
        Dim serve As New Thread(AddressOf m_serve) With {.IsBackground = True}
        serve.Start()
    End Sub

    Private Sub m_serve()
        Try
            Do
                Dim c As HttpListenerContext = m_listener.GetContext()
                Dim body As Byte() = Nothing
                If m_pages.TryGetValue(c.Request.Url.AbsolutePath, body) Then
                    c.Response.ContentType = If(c.Request.Url.AbsolutePath.EndsWith(".ico"), "image/x-icon", "text/html")
                    c.Response.OutputStream.Write(body, 0, body.Length)
                Else
                    c.Response.StatusCode = 404
                End If
                c.Response.Close()
            Loop
        Catch ex As Exception
            ' The listener was closed.
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_listener.Close()
    End Sub
End Class
