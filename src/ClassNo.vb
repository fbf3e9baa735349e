' Hands out increasing tag and item numbers and keeps each counter as text in tagno.ini or
' itemno.ini in the application folder. Each number issued rewrites its file. Call the matching
' load method before taking the first number, or counting starts from 0.
Imports System.IO
Imports System.Text.Encoding
Public Class ClassNo
    Private m_tagNo As Integer
    Private m_itemNo As Integer
    Public Sub tagNoSave()
        Dim f As String = My.Application.Info.DirectoryPath & "\tagno.ini"
        Dim sw As New StreamWriter(f, False, GetEncoding("shift_jis"))
        sw.Write(m_tagNo.ToString)
        sw.Close()
    End Sub

    ''' <summary>
    ''' A missing file is seeded with g_tagObject.getTagMaxNo plus one and written at once; for
    ''' example, max 7 stores 8 and the first tagNewNo returns 9. Non-numeric file content makes
    ''' CInt throw.
    ''' </summary>
    Public Sub tagNoLoad()
        Dim f As String = My.Application.Info.DirectoryPath & "\tagno.ini"
        If My.Computer.FileSystem.FileExists(f) Then
            Dim sr As New StreamReader(f, GetEncoding("shift_jis"))
            Dim strstr As String = sr.ReadToEnd
            sr.Close()
            m_tagNo = CInt(strstr)
        Else
            Dim maxNo As Integer = g_tagObject.getTagMaxNo
            m_tagNo = maxNo + 1
            tagNoSave()
        End If
    End Sub

    ''' <summary>
    ''' Every read uses up a number and rewrites the file, so reading the property twice gives two
    ''' different numbers.
    ''' </summary>
    Public ReadOnly Property tagNewNo() As Integer
        Get
            m_tagNo = m_tagNo + 1
            tagNoSave()
            Return m_tagNo
        End Get
    End Property

    Public Sub itemNoSave()
        Dim f As String = My.Application.Info.DirectoryPath & "\itemno.ini"
        Dim sw As New StreamWriter(f, False, GetEncoding("shift_jis"))
        sw.Write(m_itemNo.ToString)
        sw.Close()
    End Sub

    ''' <summary>
    ''' A missing file starts the counter at 0 without writing it; the first itemNewNo returns 1 and
    ''' creates the file.
    ''' </summary>
    Public Sub itemNoLoad()
        Dim f As String = My.Application.Info.DirectoryPath & "\itemno.ini"
        If My.Computer.FileSystem.FileExists(f) Then
            Dim sr As New StreamReader(f, GetEncoding("shift_jis"))
            Dim strstr As String = sr.ReadToEnd
            sr.Close()
            m_itemNo = CInt(strstr)
        Else
            m_itemNo = 0
        End If
    End Sub

    Public ReadOnly Property itemNewNo() As Integer
        Get
            m_itemNo = m_itemNo + 1
            itemNoSave()
            Return m_itemNo
        End Get
    End Property
End Class
