Partial Class Form1
    Inherits System.Windows.Forms.Form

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
