' Declares the fields and constants of the main window, a Windows Forms form whose other members
' live in further partial parts of frmMain. It holds the menu items, panels, splitters, tab pages,
' buttons, radio buttons and labels as WithEvents fields. It then groups fixed strings for tree
' labels, record captions and tooltips, two debug switches, and one frmStartUp reference. Every
' field here is visible to all partial parts of the class, so they share this state. Option Strict
' Off lets the whole file use late binding and implicit narrowing conversions.
Option Strict Off
Option Explicit On

Imports System.Timers
Imports System.Drawing
Imports System.Xml.XPath
Imports SearchTreeLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "コンポーネント"
    ''' <summary>
    ''' Declared WithEvents so handler methods in any partial part can attach with a Handles clause;
    ''' assigning a new control instance to one of these fields moves those handlers to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTOption As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents PanelToolBar As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents PanelLeft As System.Windows.Forms.Panel
    Friend WithEvents splLeft As System.Windows.Forms.Splitter
    Friend WithEvents PanelLeftTop As System.Windows.Forms.Panel
    Friend WithEvents PanelLeftBtm As System.Windows.Forms.Panel
    Friend WithEvents PanelMid As System.Windows.Forms.Panel
    Friend WithEvents PanelMidTop As System.Windows.Forms.Panel
    Friend WithEvents splMidMid As System.Windows.Forms.Splitter
    Friend WithEvents PanelMidBtm As System.Windows.Forms.Panel
    Friend WithEvents TabCtrKensakuJoken As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents PanelRightBtm As System.Windows.Forms.Panel
    Friend WithEvents PanelRightTop As System.Windows.Forms.Panel
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuHVersion As System.Windows.Forms.MenuItem
    Friend WithEvents gboxListJunjo As System.Windows.Forms.GroupBox
    Friend WithEvents gboxKensakuTaisyou As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitleKanihyouji As System.Windows.Forms.Label
    Friend WithEvents conMenuTrVw_NameChg As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuTrVw_DeleteNode As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The four radio buttons are separate fields; Windows Forms unchecks a radio button's siblings
    ''' only within the same parent container, so grouping depends on where each is placed.
    ''' </summary>
    Friend WithEvents rdoMemo As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMondai As System.Windows.Forms.RadioButton
    Friend WithEvents rdo50OnJun As System.Windows.Forms.RadioButton
    Friend WithEvents rdoHidukeJun As System.Windows.Forms.RadioButton
    Friend WithEvents conMenuTrVw_Kakunou As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu_TreeView As System.Windows.Forms.ContextMenu
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnAllUnChecked As System.Windows.Forms.Button
    Friend WithEvents btnAllChecked As System.Windows.Forms.Button
    Friend WithEvents btnPutTray As System.Windows.Forms.Button
    Friend WithEvents btnMoveFirst As System.Windows.Forms.Button
    Friend WithEvents btnMakeTest As System.Windows.Forms.Button
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents lblMdsiBunrui1 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui5 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui2 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui3 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui4 As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label

    ''' <summary>
    ''' Designer-style container; components added to it are disposed together with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#End Region

#Region "constant Area"
    ''' <summary>
    ''' Both switches are Const, so turning a debug message on means editing the value and
    ''' rebuilding; per their comments, one governs initial-setup messages and the other naming the
    ''' updated DB.
    ''' </summary>
    Private Const DEBUG_INITSETUP As Boolean = False    '初期設定のメッセージを出すかどうか
    Private Const DEBUG_SUCCEEDDB As Boolean = False    '更新を行ったDB名をメッセージに出すかどうか

    ''' <summary>
    ''' STR_TREEPAUSE separates levels with "&gt;", while STR_TREEORSEP joins alternatives with " +
    ''' ".
    ''' </summary>
    Private Const STR_TREEPAUSE As String = ">"
    ''' <summary>
    ''' STR_TREENOT and STR_TREENOTEND form a pair: text wrapped as "NOT(" ... ")" needs both, or
    ''' the parenthesis stays open.
    ''' </summary>
    Private Const STR_TREENOT As String = "NOT("
    Private Const STR_TREENOTEND As String = ")"
    Private Const STR_TREEORSEP As String = " + "
    ''' <summary>
    ''' Each of these three prefixes ends in " [" and must be closed with STR_TREEFREEEND, so a
    ''' finished label reads like 問題文 [text].
    ''' </summary>
    Private Const STR_TREEFREEMONDAI As String = "問題文" & " ["
    Private Const STR_TREEFREEMEMO As String = "メモ・備考" & " ["
    Private Const STR_TREEFREEBUNRUI As String = "検索分類名" & " ["
    Private Const STR_TREEFREEEND As String = "]"

    Private Const STR_ALLRECORDS As String = "全レコード"
    Private Const STR_ALLRECORDSJK As String = ""

    Private Const APPEND_ITEMWIDTH As Integer = 5

    Private Const TMPL_PREVWP As String = "B5縦-無地."

    Private Const BUNRUI_NONE As String = ""

    ''' <summary>
    ''' Each TIPS pair is named after a current state while its text names the opposite action, e.g.
    ''' TIPS_PREVSHOW says the preview area will be closed and TIPS_PREVHIDE that it will be opened;
    ''' the same holds for the simple-display and lock pairs.
    ''' </summary>
    Private Const TIPS_PREVSHOW As String = "プレビューエリアを閉じます"
    Private Const TIPS_PREVHIDE As String = "プレビューエリアを開きます"
    Private Const TIPS_KANIMAX As String = "問題簡易表示を戻します"
    Private Const TIPS_KANIMIN As String = "問題簡易表示を広げます"
    Private Const TIPS_BTNLOCK As String = "書き込み可能にします"
    Private Const TIPS_BTNUNLOCK As String = "書き込み不可にします"
#End Region

#Region "variable Area"
    ''' <summary>
    ''' Though Private, this field is reachable from every partial part of frmMain, so any of them
    ''' can read or replace the frmStartUp reference.
    ''' </summary>
    Private pv_frmStartUp As frmStartUp

    '     True:  DataGrid内でドラッグがスタートとして有効
    '    False:  DataGridからかなり離れたところでマウスの左ボタンを離した場合
    '     Falseの時、DataGrid.mouseup発生後、
    '     DataGrid.DragDropが発生しても、問題なしと判断する

    '     Ret  :  DragFrom需要区分
    '             ""  DragFrom不要OLE先に処理依頼
    '            "W"    Wel
    '            "S"    検索式

    '   mouseDown発生時の処理はMoveRecordでゼロリセットも行う

    ' NOT入力後の直前に選択されていたノード
    ' 各種操作時の直前に選択されていたノード

    '   1: Wel
    '   2: Result

    '   ドラッグスタートの列位置を記憶　バックアップ用

#End Region

End Class
