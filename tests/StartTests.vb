''' <summary>
''' Opens the main form over a fresh data folder with three tags and one item, then checks the item
''' lookup, the keyword tree, both condition menus and the restored window position. It then closes
''' the form and checks that the position and a main.bak backup were written.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartLoadsDataBuildsTreeAndMenusAndSavesOnClose()
        Ui.Run(Sub()
                   ' Tag 2 is a child of folder tag 1, and the item's keyword _2_ refers to it.
                   Data.Fresh({Data.Tag(1, "仕事", _folder:=True), Data.Tag(2, "資料", 1), Data.Tag(3, "趣味")},
                              {Data.Item("http://example.com/", "例", ClassMainData.fileShurui.url, "_2_")})
                   My.MySettings.Default.formLeft = 40
                   My.MySettings.Default.formTop = 30
                   Dim main As Form1 = Data.ShowMain()

                   Assert.Equal("例", g_mainobject.getObject("http://example.com/").title)
                   Assert.Equal({"仕事", "趣味"}, main.TreeViewKeyword.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                   Assert.Equal("資料", main.TreeViewKeyword.Nodes(0).Nodes(0).Text)
                   Assert.Equal("k2", main.TreeViewKeyword.Nodes(0).Nodes(0).Tag)
                   Dim menu1 As List(Of String) = main.ToolStripDropDownButtonJouken1.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToList()
                   Assert.Equal({"(なし)", "(履歴)", "仕事", "趣味", "(全件)"}, menu1)
                   Assert.Equal("資料", CType(main.ToolStripDropDownButtonJouken1.DropDownItems(2), ToolStripMenuItem).DropDownItems(0).Text)
                   Assert.Equal(5, main.ToolStripDropDownButtonJouken2.DropDownItems.Count)
                   Assert.Equal(40, main.Left)

                   main.Left = 70
                   main.Close()
                   Assert.Equal(70, My.MySettings.Default.formLeft)
                   Assert.True(File.Exists(Path.Combine(Data.Folder, "main.bak")))
                   ' Any dialog during load or close would be cancelled and recorded here, so none
                   ' may appear.
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

End Class
