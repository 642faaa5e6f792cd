Imports CT2007Z1

Public Class TrayPreviewTests
    ''' <summary>
    ''' Settings text passed to Run as key=value lines joined by vbLf, with sDataDir pointing at
    ''' Sample. The check-mark test shows that clicks toggle only when Run gets this text, so the
    ''' tests that fill the tray or save text pass it.
    ''' </summary>
    Public Shared Data As String = "sDataDir=" & Sample & vbLf & "sTempDir=Template" & vbLf & "sWpApp=Word" & vbLf & "sSubjectCodeSub=H"

    ''' <summary>
    ''' Ticks column 0 of each listed result row by clicking it, then presses the tray button once,
    ''' so all the ticked rows go to the tray in one step.
    ''' </summary>
    Private Shared Sub PutRows(ByVal frm As frmMain, ParamArray rows() As Integer)
        For Each i As Integer In rows
            ClickCell(frm, frm.grdResult, i, 0)
        Next
        frm.btnPutTray.PerformClick()
    End Sub

    <Fact>
    Public Sub CheckMarks_ToggleOnlyWithDataFolder()
        Run(Sub(frm)
                ' Without the settings text, the click leaves the check cell False.
                ClickCell(frm, frm.grdResult, 1, 0)
                Assert.False(CBool(Table(frm.grdResult).Rows(1)(0)))
            End Sub)
        Run(Sub(frm)
                ClickCell(frm, frm.grdResult, 1, 0)
                Assert.True(CBool(Table(frm.grdResult).Rows(1)(0)))
                ClickCell(frm, frm.grdResult, 1, 0)
                Assert.False(CBool(Table(frm.grdResult).Rows(1)(0)))
                ' btnAllChecked and btnAllUnChecked set column 0 on every row of the result table.
                frm.btnAllChecked.PerformClick()
                Assert.True(Table(frm.grdResult).Rows.Cast(Of DataRow).All(Function(r) CBool(r(0))))
                frm.btnAllUnChecked.PerformClick()
                Assert.True(Table(frm.grdResult).Rows.Cast(Of DataRow).All(Function(r) Not CBool(r(0))))
            End Sub, Data)
    End Sub

    <Fact>
    Public Sub Navigation_MovesTheCurrentRowAndCounter()
        Run(Sub(frm)
                ' The row index is zero-based and txtRecCount is one-based. The last row, index
                ' 35, shows 36, and after First then Next, index 1 shows 2.
                frm.btnMoveLast.PerformClick()
                Assert.Equal(35, frm.grdResult.CurrentRowIndex)
                Assert.Equal("36", frm.txtRecCount.Text)
                frm.btnMovePrev.PerformClick()
                Assert.Equal(34, frm.grdResult.CurrentRowIndex)
                frm.btnMoveFirst.PerformClick()
                Assert.Equal(0, frm.grdResult.CurrentRowIndex)
                frm.btnMoveNext.PerformClick()
                Assert.Equal("2", frm.txtRecCount.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub PutOnTray_CheckedRowsAndDuplicatesRefused()
        Run(Sub(frm)
                ' Rows 0 and 2 arrive on the tray in that order, and column 12 carries the file
                ' numbers compared here.
                PutRows(frm, 0, 2)
                Assert.Equal(New Object() {"0711H11", "0711H21"}, Table(frm.grdWel).Rows.Cast(Of DataRow).Select(Function(r) r(12)).ToArray())
                ' The two rows are still ticked, so pressing again adds nothing. It raises exactly
                ' one duplicate warning, which Messages.Single() requires.
                frm.btnPutTray.PerformClick()
                Assert.Equal(2, Table(frm.grdWel).Rows.Count)
                Assert.Equal("重複している問題があります。" & vbCrLf & "重複していない問題のみ追加します。", Messages.Single())
                ' ドラッグしてトレイへ
                frm.GetType().GetField("pv_sWhichDragFrom", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, "Result")
                CallPrivate(frm, "grdWel_DragDrop", frm.grdWel, New DragEventArgs(New DataObject(DataFormats.Text, "5"), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                Assert.Equal("0722H12", Table(frm.grdWel).Rows(2)(12))
                ' コンテキストメニュー
                ClickCell(frm, frm.grdResult, 6, 2, MouseButtons.Right)
                frm.conMenuResult_TrayIn.PerformClick()
                Assert.Equal("0722H21", Table(frm.grdWel).Rows(3)(12))
            End Sub, Data)
    End Sub

    <Fact>
    Public Sub Tray_ReorderAndClear()
        Run(Sub(frm)
                ' 空のトレイがフォーカスを受けて離れても落ちない
                frm.grdWel.Select()
                frm.grdResult.Select()
                PutRows(frm, 0, 1, 2)
                ' Clicking tray row 1 moves the preview to that row, so txtFileNo shows its file
                ' number.
                ClickCell(frm, frm.grdWel, 1, 1)
                Assert.Equal("0711H12", frm.txtFileNo.Text)
                ' Up swaps the current tray row with the one above, exchanging rows 0 and 1. Down
                ' reverses that, and the next Up puts 0711H12 back on top.
                frm.btnUp.PerformClick()
                Assert.Equal("0711H12", Table(frm.grdWel).Rows(0)(12))
                Assert.Equal("0711H11", Table(frm.grdWel).Rows(1)(12))
                frm.btnDown.PerformClick()
                Assert.Equal("0711H11", Table(frm.grdWel).Rows(0)(12))
                frm.btnUp.PerformClick()
                ' The double click (click count 2) on row 0, column 2 reorders the tray. The rows
                ' that were first and third, 0711H12 and 0711H21, end up third and first.
                ClickCell(frm, frm.grdWel, 0, 2, MouseButtons.Left, 2)
                Assert.Equal("0711H21", Table(frm.grdWel).Rows(0)(12))
                Assert.Equal("0711H12", Table(frm.grdWel).Rows(2)(12))
                ' Clear asks for confirmation, which is recorded as the last message, and the tray
                ' is left with no rows.
                frm.btnWelClear.PerformClick()
                Assert.Equal("トレイにある問題を削除しますか？", Messages.Last())
                Assert.Equal(0, Table(frm.grdWel).Rows.Count)
                ' Focus passes through the tray again, now that it is empty after having held
                ' rows.
                frm.grdWel.Select()
                frm.grdResult.Select()
            End Sub, Data)
    End Sub

    <Fact>
    Public Sub ResultExport_WritesVisibleColumnsWithHeaders()
        Run(Sub(frm)
                ' DialogPath is where the export dialog writes. Deleting it first means
                ' ReadAllLines sees only this export's output.
                DialogPath = IO.Path.Combine(IO.Path.GetTempPath(), "ct2007z1-result.txt")
                IO.File.Delete(DialogPath)
                frm.btnExpResult.PerformClick()
                Dim sLines As String() = IO.File.ReadAllLines(DialogPath)
                ' 37 lines are one header line plus one line per result row (36). The header holds
                ' nine titles, one for each visible column.
                Assert.Equal(37, sLines.Length)
                Assert.Equal("出題概要" & vbTab & "問文" & vbTab & "メモ" & vbTab & "問題内容" & vbTab & "分類１" & vbTab & "分類２" & vbTab & "分類３" & vbTab & "分類４" & vbTab & "分類５", sLines(0))
                Assert.StartsWith("2007年度 本試験 日本史Ａ 第1問 問2" & vbTab & "第1問 問2" & vbTab & "頻出", sLines(2))
            End Sub)
    End Sub

    <Fact>
    Public Sub Preview_ShowsTheSelectedRowAndSavesMemoBikouKani()
        Run(Sub(frm)
                ' The row is also put on the tray, so the saved memo can be checked in both grids.
                PutRows(frm, 1)
                ' Setting CurrentRowIndex alone updates the preview boxes. The database row behind
                ' result row 1 is MondaiID 10002, read back below.
                frm.grdResult.CurrentRowIndex = 1
                Assert.Equal("0711H12", frm.txtFileNo.Text)
                Assert.Equal("頻出", frm.txtMemo.Text)
                Assert.Equal("元寇", frm.txtBunrui2.Text)
                Assert.True(frm.txtMemo.ReadOnly)
                ' Each lock button toggles its box's read-only state, so it is pressed before the
                ' box is edited.
                frm.btnLockBikou.PerformClick()
                frm.txtBikou.Text = "新しい備考"
                ' Saving happens in the LostFocus handlers, which are called directly because the
                ' test moves no real focus.
                CallPrivate(frm, "txtBikou_LostFocus", frm.txtBikou, EventArgs.Empty)
                frm.TabCtrPreview.SelectedIndex = 1
                frm.btnLockMemo.PerformClick()
                frm.txtMemo.Text = "新しいメモ"
                CallPrivate(frm, "txtMemo_LostFocus", frm.txtMemo, EventArgs.Empty)
                frm.btnLockKaniHyouji.PerformClick()
                frm.txtKaniHyouji.Text = "簡易表示の文"
                CallPrivate(frm, "txtKaniHyouji_LostFocus", frm.txtKaniHyouji, EventArgs.Empty)
                ' The MondaiID 10002 row must hold all three new texts, and the new memo must also
                ' appear in column 3 of the result grid and of the tray.
                Dim row As DataRow = GetDataTable("SELECT MainMemo, ExtraMemo, ExamText FROM MainIndex WHERE MondaiID=10002").Rows(0)
                Assert.Equal(New Object() {"新しいメモ", "新しい備考", "簡易表示の文"}, row.ItemArray)
                Assert.Equal("新しいメモ", Table(frm.grdResult).Rows(1)(3))
                Assert.Equal("新しいメモ", Table(frm.grdWel).Rows(0)(3))
                '見出しで並べ替えた一覧: 表示している行を見せ、その行にメモを書く
                Dim r As Drawing.Rectangle = frm.grdResult.GetCellBounds(0, 1)
                CallPrivate(frm.grdResult, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, r.X + 2, r.Y - r.Height \ 2, 0))
                CallPrivate(frm.grdResult, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, r.X + 2, r.Y - r.Height \ 2, 0))
                frm.grdResult.CurrentRowIndex = 0
                Assert.Equal("9012H11", frm.txtFileNo.Text)
                If frm.txtMemo.ReadOnly Then frm.btnLockMemo.PerformClick()
                frm.txtMemo.Text = "並べ替え後のメモ"
                CallPrivate(frm, "txtMemo_LostFocus", frm.txtMemo, EventArgs.Empty)
                ' The memo reaches both database row 10033 and grdResult(0, 3), which reads the
                ' sorted display. So the save follows the displayed row, not the underlying table
                ' position.
                Assert.Equal("並べ替え後のメモ", GetDataTable("SELECT MainMemo FROM MainIndex WHERE MondaiID=10033").Rows(0)(0))
                Assert.Equal("並べ替え後のメモ", frm.grdResult(0, 3))
            End Sub, Data)
    End Sub

    <Fact>
    Public Sub PreviewArea_HideShowAndEnlargeRestore()
        Run(Sub(frm)
                ' btnPreviewControl hides the right panel and unchecks MenuEPreview, and the menu
                ' item brings both back.
                frm.btnPreviewControl.PerformClick()
                Assert.False(frm.PanelRight.Visible Or frm.MenuEPreview.Checked)
                frm.MenuEPreview.PerformClick()
                Assert.True(frm.PanelRight.Visible And frm.MenuEPreview.Checked)
                Dim iHeight As Integer = frm.txtKaniHyouji.Height
                ' Enlarging hides the tab control and makes the short-display box taller. A double
                ' click on the box restores both, back to the recorded height.
                frm.btnSizeKaniHyouji.PerformClick()
                Assert.False(frm.TabCtrPreview.Visible)
                Assert.True(frm.txtKaniHyouji.Height > iHeight)
                CallPrivate(frm, "txtKaniHyouji_DoubleClick", frm.txtKaniHyouji, EventArgs.Empty)
                Assert.True(frm.TabCtrPreview.Visible)
                Assert.Equal(iHeight, frm.txtKaniHyouji.Height)
            End Sub)
    End Sub
End Class
