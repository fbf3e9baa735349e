''' <summary>
''' Orders ListView items by the text of one column for a ListView sort. The type code picks how the
''' text is read: 1 as integers, 2 as text with shorter strings first, and 3 as dates. When asc is
''' False the result is reversed, and any other type code compares as equal.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    ''' <summary>
    ''' Index of the sub-item compared; 0 is the item's own text.
    ''' </summary>
    Private _column As Integer
    Private _type As Integer
    Private _asc As Boolean

    Public Sub New(ByVal col As Integer, ByVal sourcetype As Integer, ByVal asc As Boolean)
        _column = col
        _type = sourcetype
        _asc = asc
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        '対象の入力値をListViewItemにキャスト
        Dim itemx As ListViewItem = DirectCast(x, ListViewItem)
        Dim itemy As ListViewItem = DirectCast(y, ListViewItem)
        'カラムの値を取得
        If itemx Is Nothing OrElse itemy Is Nothing Then
            ' A missing item counts as equal to anything.
            Return 0
        End If

        'クリックした列の並び替えの型により返す返還値の切り分け
        Select Case _type
            Case 1
                ' CInt throws on text that cannot be read as a number.
                Dim valx As Integer = CInt(itemx.SubItems.Item(_column).Text)
                Dim valy As Integer = CInt(itemy.SubItems.Item(_column).Text)

                If valx > valy Then
                    If _asc = True Then                               '昇順
                        Return 1
                    Else
                        Return -1
                    End If
                ElseIf valx = valy Then
                    Return 0
                ElseIf valx < valy Then
                    If _asc = True Then
                        Return -1
                        '昇順
                    Else
                        Return 1
                    End If
                End If

            Case 3
                Dim valx As String = itemx.SubItems.Item(_column).Text
                Dim valy As String = itemy.SubItems.Item(_column).Text

                If _asc = True Then                      '昇順
                    ' CDate reads the text with the current culture's date format.
                    Return Date.Compare(CDate(valx), CDate(valy))
                Else
                    Return -1 * (Date.Compare(CDate(valx), CDate(valy)))
                End If

            Case 2
                Dim valx As String = itemx.SubItems.Item(_column).Text
                Dim valy As String = itemy.SubItems.Item(_column).Text
                ' Length decides first, so "9" sorts before "10" in ascending order; equal lengths
                ' fall back to String.Compare, e.g. "12" before "20".
                Dim lenx As Integer = valx.Length
                Dim leny As Integer = valy.Length
                If lenx > leny Then
                    If _asc = True Then                      '昇順
                        Return 1
                    Else
                        Return -1
                    End If
                ElseIf lenx = leny Then
                    If _asc = True Then
                        Return String.Compare(valx, valy)
                    Else
                        Return -1 * (String.Compare(valx, valy))
                    End If
                ElseIf lenx < leny Then
                    If _asc = True Then
                        Return -1                                '昇順
                    Else
                        Return 1
                    End If
                End If
        End Select

    End Function


End Class
