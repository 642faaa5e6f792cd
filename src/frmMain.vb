Option Strict Off
Option Explicit On 
Imports System
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Data.OleDb
Imports System.Windows.Forms

Imports System.Xml.Serialization
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Every control field here is declared WithEvents, so any method in this class that names it
    ''' in a Handles clause is wired to its events automatically. Assigning a different control to
    ''' the field moves those handlers from the old instance to the new one. Friend access lets
    ''' other code in the same assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents cmbJKDaibunrui As System.Windows.Forms.ComboBox
    Friend WithEvents MenuFOpenPDF As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFOpenWord As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFOpenIchitaro As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFOpenText As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFOpenLib As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEEditPDF As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEEditText As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEEditDoc As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTool As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTMakeTest As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTInstData As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHAtFirst As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHTut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHPDFManual As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTHistoryExp As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Timer1 is a System.Timers.Timer, not a Windows Forms timer, so its Elapsed event runs on a
    ''' thread-pool thread unless its SynchronizingObject is set to a control. A handler that
    ''' touches the form's controls without that setting must marshal back to the UI thread with
    ''' Invoke or BeginInvoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents txtBunrui1 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui4 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui5 As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents tvHistory As System.Windows.Forms.TreeView
    ''' <summary>
    ''' ContextMenu_Result and the conMenuResult_ items below use the older ContextMenu and MenuItem
    ''' classes, not ContextMenuStrip. An item appears in the popup only after it is added to the
    ''' menu's MenuItems collection.
    ''' </summary>
    Friend WithEvents ContextMenu_Result As System.Windows.Forms.ContextMenu
    Friend WithEvents conMenuResult_TrayIn As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuResult_CheckOn As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuResult_CheckOff As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuResult_PDF As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuResult_Text As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuResult_WpTan As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuResult_WpAll As System.Windows.Forms.MenuItem
    Friend WithEvents lblBikou As System.Windows.Forms.Label
    Friend WithEvents txtBikou As System.Windows.Forms.TextBox
    ''' <summary>
    ''' MainMenu appears on the form only while it is assigned to the form's Menu property. Its
    ''' items, such as the Menu fields above, show under it only when they are in its MenuItems
    ''' tree.
    ''' </summary>
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' A single ToolTip component can serve every control on the form. Each control's tip text is
    ''' set separately with SetToolTip.
    ''' </summary>
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' OpenFileDialog and SaveFileDialog are single shared instances. Properties such as Filter,
    ''' InitialDirectory or FileName left by one use carry over to the next unless the calling code
    ''' resets them.
    ''' </summary>
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnJKKatei3 As System.Windows.Forms.Button
    Friend WithEvents btnJKKamoku4 As System.Windows.Forms.Button
    Friend WithEvents btnJKKamoku2 As System.Windows.Forms.Button
    Friend WithEvents btnJKKamoku3 As System.Windows.Forms.Button
    Friend WithEvents btnJKKamoku1 As System.Windows.Forms.Button
    Friend WithEvents btnJKKatei2 As System.Windows.Forms.Button
    Friend WithEvents btnJKKatei1 As System.Windows.Forms.Button
    Friend WithEvents lblJKKamoku As System.Windows.Forms.Label
    Friend WithEvents btnJKMemo2 As System.Windows.Forms.Button
    Friend WithEvents btnJKMemo1 As System.Windows.Forms.Button
    Friend WithEvents lblJKMemo As System.Windows.Forms.Label
    Friend WithEvents btnJKShiken2 As System.Windows.Forms.Button
    Friend WithEvents btnLockBikou As System.Windows.Forms.Button
    Friend WithEvents btnLockMemo As System.Windows.Forms.Button
    Friend WithEvents chkJKNendo2007 As System.Windows.Forms.CheckBox

    Friend WithEvents lblJKMondaiNaiyouNot As System.Windows.Forms.Label
    Friend WithEvents chkJKMondaiNaiyouNot As System.Windows.Forms.CheckBox
    Friend WithEvents lboxJKSyoubunrui As System.Windows.Forms.ListBox
    Friend WithEvents lboxJKCyubunrui As System.Windows.Forms.ListBox
    Friend WithEvents lboxJKDaibunrui As System.Windows.Forms.ListBox
    Friend WithEvents rdoBunrui As System.Windows.Forms.RadioButton
    Friend WithEvents lblMondaiNaiyouTips As System.Windows.Forms.Label
    Friend WithEvents MenuTResultExp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents btnExpResult As System.Windows.Forms.Button
    Friend WithEvents btnInpHistry As System.Windows.Forms.Button
    Friend WithEvents btnExpHistry As System.Windows.Forms.Button

#End Region

End Class
