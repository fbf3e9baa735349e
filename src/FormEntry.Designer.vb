<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEntry))
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.DateTimePickerbuy = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.DateTimePickerEntry = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.ListViewKeyword = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ImageListKeyword = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.kaijoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonAddTag = New System.Windows.Forms.ToolStripButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TextBoxComent = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TextBoxTitle = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TextBoxPath = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PictureBoxView = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonFileLoad = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonPictDelete = New System.Windows.Forms.ToolStripButton
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.LabelShurui = New System.Windows.Forms.Label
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
        Me.BackgroundWorkerHtml = New System.ComponentModel.BackgroundWorker
        Me.Panel4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBoxView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStripKeyword.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DateTimePickerbuy)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.DateTimePickerEntry)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.GroupBox5)
        Me.Panel4.Controls.Add(Me.GroupBox4)
        Me.Panel4.Controls.Add(Me.GroupBox3)
        Me.Panel4.Controls.Add(Me.GroupBox2)
        Me.Panel4.Controls.Add(Me.GroupBox1)
        Me.Panel4.Controls.Add(Me.ButtonCancel)
        Me.Panel4.Controls.Add(Me.ButtonOK)
        Me.Panel4.Controls.Add(Me.LabelShurui)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.MinimumSize = New System.Drawing.Size(305, 325)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(875, 364)
        Me.Panel4.TabIndex = 1
        '
        'DateTimePickerbuy
        '
        Me.DateTimePickerbuy.Location = New System.Drawing.Point(425, 283)
        Me.DateTimePickerbuy.Name = "DateTimePickerbuy"
        Me.DateTimePickerbuy.Size = New System.Drawing.Size(140, 19)
        Me.DateTimePickerbuy.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(366, 285)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "購入日"
        '
        'DateTimePickerEntry
        '
        Me.DateTimePickerEntry.Location = New System.Drawing.Point(193, 283)
        Me.DateTimePickerEntry.Name = "DateTimePickerEntry"
        Me.DateTimePickerEntry.Size = New System.Drawing.Size(128, 19)
        Me.DateTimePickerEntry.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(145, 285)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "登録日"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ListViewKeyword)
        Me.GroupBox5.Controls.Add(Me.ToolStrip2)
        Me.GroupBox5.Location = New System.Drawing.Point(435, 9)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(153, 256)
        Me.GroupBox5.TabIndex = 15
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "割当済キーワード"
        '
        'ListViewKeyword
        '
        Me.ListViewKeyword.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListViewKeyword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewKeyword.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListViewKeyword.LargeImageList = Me.ImageListKeyword
        Me.ListViewKeyword.Location = New System.Drawing.Point(3, 40)
        Me.ListViewKeyword.Name = "ListViewKeyword"
        Me.ListViewKeyword.Size = New System.Drawing.Size(147, 213)
        Me.ListViewKeyword.SmallImageList = Me.ImageListKeyword
        Me.ListViewKeyword.TabIndex = 5
        Me.ListViewKeyword.UseCompatibleStateImageBehavior = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "キーワードタグ名"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "ID"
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
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.kaijoToolStripButton, Me.ToolStripButtonAddTag})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 15)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(147, 25)
        Me.ToolStrip2.TabIndex = 6
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'kaijoToolStripButton
        '
        Me.kaijoToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.kaijoToolStripButton.Enabled = False
        Me.kaijoToolStripButton.Image = CType(resources.GetObject("kaijoToolStripButton.Image"), System.Drawing.Image)
        Me.kaijoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.kaijoToolStripButton.Name = "kaijoToolStripButton"
        Me.kaijoToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.kaijoToolStripButton.Text = "選択されたキーワードタグの割当解除"
        '
        'ToolStripButtonAddTag
        '
        Me.ToolStripButtonAddTag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAddTag.Image = CType(resources.GetObject("ToolStripButtonAddTag.Image"), System.Drawing.Image)
        Me.ToolStripButtonAddTag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAddTag.Name = "ToolStripButtonAddTag"
        Me.ToolStripButtonAddTag.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonAddTag.Text = "タグの追加"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBoxComent)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 159)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(425, 107)
        Me.GroupBox4.TabIndex = 13
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "コメント"
        '
        'TextBoxComent
        '
        Me.TextBoxComent.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextBoxComent.Location = New System.Drawing.Point(8, 19)
        Me.TextBoxComent.Multiline = True
        Me.TextBoxComent.Name = "TextBoxComent"
        Me.TextBoxComent.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxComent.Size = New System.Drawing.Size(409, 77)
        Me.TextBoxComent.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBoxTitle)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(425, 54)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "表示名"
        '
        'TextBoxTitle
        '
        Me.TextBoxTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxTitle.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextBoxTitle.Location = New System.Drawing.Point(6, 17)
        Me.TextBoxTitle.Name = "TextBoxTitle"
        Me.TextBoxTitle.Size = New System.Drawing.Size(411, 22)
        Me.TextBoxTitle.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBoxPath)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 69)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(425, 84)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "パス"
        '
        'TextBoxPath
        '
        Me.TextBoxPath.Location = New System.Drawing.Point(6, 18)
        Me.TextBoxPath.Multiline = True
        Me.TextBoxPath.Name = "TextBoxPath"
        Me.TextBoxPath.ReadOnly = True
        Me.TextBoxPath.Size = New System.Drawing.Size(413, 52)
        Me.TextBoxPath.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBoxView)
        Me.GroupBox1.Controls.Add(Me.ToolStrip1)
        Me.GroupBox1.Location = New System.Drawing.Point(591, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(281, 256)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "表示画像"
        '
        'PictureBoxView
        '
        Me.PictureBoxView.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBoxView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxView.Location = New System.Drawing.Point(3, 40)
        Me.PictureBoxView.Name = "PictureBoxView"
        Me.PictureBoxView.Size = New System.Drawing.Size(275, 213)
        Me.PictureBoxView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxView.TabIndex = 1
        Me.PictureBoxView.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonFileLoad, Me.ToolStripSeparator3, Me.ToolStripButtonPictDelete})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 15)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(275, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonFileLoad
        '
        Me.ToolStripButtonFileLoad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonFileLoad.Image = CType(resources.GetObject("ToolStripButtonFileLoad.Image"), System.Drawing.Image)
        Me.ToolStripButtonFileLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonFileLoad.Name = "ToolStripButtonFileLoad"
        Me.ToolStripButtonFileLoad.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonFileLoad.Text = "ファイル呼び出し"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonPictDelete
        '
        Me.ToolStripButtonPictDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPictDelete.Image = CType(resources.GetObject("ToolStripButtonPictDelete.Image"), System.Drawing.Image)
        Me.ToolStripButtonPictDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPictDelete.Name = "ToolStripButtonPictDelete"
        Me.ToolStripButtonPictDelete.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonPictDelete.Text = "画像削除"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(438, 329)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 9
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(348, 329)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 8
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'LabelShurui
        '
        Me.LabelShurui.AutoSize = True
        Me.LabelShurui.Location = New System.Drawing.Point(10, 287)
        Me.LabelShurui.Name = "LabelShurui"
        Me.LabelShurui.Size = New System.Drawing.Size(38, 12)
        Me.LabelShurui.TabIndex = 7
        Me.LabelShurui.Text = "Label4"
        '
        'ContextMenuStripKeyword
        '
        Me.ContextMenuStripKeyword.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.割当ToolStripMenuItem1, Me.ToolStripSeparator4, Me.フォルダの新規作成ToolStripMenuItem, Me.キーワードタグの新規作成ToolStripMenuItem, Me.ToolStripSeparator1, Me.名前の変更ToolStripMenuItem, Me.種類の変更ToolStripMenuItem, Me.削除ToolStripMenuItem, Me.ToolStripSeparator2, Me.切り取りVToolStripMenuItem, Me.張り付けVToolStripMenuItem})
        Me.ContextMenuStripKeyword.Name = "ContextMenuStripKeyword"
        Me.ContextMenuStripKeyword.Size = New System.Drawing.Size(239, 198)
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
        'FormEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(875, 364)
        Me.Controls.Add(Me.Panel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormEntry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "登録"
        Me.TopMost = True
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBoxView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStripKeyword.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TextBoxPath As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTitle As System.Windows.Forms.TextBox
    Friend WithEvents LabelShurui As System.Windows.Forms.Label
    Friend WithEvents ListViewKeyword As System.Windows.Forms.ListView
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ContextMenuStripKeyword As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents キーワードタグの新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents フォルダの新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 名前の変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxComent As System.Windows.Forms.TextBox
    Friend WithEvents ImageListKeyword As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 切り取りVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 張り付けVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents kaijoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents 割当ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 種類の変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorkerHtml As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripButtonAddTag As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBoxView As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonFileLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerEntry As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerbuy As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonPictDelete As System.Windows.Forms.ToolStripButton
End Class
