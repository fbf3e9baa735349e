Imports System.Drawing
Imports Microsoft.Win32

Public Class LibraryTests

    <Fact>
    Public Sub ComparerSortsNumbersTextAndDatesBothWays()
        ' The lambda puts each text in the second sub-item of a ListViewItem, sorts on column 1
        ' with the given type and direction, and reads the texts back.
        Dim sorted = Function(type As Integer, asc As Boolean, texts As String())
                         Dim rows As Object() = texts.Select(Function(t) New ListViewItem({"", t})).ToArray()
                         Array.Sort(rows, New ListViewItemComparer(1, type, asc))
                         Return rows.Select(Function(r) CType(r, ListViewItem).SubItems(1).Text).ToArray()
                     End Function
        ' Type 1 is expected to compare numbers by value; as text, "10" would come before "2".
        Assert.Equal({"2", "9", "10"}, sorted(1, True, {"10", "2", "9"}))
        Assert.Equal({"10", "9", "2"}, sorted(1, False, {"2", "10", "9"}))
        ' Type 2 is expected to order by length and then by text: "b" and "c" have one character,
        ' "a1" two and "file10" six, and descending reverses the whole order.
        Assert.Equal({"b", "c", "a1", "file10"}, sorted(2, True, {"file10", "a1", "c", "b"}))
        Assert.Equal({"file10", "a1", "c", "b"}, sorted(2, False, {"b", "a1", "file10", "c"}))
        Assert.Equal({"2023-12-31", "2024-01-02", "2024-02-01"}, sorted(3, True, {"2024-01-02", "2024-02-01", "2023-12-31"}))
        Assert.Equal({"2024-02-01", "2024-01-02", "2023-12-31"}, sorted(3, False, {"2023-12-31", "2024-02-01", "2024-01-02"}))
    End Sub

    <Fact>
    Public Sub ThumbnailKeepsAspectCentredAndFrameIsSilverOnWhite()
        Dim colour = Function(img As Image, x As Integer, y As Integer) CType(img, Bitmap).GetPixel(x, y).ToArgb()
        Using wide As New Bitmap(200, 100), g As Graphics = Graphics.FromImage(wide)
            g.Clear(Color.Red)
            ' The 200×100 red picture in a 100×100 box keeps its 2:1 ratio, becoming 100×50
            ' centred at y 25 to 75, so rows 20 and 80 show the blue background while x 1 stays
            ' red.
            Dim th As Image = CreateThumbnailclass.createTh(wide, 100, 100, 1, Color.Blue)
            Assert.Equal(New Size(100, 100), th.Size)
            Assert.Equal({Color.Blue, Color.Red, Color.Red, Color.Red, Color.Blue}.Select(Function(c) c.ToArgb()),
                         {20, 30, 50, 70, 80}.Select(Function(y) colour(th, 50, y)))
            Assert.Equal(Color.Red.ToArgb(), colour(th, 1, 50))
        End Using
        Using small As New Bitmap(20, 20), g As Graphics = Graphics.FromImage(small)
            g.Clear(Color.Green)
            ' The 20×20 picture is expected unscaled and centred at (100 − 20) / 2 = 40, so green
            ' covers 40 to 59: 47 is inside, 60 is white, and silver lies on the edges.
            Dim framed As Image = CreateThumbnailclass.wakutuki(100, 100, small)
            Assert.Equal({Color.Silver, Color.Silver, Color.White, Color.Green, Color.White}.Select(Function(c) c.ToArgb()),
                         {colour(framed, 0, 50), colour(framed, 98, 50), colour(framed, 5, 5), colour(framed, 47, 47), colour(framed, 60, 60)})
        End Using
    End Sub

    <Fact>
    Public Sub PageInfoReadsCharsetTitleDescriptionAndIcon()
        Dim pages As New Dictionary(Of String, Byte()) From {
            {"/a.html", System.Text.Encoding.UTF8.GetBytes("<html><head><META http-equiv=""Content-Type"" content=""text/html; charset=utf-8"">" &
                "<title>Foo" & vbCrLf & "Bar</title><meta name=""description"" content=""説明です"">" &
                "<link rel=""shortcut icon"" href=""/img/fav.ico""></head></html>")},
            {"/d/b.html", System.Text.Encoding.GetEncoding("shift_jis").GetBytes("<title>日本語" & vbLf & "題</title>" & vbLf &
                "<meta content='概要' name='description'>" & vbLf & "<link rel=""shortcut icon"" href=""fav.ico"">")},
            {"/c.html", System.Text.Encoding.UTF8.GetBytes("<meta charset=""UTF-8""><title>題名</title>")}}
        ' Page a sets its charset with http-equiv, b has none and is Shift_JIS, and c uses meta
        ' charset; titles split by line breaks come back joined, and icons resolve from the root
        ' for a and from /d/ for b.
        Using site As New TestSite(pages)
            Dim a As New ClasshtmlInfo(site.Url & "a.html")
            Assert.Equal({"FooBar", "説明です", site.Url & "img/fav.ico"}, {a.title, a.description, a.icon})
            Dim b As New ClasshtmlInfo(site.Url & "d/b.html")
            Assert.Equal({"日本語題", "概要", site.Url & "d/fav.ico"}, {b.title, b.description, b.icon})
            Assert.Equal("題名", New ClasshtmlInfo(site.Url & "c.html").title)
        End Using
    End Sub

    <Fact>
    Public Sub SampleReadsTheUninstallKey()
        Const root As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
        ' If SOFTWARE\Microsoft was missing, CreateSubKey makes the whole path, so cleanup deletes
        ' from there; otherwise only the test key goes.
        Dim made As Boolean = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft") Is Nothing
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(root & "\TagLauncherTest")
            key.SetValue("DisplayName", "タグランチャー")
        End Using
        Try
            ' The test passes when Sample.Main does not throw, and Finally removes the key either
            ' way.
            Sample.Main()
        Finally
            Registry.LocalMachine.DeleteSubKeyTree(If(made, "SOFTWARE\Microsoft", root & "\TagLauncherTest"))
        End Try
    End Sub

End Class
