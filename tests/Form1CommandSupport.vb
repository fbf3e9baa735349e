Imports System.Drawing
Imports System.Reflection

''' <summary>
''' Answers for Mono's file dialogs and FormEntry, and raises a control's protected On* method so
''' its event reaches the handlers joined to it.
''' </summary>
Public Module Cmd
    Public Sub Raise(ByVal _control As Object, ByVal _name As String, ByVal _e As EventArgs)
        _control.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public) _
            .First(Function(m) m.Name = _name AndAlso m.GetParameters().Length = 1).Invoke(_control, {_e})
        Application.DoEvents()
    End Sub

    Public Sub Press(ByVal _control As Control, ByVal _button As MouseButtons, ByVal _at As Rectangle, Optional ByVal _event As String = "OnMouseDown")
        Raise(_control, _event, New MouseEventArgs(_button, 1, _at.X + _at.Width \ 2, _at.Y + _at.Height \ 2, 0))
    End Sub

    ''' <summary>
    ''' Mono's OpenFileDialog: the file name box, then its Open button. Where the folder it last
    ''' showed is gone, it opens on the Desktop, and refuses any name while that folder is missing.
    ''' </summary>
    Public Function OpenFile(ByVal _path As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = _path
                   f.AcceptButton.PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' Mono's FolderBrowserDialog: its form's owner takes the path, then its OK button.
    ''' </summary>
    Public Function OpenFolder(ByVal _path As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim owner As Object = f.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
                   CType(owner, FolderBrowserDialog).SelectedPath = _path
                   f.AcceptButton.PerformClick()
                   Return True
               End Function
    End Function

    Public ReadOnly EntryOk As Func(Of Form, Boolean) = Function(f)
                                                            CType(f, FormEntry).ButtonOK.PerformClick()
                                                            Return True
                                                        End Function

    ''' <summary>
    ''' Condition 1 set to (全件) lists every item.
    ''' </summary>
    Public Sub ListAll(ByVal _main As Form1)
        _main.ToolStripDropDownButtonJouken1.DropDownItems.Cast(Of ToolStripItem)().Last().PerformClick()
    End Sub
End Module
