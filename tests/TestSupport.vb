Imports System.Reflection
Imports System.Threading
Imports System.Xml.Serialization

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test body on one STA thread, as the program runs its forms, and answers the modal
''' dialogs that the body opens: each dialog takes the next answer given with Answer, or is
''' cancelled when none is left. Every dialog seen is recorded in Shown as "title: message".
''' </summary>
Public Module Ui
    Private ReadOnly m_work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private m_thread As Thread
    Private ReadOnly m_answers As New List(Of Func(Of Form, Boolean))
    Private ReadOnly m_handled As New List(Of Form)
    Public ReadOnly Shown As New List(Of String)

    Public Sub Run(ByVal body As Action)
        If m_thread Is Nothing Then
            m_thread = New Thread(AddressOf m_loop)
            m_thread.IsBackground = True
            m_thread.SetApartmentState(ApartmentState.STA)
            m_thread.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        m_work.Add(Sub()
                       m_answers.Clear()
                       Shown.Clear()
                       Try
                           body()
                       Catch ex As Exception
                           failure = ex
                       End Try
                       For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                           f.Dispose()
                       Next
                       done.Set()
                   End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(2)) Then
            Throw New TimeoutException("the test body did not finish; dialogs seen: " & String.Join(" | ", Shown))
        End If
        If failure IsNot Nothing Then
            System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        End If
    End Sub

    Private Sub m_loop()
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, AddressOf m_tick
        timer.Start()
        For Each work As Action In m_work.GetConsumingEnumerable()
            work()
        Next
    End Sub

    ''' <summary>
    ''' The answer returns False while the dialog is not ready for it; it is tried again later.
    ''' </summary>
    Public Sub Answer(ByVal _answer As Func(Of Form, Boolean))
        m_answers.Add(_answer)
    End Sub

    ''' <summary>
    ''' Answers the next dialog, a message box or an input box, with a button's result.
    ''' </summary>
    Public Sub Answer(ByVal _result As DialogResult, Optional ByVal _input As String = Nothing)
        Answer(Function(f)
                   If _input IsNot Nothing Then
                       f.Controls.OfType(Of TextBox)().First().Text = _input
                   End If
                   f.DialogResult = _result
                   Return True
               End Function)
    End Sub

    Private Sub m_tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        m_handled.RemoveAll(Function(f) Not open.Contains(f))
        Dim dialog As Form = open.LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not m_handled.Contains(f))
        If dialog Is Nothing Then
            Exit Sub
        End If
        Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim title As String = dialog.Text & ": " & If(message Is Nothing, "", CStr(message.GetValue(dialog)))
        If m_answers.Count = 0 Then
            m_handled.Add(dialog)
            Shown.Add(title)
            dialog.BeginInvoke(Sub() dialog.DialogResult = DialogResult.Cancel)
        Else
            Dim answer As Func(Of Form, Boolean) = m_answers(0)
            m_answers.RemoveAt(0)
            m_handled.Add(dialog)
            dialog.BeginInvoke(Sub()
                                   If answer(dialog) Then
                                       Shown.Add(title)
                                   Else
                                       m_answers.Insert(0, answer)
                                       m_handled.Remove(dialog)
                                   End If
                               End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Pumps messages until the condition holds or ten seconds pass.
    ''' </summary>
    Public Function WaitFor(ByVal _condition As Func(Of Boolean)) As Boolean
        Dim limit As Date = Now.AddSeconds(10)
        Do Until _condition() OrElse Now > limit
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return _condition()
    End Function
End Module

''' <summary>
''' The program's data folder, emptied and filled by the tests as the program writes it.
''' </summary>
Public Module Data
    Public ReadOnly Folder As String = タグランチャー.My.MyProject.Application.Info.DirectoryPath

    ''' <summary>
    ''' Removes the data files and pictures, restores the default settings, and writes the given
    ''' tags and items as tag.xml and main.xml.
    ''' </summary>
    Public Sub Fresh(Optional ByVal _tags As ClassKeyword.tagdata() = Nothing, Optional ByVal _items As ClassMainData.mainData() = Nothing)
        For Each name As String In {"main.xml", "main.bak", "tag.xml", "tag.bak"}
            File.Delete(Path.Combine(Folder, name))
        Next
        For Each name As String In {"\tagno.ini", "\itemno.ini"}
            File.Delete(Folder & name)
        Next
        タグランチャー.My.MySettings.Default.Reset()
        タグランチャー.My.MySettings.Default.isUpgrade = False
        g_saveFolder = Folder
        If _tags IsNot Nothing Then
            Write("tag.xml", _tags)
        End If
        If _items IsNot Nothing Then
            Write("main.xml", _items)
        End If
    End Sub

    Public Sub Write(Of T)(ByVal _name As String, ByVal _data As T())
        Using fs As New FileStream(Path.Combine(Folder, _name), FileMode.Create)
            Dim xs As New XmlSerializer(GetType(T()))
            xs.Serialize(fs, _data)
        End Using
    End Sub

    Public Function Tag(ByVal _id As Integer, ByVal _name As String, Optional ByVal _parent As Integer = 0, Optional ByVal _folder As Boolean = False) As ClassKeyword.tagdata
        Dim data As New ClassKeyword.tagdata
        data.id = _id
        data.name = _name
        data.parentNo = _parent
        data.shurui = If(_folder, ClassKeyword.shurui.folder, ClassKeyword.shurui.keyword)
        Return data
    End Function

    Public Function Item(ByVal _path As String, ByVal _title As String, ByVal _shurui As ClassMainData.fileShurui, Optional ByVal _keyword As String = "", Optional ByVal _coment As String = "") As ClassMainData.mainData
        Dim data As New ClassMainData.mainData
        data.path = _path
        data.title = _title
        data.shurui = _shurui
        data.keyword = _keyword
        data.coment = _coment
        data.pict = ""
        data.entryDate = Today
        data.buyDate = Today
        data.lastAccessDatetime = Now
        Return data
    End Function

    ''' <summary>
    ''' Form1 shown as the program shows it; its Load reads the data folder.
    ''' </summary>
    Public Function ShowMain() As Form1
        Dim main As New Form1
        main.Show()
        Application.DoEvents()
        Return main
    End Function
End Module
