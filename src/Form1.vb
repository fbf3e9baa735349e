' Declares the member fields of the partial Form1 window class: the toolbar, list view, context
' menus, timer, tray icon and menu items as WithEvents fields, along with private state fields.
' That state covers the last selected tree node and list items, two integer condition selections,
' close and edit-lock flags, and a tag number. The constructor builds the form through
' InitializeComponent. Dispose releases the components container and then always calls the base
' Form's Dispose. The Private fields are visible to every part of the partial class, so they hold
' state that its members share.
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "メンバー"
    ''' <summary>
    ''' WithEvents lets methods subscribe to these controls' events through Handles clauses.
    ''' Assigning a new object to such a field moves the handlers onto that object, and assigning
    ''' Nothing detaches them, so replacing a control at run time keeps its handlers wired.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    'ListViewを使用するための定義　フォームのデザイナでも追加ができる
    Friend WithEvents ListViewView As System.Windows.Forms.ListView
    Friend WithEvents ToolStripDropDownButtonJouken1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButtonJouken2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ImageListList As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStripView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 開くOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents コピーCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 保存されている場所を開くPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButtonMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripTextBoxSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripDropDownButtonList As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 終了XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so a Tick handler can touch these
    ''' controls directly without marshalling a call across threads.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' NotifyIcon1 and ContextMenuStripNotify are declared together, so the tray icon has its own
    ''' menu, separate from the list view's menu.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStripNotify As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemTopmost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents フォルダDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents URLUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents helpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプF1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ツールバーフルTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ツールバーコンパクトToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents リストビューフルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelBase As System.Windows.Forms.Panel
    Friend WithEvents キーワードタグの新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 名前の変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 種類の変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 切り取りVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 張り付けVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents すべて選択ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonStop As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' These references start as Nothing, so any code that reads them before a selection has been
    ''' stored must check for Nothing.
    ''' </summary>
    Private m_lastSelectTag As TreeNode
    Private m_lastSelectItem As ListViewItem
    Private m_lastSelectTagItem As ListViewItem

    ''' <summary>
    ''' Both condition fields start at 0 when the form is created.
    ''' </summary>
    Private m_jouken1 As Integer = 0 '一つ目に選択されている条件の識別
    Private m_jouken2 As Integer = 0 '二つ目に選択されている条件の識別

    ''' <summary>
    ''' Both flags start False with each new form instance.
    ''' </summary>
    Private m_isClose As Boolean = False
    Private m_isEditLock As Boolean = False

    ''' <summary>
    ''' Starts at -1 rather than the Integer default of 0, so a check against -1 can tell that no
    ''' value has been assigned yet.
    ''' </summary>
    Private m_cutTagno As Integer = -1

#End Region

    ''' <summary>
    ''' Calls InitializeComponent when the form is constructed. The WithEvents control fields above
    ''' stay Nothing until they are assigned, so no control should be used before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the
        ' form's own window resources are still released.
        Try
            ' Managed components are released only when disposing is True, which happens on an
            ' explicit Dispose call rather than on finalization. The Nothing check covers a
            ' container that was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last, after the child components are released, so the Form base class tears
            ' down its own handle and resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

End Class
