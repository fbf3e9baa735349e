<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormKeywordSeiri
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormKeywordSeiri))
        Me.TreeViewKeyword = New System.Windows.Forms.TreeView
        Me.ContextMenuStripKeyword = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.割当ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.フォルダの新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.キーワードタグの新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.名前の変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.種類の変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.切り取りVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.張り付けVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageListKeyword = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.新規タグフォルダToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.新規タグの作成ToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PanelInfo = New System.Windows.Forms.Panel
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.LabelTitle = New System.Windows.Forms.Label
        Me.ListViewKeyword = New System.Windows.Forms.ListView
        Me.ContextMenuStripDelete = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.ContextMenuStripKeyword.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.PanelInfo.SuspendLayout()
        Me.ContextMenuStripDelete.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeViewKeyword
        '
        Me.TreeViewKeyword.AllowDrop = True
        Me.TreeViewKeyword.ContextMenuStrip = Me.ContextMenuStripKeyword
        Me.TreeViewKeyword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewKeyword.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TreeViewKeyword.ImageIndex = 0
        Me.TreeViewKeyword.ImageList = Me.ImageListKeyword
        Me.TreeViewKeyword.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TreeViewKeyword.ItemHeight = 23
        Me.TreeViewKeyword.Location = New System.Drawing.Point(0, 25)
        Me.TreeViewKeyword.Name = "TreeViewKeyword"
        Me.TreeViewKeyword.SelectedImageIndex = 0
        Me.TreeViewKeyword.Size = New System.Drawing.Size(430, 513)
        Me.TreeViewKeyword.TabIndex = 0
        '
        'ContextMenuStripKeyword
        '
        Me.ContextMenuStripKeyword.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.割当ToolStripMenuItem1, Me.ToolStripSeparator4, Me.フォルダの新規作成ToolStripMenuItem, Me.キーワードタグの新規作成ToolStripMenuItem, Me.ToolStripSeparator1, Me.名前の変更ToolStripMenuItem, Me.種類の変更ToolStripMenuItem, Me.削除ToolStripMenuItem, Me.ToolStripSeparator2, Me.切り取りVToolStripMenuItem, Me.張り付けVToolStripMenuItem})
        Me.ContextMenuStripKeyword.Name = "ContextMenuStripKeyword"
        Me.ContextMenuStripKeyword.Size = New System.Drawing.Size(239, 220)
        '
        '割当ToolStripMenuItem1
        '
        Me.割当ToolStripMenuItem1.Name = "割当ToolStripMenuItem1"
        Me.割当ToolStripMenuItem1.Size = New System.Drawing.Size(238, 22)
        Me.割当ToolStripMenuItem1.Text = "キーワードタグの割当(&R)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(235, 6)
        '
        'フォルダの新規作成ToolStripMenuItem
        '
        Me.フォルダの新規作成ToolStripMenuItem.Image = CType(resources.GetObject("フォルダの新規作成ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.フォルダの新規作成ToolStripMenuItem.Name = "フォルダの新規作成ToolStripMenuItem"
        Me.フォルダの新規作成ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.フォルダの新規作成ToolStripMenuItem.Text = "フォルダの新規作成(&F)"
        '
        'キーワードタグの新規作成ToolStripMenuItem
        '
        Me.キーワードタグの新規作成ToolStripMenuItem.Image = CType(resources.GetObject("キーワードタグの新規作成ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.キーワードタグの新規作成ToolStripMenuItem.Name = "キーワードタグの新規作成ToolStripMenuItem"
        Me.キーワードタグの新規作成ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.キーワードタグの新規作成ToolStripMenuItem.Text = "キーワードタグの新規作成(&K)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(235, 6)
        '
        '名前の変更ToolStripMenuItem
        '
        Me.名前の変更ToolStripMenuItem.Name = "名前の変更ToolStripMenuItem"
        Me.名前の変更ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.名前の変更ToolStripMenuItem.Text = "名前の変更(&M)"
        '
        '種類の変更ToolStripMenuItem
        '
        Me.種類の変更ToolStripMenuItem.Name = "種類の変更ToolStripMenuItem"
        Me.種類の変更ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.種類の変更ToolStripMenuItem.Text = "種類の変更(&S)"
        '
        '削除ToolStripMenuItem
        '
        Me.削除ToolStripMenuItem.Image = CType(resources.GetObject("削除ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        Me.削除ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.削除ToolStripMenuItem.Text = "削除(&D)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(235, 6)
        '
        '切り取りVToolStripMenuItem
        '
        Me.切り取りVToolStripMenuItem.Name = "切り取りVToolStripMenuItem"
        Me.切り取りVToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.切り取りVToolStripMenuItem.Text = "切り取り(&T)"
        '
        '張り付けVToolStripMenuItem
        '
        Me.張り付けVToolStripMenuItem.Name = "張り付けVToolStripMenuItem"
        Me.張り付けVToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.張り付けVToolStripMenuItem.Text = "貼り付け(&P)"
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
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規タグフォルダToolStripButton, Me.新規タグの作成ToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(619, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        '新規タグフォルダToolStripButton
        '
        Me.新規タグフォルダToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.新規タグフォルダToolStripButton.Image = CType(resources.GetObject("新規タグフォルダToolStripButton.Image"), System.Drawing.Image)
        Me.新規タグフォルダToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.新規タグフォルダToolStripButton.Name = "新規タグフォルダToolStripButton"
        Me.新規タグフォルダToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.新規タグフォルダToolStripButton.Text = "新規タグフォルダの作成"
        '
        '新規タグの作成ToolStripButton
        '
        Me.新規タグの作成ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.新規タグの作成ToolStripButton.Image = CType(resources.GetObject("新規タグの作成ToolStripButton.Image"), System.Drawing.Image)
        Me.新規タグの作成ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.新規タグの作成ToolStripButton.Name = "新規タグの作成ToolStripButton"
        Me.新規タグの作成ToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.新規タグの作成ToolStripButton.Text = "新規タグの作成"
        '
        'PanelInfo
        '
        Me.PanelInfo.Controls.Add(Me.ButtonOk)
        Me.PanelInfo.Controls.Add(Me.LabelTitle)
        Me.PanelInfo.Controls.Add(Me.ListViewKeyword)
        Me.PanelInfo.Controls.Add(Me.Label1)
        Me.PanelInfo.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelInfo.Location = New System.Drawing.Point(430, 25)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(189, 513)
        Me.PanelInfo.TabIndex = 2
        '
        'ButtonOk
        '
        Me.ButtonOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Location = New System.Drawing.Point(53, 479)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(100, 29)
        Me.ButtonOk.TabIndex = 2
        Me.ButtonOk.Text = "OK"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'LabelTitle
        '
        Me.LabelTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelTitle.Location = New System.Drawing.Point(6, 311)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(180, 117)
        Me.LabelTitle.TabIndex = 1
        Me.LabelTitle.Text = "Label1"
        '
        'ListViewKeyword
        '
        Me.ListViewKeyword.ContextMenuStrip = Me.ContextMenuStripDelete
        Me.ListViewKeyword.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListViewKeyword.LargeImageList = Me.ImageListKeyword
        Me.ListViewKeyword.Location = New System.Drawing.Point(0, 27)
        Me.ListViewKeyword.Name = "ListViewKeyword"
        Me.ListViewKeyword.Size = New System.Drawing.Size(189, 265)
        Me.ListViewKeyword.TabIndex = 0
        Me.ListViewKeyword.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStripDelete
        '
        Me.ContextMenuStripDelete.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.削除DToolStripMenuItem})
        Me.ContextMenuStripDelete.Name = "ContextMenuStripDelete"
        Me.ContextMenuStripDelete.Size = New System.Drawing.Size(120, 26)
        '
        '削除DToolStripMenuItem
        '
        Me.削除DToolStripMenuItem.Name = "削除DToolStripMenuItem"
        Me.削除DToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.削除DToolStripMenuItem.Text = "削除(&D)"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 27)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "登録済みキーワード"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FormKeywordSeiri
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(619, 538)
        Me.Controls.Add(Me.TreeViewKeyword)
        Me.Controls.Add(Me.PanelInfo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MinimumSize = New System.Drawing.Size(635, 575)
        Me.Name = "FormKeywordSeiri"
        Me.Text = "キーワード"
        Me.TopMost = True
        Me.ContextMenuStripKeyword.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.PanelInfo.ResumeLayout(False)
        Me.ContextMenuStripDelete.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TreeViewKeyword As System.Windows.Forms.TreeView
    Friend WithEvents ImageListKeyword As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStripKeyword As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 割当ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents フォルダの新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents キーワードタグの新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 名前の変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 種類の変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 切り取りVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 張り付けVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents ListViewKeyword As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents 新規タグフォルダToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents 新規タグの作成ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStripDelete As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 削除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
