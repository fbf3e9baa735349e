Imports System.Drawing

''' <summary>
''' The rows, nodes and menu entries the jobs act on, and executable scripts that record their runs.
''' </summary>
Public Module Jobs
    Public ReadOnly Scratch As String = Path.Combine(Path.GetTempPath(), "tl-jobs")

    Public Function Tags() As ClassKeyword.tagdata()
        Return {Data.Tag(1, "仕事", _folder:=True), Data.Tag(2, "資料", 1), Data.Tag(3, "趣味")}
    End Function

    Public Sub Press(ByVal _main As Form1, ByVal _title As String, Optional ByVal _button As MouseButtons = MouseButtons.Left)
        Cmd.Press(_main.ListViewView, _button, Row(_main, _title).Bounds)
    End Sub

    ''' <summary>
    ''' A press on the row, then the list's Click or DoubleClick.
    ''' </summary>
    Public Sub Click(ByVal _main As Form1, ByVal _title As String, Optional ByVal _event As String = "OnClick")
        Press(_main, _title)
        Cmd.Raise(_main.ListViewView, _event, EventArgs.Empty)
    End Sub

    Public Sub RightClick(ByVal _main As Form1, ByVal _tag As String)
        Cmd.Press(_main.TreeViewKeyword, MouseButtons.Right, Node(_main.TreeViewKeyword.Nodes, _tag).Bounds)
    End Sub

    Public Function Row(ByVal _main As Form1, ByVal _title As String) As ListViewItem
        Return _main.ListViewView.Items.Cast(Of ListViewItem).First(Function(i) i.Text = _title)
    End Function

    ''' <summary>
    ''' Every node under _nodes, each before its children.
    ''' </summary>
    Public Iterator Function All(ByVal _nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        For Each n As TreeNode In _nodes
            Yield n
            For Each c As TreeNode In All(n.Nodes)
                Yield c
            Next
        Next
    End Function

    Public Function Node(ByVal _nodes As TreeNodeCollection, ByVal _text As String) As TreeNode
        Return All(_nodes).FirstOrDefault(Function(n) n.Text = _text)
    End Function

    Public Function Entry(ByVal _menu As ToolStripDropDownItem, ByVal ParamArray _path() As String) As ToolStripMenuItem
        For Each text As String In _path
            _menu = _menu.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = text)
        Next
        Return CType(_menu, ToolStripMenuItem)
    End Function

    Public Function Texts(ByVal _menu As ToolStripDropDownItem) As String()
        Return _menu.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>
    ''' Empties the scratch folder, where Script puts its scripts and the tests their files, and
    ''' returns it.
    ''' </summary>
    Public Function Clean() As String
        If Directory.Exists(Scratch) Then Directory.Delete(Scratch, True)
        Directory.CreateDirectory(Scratch)
        Return Scratch
    End Function

    ''' <summary>
    ''' An executable script in the scratch folder that adds a line to its file "runs".
    ''' </summary>
    Public Function Script(ByVal _name As String) As String
        Dim target As String = Path.Combine(Scratch, _name)
        File.WriteAllText(target, "#!/bin/sh" & vbLf & "echo x >> '" & Scratch & "/runs'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x '" & target & "'").WaitForExit()
        Return target
    End Function

    Public Function Ran(ByVal _count As Integer) As Boolean
        Dim runs As String = Path.Combine(Scratch, "runs")
        Return Ui.WaitFor(Function() File.Exists(runs) AndAlso File.ReadAllLines(runs).Length = _count)
    End Function
End Module
