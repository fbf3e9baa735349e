Partial Class Form1
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripDropDownButtonMenu = New System.Windows.Forms.ToolStripDropDownButton
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.フォルダDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.URLUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemMono = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemKeywordtagEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ツールバーフルTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ツールバーコンパクトToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.リストビューフルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemTopmost = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.helpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプF1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.バージョン情報VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripDropDownButtonJouken1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripDropDownButtonJouken2 = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripTextBoxSearch = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripButtonStop = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDropDownButtonList = New System.Windows.Forms.ToolStripDropDownButton
        Me.PanelBase = New System.Windows.Forms.Panel
        Me.ListViewView = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuStripView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.開くOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.保存されている場所を開くPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGazouFull = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.コピーCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.すべて選択ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageListList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.ToolStripDropDownButtonGroup = New System.Windows.Forms.ToolStripDropDownButton
        Me.なしToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.登録日ごとToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.購買日ごとToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.アクセス日ごとToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripDropDownButtonThumbnail = New System.Windows.Forms.ToolStripDropDownButton
        Me.アイコン表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.サムネイル表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonFileEntry = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonFolderEntry = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonURLEntry = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonmonoEntry = New System.Windows.Forms.ToolStripButton
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.PanelKeyword = New System.Windows.Forms.Panel
        Me.TreeViewKeyword = New System.Windows.Forms.TreeView
        Me.ContextMenuStripKeyword = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.割当ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.フォルダの新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.キーワードタグの新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.名前の変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.種類の変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.切り取りVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.張り付けVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageListKeyword = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelInfo = New System.Windows.Forms.Panel
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.ListViewTag = New System.Windows.Forms.ListView
        Me.ContextMenuStripTagKaijo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.削除DToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.LabelAccess = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.DateTimePickerBuy = New System.Windows.Forms.DateTimePicker
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.DateTimePickerEntry = New System.Windows.Forms.DateTimePicker
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TextBoxComent = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TextBoxPath = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TextBoxTitle = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PictureBoxImage = New System.Windows.Forms.PictureBox
        Me.ImageListBig = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStripNotify = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemEnd = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1.SuspendLayout()
        Me.PanelBase.SuspendLayout()
        Me.ContextMenuStripView.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.PanelKeyword.SuspendLayout()
        Me.ContextMenuStripKeyword.SuspendLayout()
        Me.PanelInfo.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.ContextMenuStripTagKaijo.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBoxImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripNotify.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButtonMenu, Me.ToolStripDropDownButtonJouken1, Me.ToolStripSeparator4, Me.ToolStripDropDownButtonJouken2, Me.ToolStripTextBoxSearch, Me.ToolStripButtonStop, Me.ToolStripDropDownButtonList})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(800, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripDropDownButtonMenu
        '
        Me.ToolStripDropDownButtonMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.フォルダDToolStripMenuItem, Me.URLUToolStripMenuItem, Me.ToolStripMenuItemMono, Me.ToolStripSeparator11, Me.ToolStripMenuItemKeywordtagEdit, Me.ToolStripSeparator7, Me.ToolStripMenuItem1, Me.ToolStripMenuItemTopmost, Me.ToolStripSeparator6, Me.helpToolStripMenuItem1, Me.ToolStripSeparator8, Me.終了XToolStripMenuItem})
        Me.ToolStripDropDownButtonMenu.Name = "ToolStripDropDownButtonMenu"
        Me.ToolStripDropDownButtonMenu.Size = New System.Drawing.Size(53, 22)
        Me.ToolStripDropDownButtonMenu.Text = "メニュー"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'フォルダDToolStripMenuItem
        '
        Me.フォルダDToolStripMenuItem.Name = "フォルダDToolStripMenuItem"
        Me.フォルダDToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.フォルダDToolStripMenuItem.Text = "フォルダ(&D)"
        '
        'URLUToolStripMenuItem
        '
        Me.URLUToolStripMenuItem.Name = "URLUToolStripMenuItem"
        Me.URLUToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.URLUToolStripMenuItem.Text = "URL(&U)"
        '
        'ToolStripMenuItemMono
        '
        Me.ToolStripMenuItemMono.Name = "ToolStripMenuItemMono"
        Me.ToolStripMenuItemMono.Size = New System.Drawing.Size(178, 22)
        Me.ToolStripMenuItemMono.Text = "物品"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(175, 6)
        '
        'ToolStripMenuItemKeywordtagEdit
        '
        Me.ToolStripMenuItemKeywordtagEdit.Name = "ToolStripMenuItemKeywordtagEdit"
        Me.ToolStripMenuItemKeywordtagEdit.Size = New System.Drawing.Size(178, 22)
        Me.ToolStripMenuItemKeywordtagEdit.Text = "キーワードタグの編集"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(175, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ツールバーフルTToolStripMenuItem, Me.ツールバーコンパクトToolStripMenuItem, Me.ToolStripSeparator3, Me.リストビューフルFToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(178, 22)
        Me.ToolStripMenuItem1.Text = "表示モード"
        '
        'ツールバーフルTToolStripMenuItem
        '
        Me.ツールバーフルTToolStripMenuItem.Name = "ツールバーフルTToolStripMenuItem"
        Me.ツールバーフルTToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ツールバーフルTToolStripMenuItem.Text = "ツールバーフル(&T)"
        '
        'ツールバーコンパクトToolStripMenuItem
        '
        Me.ツールバーコンパクトToolStripMenuItem.Name = "ツールバーコンパクトToolStripMenuItem"
        Me.ツールバーコンパクトToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ツールバーコンパクトToolStripMenuItem.Text = "ツールバーコンパクト"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(169, 6)
        '
        'リストビューフルFToolStripMenuItem
        '
        Me.リストビューフルFToolStripMenuItem.Name = "リストビューフルFToolStripMenuItem"
        Me.リストビューフルFToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.リストビューフルFToolStripMenuItem.Text = "リストビューフル(&F)"
        '
        'ToolStripMenuItemTopmost
        '
        Me.ToolStripMenuItemTopmost.Name = "ToolStripMenuItemTopmost"
        Me.ToolStripMenuItemTopmost.Size = New System.Drawing.Size(178, 22)
        Me.ToolStripMenuItemTopmost.Text = "常に手前"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(175, 6)
        '
        'helpToolStripMenuItem1
        '
        Me.helpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ヘルプF1ToolStripMenuItem, Me.ToolStripSeparator10, Me.バージョン情報VToolStripMenuItem})
        Me.helpToolStripMenuItem1.Name = "helpToolStripMenuItem1"
        Me.helpToolStripMenuItem1.Size = New System.Drawing.Size(178, 22)
        Me.helpToolStripMenuItem1.Text = "ヘルプ(&H)"
        '
        'ヘルプF1ToolStripMenuItem
        '
        Me.ヘルプF1ToolStripMenuItem.Name = "ヘルプF1ToolStripMenuItem"
        Me.ヘルプF1ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ヘルプF1ToolStripMenuItem.Text = "ヘルプ(&F1)"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(163, 6)
        '
        'バージョン情報VToolStripMenuItem
        '
        Me.バージョン情報VToolStripMenuItem.Name = "バージョン情報VToolStripMenuItem"
        Me.バージョン情報VToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.バージョン情報VToolStripMenuItem.Text = "バージョン情報(&V)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(175, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        'ToolStripDropDownButtonJouken1
        '
        Me.ToolStripDropDownButtonJouken1.Name = "ToolStripDropDownButtonJouken1"
        Me.ToolStripDropDownButtonJouken1.Size = New System.Drawing.Size(50, 22)
        Me.ToolStripDropDownButtonJouken1.Text = "(なし)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripDropDownButtonJouken2
        '
        Me.ToolStripDropDownButtonJouken2.Name = "ToolStripDropDownButtonJouken2"
        Me.ToolStripDropDownButtonJouken2.Size = New System.Drawing.Size(50, 22)
        Me.ToolStripDropDownButtonJouken2.Text = "(なし)"
        '
        'ToolStripTextBoxSearch
        '
        Me.ToolStripTextBoxSearch.Name = "ToolStripTextBoxSearch"
        Me.ToolStripTextBoxSearch.Size = New System.Drawing.Size(100, 25)
        ' Mono 6.8 lays a ToolStripTextBox out at zero width unless its box has a minimum width.
        Me.ToolStripTextBoxSearch.TextBox.MinimumSize = New System.Drawing.Size(100, 0)
        '
        'ToolStripButtonStop
        '
        Me.ToolStripButtonStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonStop.Name = "ToolStripButtonStop"
        Me.ToolStripButtonStop.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripButtonStop.Text = "中止"
        Me.ToolStripButtonStop.Visible = False
        '
        'ToolStripDropDownButtonList
        '
        Me.ToolStripDropDownButtonList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonList.Name = "ToolStripDropDownButtonList"
        Me.ToolStripDropDownButtonList.Size = New System.Drawing.Size(42, 22)
        Me.ToolStripDropDownButtonList.Text = "結果"
        '
        'PanelBase
        '
        Me.PanelBase.Controls.Add(Me.ListViewView)
        Me.PanelBase.Controls.Add(Me.ToolStrip2)
        Me.PanelBase.Controls.Add(Me.ToolStrip3)
        Me.PanelBase.Controls.Add(Me.Splitter1)
        Me.PanelBase.Controls.Add(Me.PanelKeyword)
        Me.PanelBase.Controls.Add(Me.PanelInfo)
        Me.PanelBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBase.Location = New System.Drawing.Point(0, 25)
        Me.PanelBase.Name = "PanelBase"
        Me.PanelBase.Size = New System.Drawing.Size(800, 475)
        Me.PanelBase.TabIndex = 1
        '
        'ListViewView
        '
        Me.ListViewView.AllowDrop = True
        Me.ListViewView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.ListViewView.ContextMenuStrip = Me.ContextMenuStripView
        Me.ListViewView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewView.HideSelection = False
        Me.ListViewView.LargeImageList = Me.ImageListList
        Me.ListViewView.Location = New System.Drawing.Point(203, 50)
        Me.ListViewView.Name = "ListViewView"
        Me.ListViewView.Size = New System.Drawing.Size(337, 425)
        Me.ListViewView.SmallImageList = Me.ImageListList
        Me.ListViewView.TabIndex = 0
        Me.ListViewView.UseCompatibleStateImageBehavior = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "タイトル"
        Me.ColumnHeader1.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "パス"
        Me.ColumnHeader2.Width = 200
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "種類"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "タグ"
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "コメント"
        Me.ColumnHeader5.Width = 150
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "番号"
        '
        'ContextMenuStripView
        '
        Me.ContextMenuStripView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開くOToolStripMenuItem, Me.保存されている場所を開くPToolStripMenuItem, Me.ToolStripMenuItemGazouFull, Me.ToolStripSeparator1, Me.コピーCToolStripMenuItem, Me.削除DToolStripMenuItem, Me.ToolStripSeparator2, Me.すべて選択ToolStripMenuItem2, Me.ToolStripSeparator16, Me.編集ToolStripMenuItem})
        Me.ContextMenuStripView.Name = "ContextMenuStripView"
        Me.ContextMenuStripView.Size = New System.Drawing.Size(227, 176)
        '
        '開くOToolStripMenuItem
        '
        Me.開くOToolStripMenuItem.Name = "開くOToolStripMenuItem"
        Me.開くOToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.開くOToolStripMenuItem.Text = "開く(&O)"
        '
        '保存されている場所を開くPToolStripMenuItem
        '
        Me.保存されている場所を開くPToolStripMenuItem.Name = "保存されている場所を開くPToolStripMenuItem"
        Me.保存されている場所を開くPToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.保存されている場所を開くPToolStripMenuItem.Text = "保存されている場所を開く(&P)"
        '
        'ToolStripMenuItemGazouFull
        '
        Me.ToolStripMenuItemGazouFull.Name = "ToolStripMenuItemGazouFull"
        Me.ToolStripMenuItemGazouFull.Size = New System.Drawing.Size(226, 22)
        Me.ToolStripMenuItemGazouFull.Text = "画像"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(223, 6)
        '
        'コピーCToolStripMenuItem
        '
        Me.コピーCToolStripMenuItem.Name = "コピーCToolStripMenuItem"
        Me.コピーCToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.コピーCToolStripMenuItem.Text = "コピー(&C)"
        '
        '削除DToolStripMenuItem
        '
        Me.削除DToolStripMenuItem.Name = "削除DToolStripMenuItem"
        Me.削除DToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.削除DToolStripMenuItem.Text = "削除(&D)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(223, 6)
        '
        'すべて選択ToolStripMenuItem2
        '
        Me.すべて選択ToolStripMenuItem2.Name = "すべて選択ToolStripMenuItem2"
        Me.すべて選択ToolStripMenuItem2.Size = New System.Drawing.Size(226, 22)
        Me.すべて選択ToolStripMenuItem2.Text = "すべて選択"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(223, 6)
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.編集ToolStripMenuItem.Text = "編集"
        '
        'ImageListList
        '
        Me.ImageListList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButtonGroup, Me.ToolStripSeparator9, Me.ToolStripDropDownButtonThumbnail})
        Me.ToolStrip2.Location = New System.Drawing.Point(203, 25)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(337, 25)
        Me.ToolStrip2.TabIndex = 1
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripDropDownButtonGroup
        '
        Me.ToolStripDropDownButtonGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonGroup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.なしToolStripMenuItem, Me.ToolStripSeparator5, Me.登録日ごとToolStripMenuItem, Me.購買日ごとToolStripMenuItem, Me.アクセス日ごとToolStripMenuItem})
        Me.ToolStripDropDownButtonGroup.Name = "ToolStripDropDownButtonGroup"
        Me.ToolStripDropDownButtonGroup.Size = New System.Drawing.Size(125, 22)
        Me.ToolStripDropDownButtonGroup.Text = "グループ表示（なし）"
        '
        'なしToolStripMenuItem
        '
        Me.なしToolStripMenuItem.Name = "なしToolStripMenuItem"
        Me.なしToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.なしToolStripMenuItem.Text = "なし"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(145, 6)
        '
        '登録日ごとToolStripMenuItem
        '
        Me.登録日ごとToolStripMenuItem.Name = "登録日ごとToolStripMenuItem"
        Me.登録日ごとToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.登録日ごとToolStripMenuItem.Text = "登録日ごと"
        '
        '購買日ごとToolStripMenuItem
        '
        Me.購買日ごとToolStripMenuItem.Name = "購買日ごとToolStripMenuItem"
        Me.購買日ごとToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.購買日ごとToolStripMenuItem.Text = "購買日ごと"
        '
        'アクセス日ごとToolStripMenuItem
        '
        Me.アクセス日ごとToolStripMenuItem.Name = "アクセス日ごとToolStripMenuItem"
        Me.アクセス日ごとToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.アクセス日ごとToolStripMenuItem.Text = "アクセス日ごと"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripDropDownButtonThumbnail
        '
        Me.ToolStripDropDownButtonThumbnail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonThumbnail.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.アイコン表示ToolStripMenuItem, Me.サムネイル表示ToolStripMenuItem})
        Me.ToolStripDropDownButtonThumbnail.Name = "ToolStripDropDownButtonThumbnail"
        Me.ToolStripDropDownButtonThumbnail.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripDropDownButtonThumbnail.Text = "アイコン表示"
        '
        'アイコン表示ToolStripMenuItem
        '
        Me.アイコン表示ToolStripMenuItem.Name = "アイコン表示ToolStripMenuItem"
        Me.アイコン表示ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.アイコン表示ToolStripMenuItem.Text = "アイコン表示"
        '
        'サムネイル表示ToolStripMenuItem
        '
        Me.サムネイル表示ToolStripMenuItem.Name = "サムネイル表示ToolStripMenuItem"
        Me.サムネイル表示ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.サムネイル表示ToolStripMenuItem.Text = "サムネイル表示"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonFileEntry, Me.ToolStripButtonFolderEntry, Me.ToolStripButtonURLEntry, Me.ToolStripSeparator13, Me.ToolStripButtonmonoEntry})
        Me.ToolStrip3.Location = New System.Drawing.Point(203, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(337, 25)
        Me.ToolStrip3.TabIndex = 2
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolStripButtonFileEntry
        '
        Me.ToolStripButtonFileEntry.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonFileEntry.Name = "ToolStripButtonFileEntry"
        Me.ToolStripButtonFileEntry.Size = New System.Drawing.Size(71, 22)
        Me.ToolStripButtonFileEntry.Text = "ファイル登録"
        '
        'ToolStripButtonFolderEntry
        '
        Me.ToolStripButtonFolderEntry.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonFolderEntry.Name = "ToolStripButtonFolderEntry"
        Me.ToolStripButtonFolderEntry.Size = New System.Drawing.Size(71, 22)
        Me.ToolStripButtonFolderEntry.Text = "フォルダ登録"
        '
        'ToolStripButtonURLEntry
        '
        Me.ToolStripButtonURLEntry.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonURLEntry.Name = "ToolStripButtonURLEntry"
        Me.ToolStripButtonURLEntry.Size = New System.Drawing.Size(53, 22)
        Me.ToolStripButtonURLEntry.Text = "URL登録"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonmonoEntry
        '
        Me.ToolStripButtonmonoEntry.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonmonoEntry.Name = "ToolStripButtonmonoEntry"
        Me.ToolStripButtonmonoEntry.Size = New System.Drawing.Size(59, 22)
        Me.ToolStripButtonmonoEntry.Text = "物品登録"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(200, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 475)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'PanelKeyword
        '
        Me.PanelKeyword.Controls.Add(Me.TreeViewKeyword)
        Me.PanelKeyword.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelKeyword.Location = New System.Drawing.Point(0, 0)
        Me.PanelKeyword.Name = "PanelKeyword"
        Me.PanelKeyword.Size = New System.Drawing.Size(200, 475)
        Me.PanelKeyword.TabIndex = 4
        '
        'TreeViewKeyword
        '
        Me.TreeViewKeyword.ContextMenuStrip = Me.ContextMenuStripKeyword
        Me.TreeViewKeyword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewKeyword.HideSelection = False
        Me.TreeViewKeyword.ImageIndex = 0
        Me.TreeViewKeyword.ImageList = Me.ImageListKeyword
        Me.TreeViewKeyword.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewKeyword.Name = "TreeViewKeyword"
        Me.TreeViewKeyword.SelectedImageIndex = 0
        Me.TreeViewKeyword.Size = New System.Drawing.Size(200, 475)
        Me.TreeViewKeyword.TabIndex = 0
        '
        'ContextMenuStripKeyword
        '
        Me.ContextMenuStripKeyword.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.割当ToolStripMenuItem1, Me.ToolStripSeparator12, Me.フォルダの新規作成ToolStripMenuItem, Me.キーワードタグの新規作成ToolStripMenuItem, Me.ToolStripSeparator14, Me.名前の変更ToolStripMenuItem, Me.種類の変更ToolStripMenuItem, Me.削除ToolStripMenuItem, Me.ToolStripSeparator15, Me.切り取りVToolStripMenuItem, Me.張り付けVToolStripMenuItem})
        Me.ContextMenuStripKeyword.Name = "ContextMenuStripKeyword"
        Me.ContextMenuStripKeyword.Size = New System.Drawing.Size(209, 198)
        '
        '割当ToolStripMenuItem1
        '
        Me.割当ToolStripMenuItem1.Name = "割当ToolStripMenuItem1"
        Me.割当ToolStripMenuItem1.Size = New System.Drawing.Size(208, 22)
        Me.割当ToolStripMenuItem1.Text = "割当"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(205, 6)
        '
        'フォルダの新規作成ToolStripMenuItem
        '
        Me.フォルダの新規作成ToolStripMenuItem.Name = "フォルダの新規作成ToolStripMenuItem"
        Me.フォルダの新規作成ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.フォルダの新規作成ToolStripMenuItem.Text = "フォルダの新規作成"
        '
        'キーワードタグの新規作成ToolStripMenuItem
        '
        Me.キーワードタグの新規作成ToolStripMenuItem.Name = "キーワードタグの新規作成ToolStripMenuItem"
        Me.キーワードタグの新規作成ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.キーワードタグの新規作成ToolStripMenuItem.Text = "キーワードタグの新規作成"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(205, 6)
        '
        '名前の変更ToolStripMenuItem
        '
        Me.名前の変更ToolStripMenuItem.Name = "名前の変更ToolStripMenuItem"
        Me.名前の変更ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.名前の変更ToolStripMenuItem.Text = "名前の変更"
        '
        '種類の変更ToolStripMenuItem
        '
        Me.種類の変更ToolStripMenuItem.Name = "種類の変更ToolStripMenuItem"
        Me.種類の変更ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.種類の変更ToolStripMenuItem.Text = "種類の変更"
        '
        '削除ToolStripMenuItem
        '
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        Me.削除ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.削除ToolStripMenuItem.Text = "削除"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(205, 6)
        '
        '切り取りVToolStripMenuItem
        '
        Me.切り取りVToolStripMenuItem.Name = "切り取りVToolStripMenuItem"
        Me.切り取りVToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.切り取りVToolStripMenuItem.Text = "切り取り(&V)"
        '
        '張り付けVToolStripMenuItem
        '
        Me.張り付けVToolStripMenuItem.Name = "張り付けVToolStripMenuItem"
        Me.張り付けVToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.張り付けVToolStripMenuItem.Text = "張り付け(&V)"
        '
        'ImageListKeyword
        '
        Me.ImageListKeyword.ImageStream = CType(resources.GetObject("ImageListKeyword.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListKeyword.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListKeyword.Images.SetKeyName(0, "緑5C.ICO")
        Me.ImageListKeyword.Images.SetKeyName(1, "緑5O.ICO")
        Me.ImageListKeyword.Images.SetKeyName(2, "pink_tag.ico")
        Me.ImageListKeyword.Images.SetKeyName(3, "黄2C.ICO")
        Me.ImageListKeyword.Images.SetKeyName(4, "黄2O.ICO")
        '
        'PanelInfo
        '
        Me.PanelInfo.Controls.Add(Me.GroupBox8)
        Me.PanelInfo.Controls.Add(Me.GroupBox7)
        Me.PanelInfo.Controls.Add(Me.GroupBox6)
        Me.PanelInfo.Controls.Add(Me.GroupBox5)
        Me.PanelInfo.Controls.Add(Me.GroupBox3)
        Me.PanelInfo.Controls.Add(Me.GroupBox4)
        Me.PanelInfo.Controls.Add(Me.GroupBox2)
        Me.PanelInfo.Controls.Add(Me.GroupBox1)
        Me.PanelInfo.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelInfo.Location = New System.Drawing.Point(540, 0)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(260, 475)
        Me.PanelInfo.TabIndex = 5
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.ListViewTag)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 403)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(254, 69)
        Me.GroupBox8.TabIndex = 7
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "割当タグ"
        '
        'ListViewTag
        '
        Me.ListViewTag.ContextMenuStrip = Me.ContextMenuStripTagKaijo
        Me.ListViewTag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewTag.HideSelection = False
        Me.ListViewTag.LargeImageList = Me.ImageListKeyword
        Me.ListViewTag.Location = New System.Drawing.Point(3, 15)
        Me.ListViewTag.Name = "ListViewTag"
        Me.ListViewTag.Size = New System.Drawing.Size(248, 51)
        Me.ListViewTag.SmallImageList = Me.ImageListKeyword
        Me.ListViewTag.TabIndex = 0
        Me.ListViewTag.UseCompatibleStateImageBehavior = False
        Me.ListViewTag.View = System.Windows.Forms.View.SmallIcon
        '
        'ContextMenuStripTagKaijo
        '
        Me.ContextMenuStripTagKaijo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.削除DToolStripMenuItem1})
        Me.ContextMenuStripTagKaijo.Name = "ContextMenuStripTagKaijo"
        Me.ContextMenuStripTagKaijo.Size = New System.Drawing.Size(119, 26)
        '
        '削除DToolStripMenuItem1
        '
        Me.削除DToolStripMenuItem1.Name = "削除DToolStripMenuItem1"
        Me.削除DToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.削除DToolStripMenuItem1.Text = "削除(&D)"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.LabelAccess)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 366)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(254, 34)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "最終アクセス"
        '
        'LabelAccess
        '
        Me.LabelAccess.Location = New System.Drawing.Point(6, 15)
        Me.LabelAccess.Name = "LabelAccess"
        Me.LabelAccess.Size = New System.Drawing.Size(242, 14)
        Me.LabelAccess.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.DateTimePickerBuy)
        Me.GroupBox6.Location = New System.Drawing.Point(132, 321)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(125, 42)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "購入日"
        '
        'DateTimePickerBuy
        '
        Me.DateTimePickerBuy.Location = New System.Drawing.Point(6, 15)
        Me.DateTimePickerBuy.Name = "DateTimePickerBuy"
        Me.DateTimePickerBuy.Size = New System.Drawing.Size(113, 19)
        Me.DateTimePickerBuy.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.DateTimePickerEntry)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 321)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(125, 42)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "登録日"
        '
        'DateTimePickerEntry
        '
        Me.DateTimePickerEntry.Location = New System.Drawing.Point(6, 15)
        Me.DateTimePickerEntry.Name = "DateTimePickerEntry"
        Me.DateTimePickerEntry.Size = New System.Drawing.Size(113, 19)
        Me.DateTimePickerEntry.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBoxComent)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 256)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(254, 62)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "コメント"
        '
        'TextBoxComent
        '
        Me.TextBoxComent.Location = New System.Drawing.Point(6, 15)
        Me.TextBoxComent.Multiline = True
        Me.TextBoxComent.Name = "TextBoxComent"
        Me.TextBoxComent.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxComent.Size = New System.Drawing.Size(242, 41)
        Me.TextBoxComent.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBoxPath)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 211)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(254, 42)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "パス"
        '
        'TextBoxPath
        '
        Me.TextBoxPath.Location = New System.Drawing.Point(6, 15)
        Me.TextBoxPath.Name = "TextBoxPath"
        Me.TextBoxPath.ReadOnly = True
        Me.TextBoxPath.Size = New System.Drawing.Size(242, 19)
        Me.TextBoxPath.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBoxTitle)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 166)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(254, 42)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "表示名"
        '
        'TextBoxTitle
        '
        Me.TextBoxTitle.Location = New System.Drawing.Point(6, 15)
        Me.TextBoxTitle.Name = "TextBoxTitle"
        Me.TextBoxTitle.Size = New System.Drawing.Size(242, 19)
        Me.TextBoxTitle.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBoxImage)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(254, 160)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "画像"
        '
        'PictureBoxImage
        '
        Me.PictureBoxImage.Location = New System.Drawing.Point(7, 15)
        Me.PictureBoxImage.Name = "PictureBoxImage"
        Me.PictureBoxImage.Size = New System.Drawing.Size(240, 138)
        Me.PictureBoxImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxImage.TabIndex = 0
        Me.PictureBoxImage.TabStop = False
        '
        'ImageListBig
        '
        Me.ImageListBig.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListBig.ImageSize = New System.Drawing.Size(128, 128)
        Me.ImageListBig.TransparentColor = System.Drawing.Color.Transparent
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStripNotify
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "タグランチャー"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStripNotify
        '
        Me.ContextMenuStripNotify.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemEnd})
        Me.ContextMenuStripNotify.Name = "ContextMenuStripNotify"
        Me.ContextMenuStripNotify.Size = New System.Drawing.Size(99, 26)
        '
        'ToolStripMenuItemEnd
        '
        Me.ToolStripMenuItemEnd.Name = "ToolStripMenuItemEnd"
        Me.ToolStripMenuItemEnd.Size = New System.Drawing.Size(98, 22)
        Me.ToolStripMenuItemEnd.Text = "終了"
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.PanelBase)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Form1"
        Me.Text = "タグランチャー"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.PanelBase.ResumeLayout(False)
        Me.PanelBase.PerformLayout()
        Me.ContextMenuStripView.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.PanelKeyword.ResumeLayout(False)
        Me.ContextMenuStripKeyword.ResumeLayout(False)
        Me.PanelInfo.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.ContextMenuStripTagKaijo.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBoxImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripNotify.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxImage As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButtonGroup As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents なしToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 登録日ごとToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 購買日ごとToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents アクセス日ごとToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButtonThumbnail As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents アイコン表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents サムネイル表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageListBig As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemMono As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelAccess As System.Windows.Forms.Label
    Friend WithEvents TextBoxComent As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTitle As System.Windows.Forms.TextBox
    Friend WithEvents ListViewTag As System.Windows.Forms.ListView
    Friend WithEvents TextBoxPath As System.Windows.Forms.TextBox
    Friend WithEvents ImageListKeyword As System.Windows.Forms.ImageList
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonFileEntry As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonFolderEntry As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonURLEntry As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonmonoEntry As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemKeywordtagEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PanelKeyword As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TreeViewKeyword As System.Windows.Forms.TreeView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePickerBuy As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerEntry As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToolStripMenuItemGazouFull As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripTagKaijo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 削除DToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripKeyword As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 割当ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents フォルダの新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
