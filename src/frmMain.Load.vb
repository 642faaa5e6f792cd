Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The startup form is shown and given a DoEvents pass to paint before the long setup
        ' below. It is closed at 753 whether or not setup succeeds, because the Catch only shows a
        ' message and does not rethrow.
        pv_frmStartUp = New frmStartUp
        pv_frmStartUp.Show()
        Application.DoEvents()

        ' All setup steps share one Try in this order, so a failure in any step skips every later
        ' step and leaves only the message box.
        Try
            Call ReadSettings()
            Call InitGridResult()
            Call InitGridWel()
            Call InitSearchTree()
            Call InitSQL()
            Call SetDaibunruiWord()
            Call GetRecords(grdResult)
            Call ShowRecords()
            Call SetHistoryTree()
            Call SetKeyWord()
            'プレビューエリアは表示、簡易表示は標準の大きさ
            MenuEPreview.Checked = True
            TabCtrPreview.Visible = True
            ' This runs after TabCtrPreview.Visible is set, because ResizePreviewArea reads
            ' Visible to pick the bottom edge it stretches to.
            Call ResizePreviewArea()
            Call ShowCurrentPreview(grdResult)
        Catch ex As Exception
            MessageBox.Show("frmMain:frmMain_Load：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        pv_frmStartUp.Close()
    End Sub

    '処理中は画面の操作を止める
    Private Sub EnabledFormControl(ByVal bFlg As Boolean)
        PanelLeft.Enabled = bFlg
        PanelMid.Enabled = bFlg
        PanelRight.Enabled = bFlg
    End Sub

    '大分類のリスト
    Private Sub SetDaibunruiWord()
        SetCmbWord("SELECT BunruiName2 FROM BunruiIndex WHERE Lebel=3 ORDER BY BunruiCode", lboxJKDaibunrui)
    End Sub

    '簡易表示を下のタブ (隠れているときはパネルの下端) まで広げる
    Private Sub ResizePreviewArea()
        Dim iBottom As Integer = PanelRightBtm.ClientSize.Height
        If TabCtrPreview.Visible Then iBottom = TabCtrPreview.Top
        ' With a tab top of 300 and a text top of 100 the height is 196. With a bottom of 110 the
        ' result would be 6, so the floor of 20 applies.
        txtKaniHyouji.Height = Math.Max(iBottom - txtKaniHyouji.Top - 4, 20)
    End Sub

    Private Sub PanelRightBtm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelRightBtm.Resize
        Call ResizePreviewArea()
    End Sub

    '該当なしの検索条件を捨て、直前の段階の一覧に戻す
    Private Sub RollbackSQLHistory()
        ' The array is restored from pb_sSQLHistoryBak, then the count steps back by one and the
        ' statement at the new count is reused. With a count of 3, pb_sSQLHistory(2) is reloaded
        ' and the grid is refilled from it.
        pb_sSQLHistory = pb_sSQLHistoryBak
        pb_iSQLHistoryCount = pb_iSQLHistoryCount - 1
        pb_sSQLstring = pb_sSQLHistory(pb_iSQLHistoryCount)
        Call SetWhereHistory(pb_sSQLstring)
        Call GetRecords(grdResult)
        Call ShowRecords()
    End Sub

End Class
