' Handles mouse, keyboard and button input on the result grid grdResult, and moves chosen result
' rows into the test tray grid grdWel, which InitGridWel builds over an in-memory table t_Wel. A
' left mouse-down on a data cell arms a drag that the next mouse-move starts, a mouse-up on column
' 0 of the same row flips that row's check, and a right-click picks the row and enables the
' context menu according to pb_typSubject.sDataDir. Rows reach the tray only through
' SetTestTrayFromResult, called from double-click, the context menu, or AddWelRecords for every
' checked row. OpenMakeTest copies the checked tray rows, 1 to 20 of them, into pb_sMakeTestData
' before showing frmMakeTestWiz. The row and column hit at mouse-down are kept in pv_sDropDownRow
' and pv_sDropDownCol, and the later mouse, double-click and menu handlers read them.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    Friend WithEvents txtRecCount As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Column index from the last mouse-down hit test on grdResult; -1 when the press was outside
    ''' every column. The left-click branch arms a drag only when it is above 0, and double-click
    ''' acts only when it is -1 or less.
    ''' </summary>
    Private pv_sDropDownCol As String
    ''' <summary>
    ''' Drag gate: set only by a left mouse-down on a data column (not the check column) of a real
    ''' row. It is cleared by the next mouse-move or mouse-up, so a drag can start only on the first
    ''' move after the press.
    ''' </summary>
    Private pv_bAllowDragDrop As Boolean

    ''' <summary>
    ''' These two are cleared whenever grdResult receives a new data source; nothing else in this
    ''' file reads or writes them.
    ''' </summary>
    Private pv_grdPrevDataBef As DataGrid
    Private pv_iPrevRowBef As Integer

#Region "結果一覧"

    '/*==========================================================================*/
    '  結果一覧のマウスダウンイベント
    '
    '  機能:ドラッグアンドドロップに必要なデータを取得する
    '       ドラッグの開始
    '  備考:
    '/*==========================================================================*/
    Private Sub grdResult_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdResult.MouseDown

        Dim ht As DataGrid.HitTestInfo  'マウスの位置が表の中でどこなのか
        Dim iCurrent As Integer
        Dim bTorF As Boolean

        Try

            ' An empty result list ignores the press, so the stored hit row and column keep their
            ' values from the last press on a non-empty list.
            If GetRecordsCount(grdResult) < 1 Then Exit Sub

            ht = CType(sender, DataGrid).HitTest(e.X, e.Y)

            '右クリック時にコントロールの設定をするため
            pv_sDropDownRow = ht.Row
            pv_sDropDownCol = ht.Column

            ' Remember the row that is current before the press, so it can be unselected when the
            ' clicked row becomes current.
            With grdResult.CurrentCell
                iCurrent = .RowNumber
            End With

            Dim iRowCnt As Integer
            iRowCnt = GetRecordsCount(grdResult)

            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right

                    ' Right-clicking outside any row disables every menu item. On a row, items are
                    ' enabled only when pb_typSubject.sDataDir is non-empty.
                    If -1 = CInt(pv_sDropDownRow) Then
                        bTorF = False

                    Else
                        '#### 演習時限定機能 ####
                        bTorF = pb_typSubject.sDataDir <> ""
                        '#### 演習時限定機能 ####

                        With grdResult
                            ' Making the right-clicked row current lets the CheckOn and CheckOff
                            ' menu handlers, which use CurrentCell.RowNumber, act on the row that
                            ' was right-clicked.
                            .UnSelect(iCurrent)
                            .CurrentRowIndex = pv_sDropDownRow
                        End With
                    End If

                    '#### 演習時限定機能 ####
                    conMenuResult_TrayIn.Enabled = bTorF
                    '#### 演習時限定機能 ####

                    conMenuResult_CheckOn.Enabled = bTorF
                    conMenuResult_CheckOff.Enabled = bTorF
                    conMenuResult_PDF.Enabled = bTorF
                    conMenuResult_Text.Enabled = bTorF
                    conMenuResult_WpAll.Enabled = bTorF
                    conMenuResult_WpAns.Enabled = bTorF

                Case Windows.Forms.MouseButtons.Left

                    If -1 = CInt(pv_sDropDownRow) Then Exit Sub

                    ' Column 0 is the check column, so a press there does not arm a drag; the
                    ' check is instead toggled by grdResult_MouseUp.
                    If 0 < CInt(pv_sDropDownCol) Then
                        pv_bAllowDragDrop = True

                        With grdResult
                            .UnSelect(iCurrent)
                            .CurrentRowIndex = pv_sDropDownRow
                        End With
                    End If

                    Exit Select

            End Select

            ' Runs after both the right-click and the left-click paths, but not after the early
            ' exits for an empty list or a left click outside any row.
            grdResultActive()

        Catch ex As Exception

            MessageBox.Show("frmMain:grdResult_MouseDown：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    '/*==========================================================================*/
    '  結果一覧のマウスアップイベント
    '
    '  機能:ドラッグアンドドロップに必要なデータを取得する
    '       チェックボックスの処理
    '  備考:
    '/*==========================================================================*/
    Private Sub grdResult_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdResult.MouseUp

        Dim r As Integer
        Dim c As Integer
        Dim ht As DataGrid.HitTestInfo

        Try

            ' Mouse-up on an empty list or outside every row does nothing, and in that case the
            ' drag flag is not cleared here.
            If GetRecordsCount(grdResult) < 1 Then Exit Sub

            ht = CType(sender, DataGrid).HitTest(e.X, e.Y)
            r = ht.Row
            c = ht.Column
            If r < 0 Then Exit Sub

            'Down時と違う行を選択していたらチェックを反転させない（更新でのみ可）
            If r <> pv_sDropDownRow Then Exit Sub

            'チェックボックスかつ更新でのみチェックマーク設定
            If 0 = c Then
                '#### 演習時限定機能 ####
                If pb_typSubject.sDataDir <> "" Then
                    ' The check flips only when the press and the release fell on the same row in
                    ' column 0. Example: press on row 3, release on row 3 in column 0 toggles row
                    ' 3; release on row 4 leaves every check as it was.
                    grdResult(r, 0) = Not grdResult(r, 0)
                Else
                    ' Without a data directory, clicking the check column always leaves the row
                    ' unchecked instead of toggling it.
                    grdResult(r, 0) = False
                End If
                '#### 演習時限定機能 ####
            End If

            pv_bAllowDragDrop = False

        Catch ex As Exception

            MessageBox.Show("frmMain:grdResult_MouseUp：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    '/*==========================================================================*/
    '  結果一覧のムーブイベント
    '
    '  機能:ドラッグ情報の納品
    '  備考:
    '/*==========================================================================*/
    Private Sub grdResult_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdResult.MouseMove


        Try

            ' The row passed to DoDragDrop is the one stored by the last mouse-down, not the row
            ' currently under the pointer.
            If GetRecordsCount(grdResult) < 1 Then Exit Sub

            If pv_bAllowDragDrop And 0 <= CInt(pv_sDropDownRow) Then
                pv_sWhichDragFrom = "Result"    'grdResult/grdWel
                pv_bAllowDragDrop = False       'Mono はドラッグ中も MouseMove を送るので、DoDragDrop の前に落とす
                ' DoDragDrop returns only after the drop ends; pv_sWhichDragFrom tells the drop
                ' target that the data came from the result list.
                grdResult.DoDragDrop(pv_sDropDownRow, DragDropEffects.Copy)
            End If

            ' Clearing on every move, even when no drag started, means moving off a press without
            ' dragging at once will not start a drag on later moves.
            pv_bAllowDragDrop = False        '再アクセスを防ぎつつ

        Catch ex As Exception

            MessageBox.Show("frmMain:grdResult_MouseMove：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    '/*==========================================================================*/
    '  結果一覧のダブルクリックイベント
    '
    '  機能:テストトレイへの移動
    '  備考:
    '/*==========================================================================*/
    Private Sub grdResult_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdResult.DoubleClick

        Try

            If GetRecordsCount(grdResult) < 1 Then Exit Sub

            ' Proceeds only when the last press hit a row but no column (column -1 or less); a
            ' double-click on any data or check cell is ignored.
            If -1 = CInt(pv_sDropDownRow) Or -1 < CInt(pv_sDropDownCol) Then Exit Sub

            ' Uses the current cell's row, which the left-click path has not changed when the
            ' press was outside every column.
            If Not SetTestTrayFromResult(grdResult.CurrentCell.RowNumber) Then
                MsgBox("すでに追加されています", MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation, "メッセージ")
            End If

        Catch ex As Exception
            MessageBox.Show("frmMain:grdResult_DoubleClick：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
    Private Sub grdResult_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdResult.CurrentCellChanged

        Try

            ' Columns beyond index 9 are pushed back to column 0 of the same row, so the cursor
            ' never rests on the higher-index columns, the same ones given zero width in the tray
            ' grid.
            If grdResult.CurrentCell.ColumnNumber > 9 Then grdResult.CurrentCell = New DataGridCell(grdResult.CurrentCell.RowNumber, 0)

            txtRecCount.Text = CStr(grdResult.CurrentCell.RowNumber + 1)        '先頭が０からはじまっているため

            ' When grdResultActive returns True the preview is not refreshed for this cell change.
            If grdResultActive() Then Exit Sub

            ShowCurrentPreview(grdResult)

        Catch ex As Exception
            MessageBox.Show("frmMain:grdResult_CurrentCellChanged：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
    Private Sub grdResult_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdResult.DataSourceChanged

        Try

            ' Forget the previous-preview grid and row, since they refer to the data that was just
            ' replaced.
            pv_grdPrevDataBef = Nothing
            pv_iPrevRowBef = 0

            txtRecCount.Text = CStr(grdResult.CurrentCell.RowNumber + 1)        '先頭が０からはじまっているため

            ShowCurrentPreview(grdResult)

        Catch ex As Exception
            MessageBox.Show("frmMain:grdResult_DataSourceChanged：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub grdResult_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grdResult.Paint

        Try

            ' Re-selects the current row on every repaint so its highlight stays visible; any
            ' failure here, such as a grid without rows, is silently ignored.
            grdResult.Select(grdResult.CurrentCell.RowNumber)

        Catch ex As Exception

        End Try

    End Sub

    '/*==========================================================================*/
    '  結果一覧のキーダウンイベント
    '
    '
    '  備考:
    '/*==========================================================================*/
    Private Sub grdResult_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdResult.KeyDown

        Try

            ' Marking Delete as handled stops the grid from deleting the current result row.
            If e.KeyCode = Keys.Delete Then
                e.Handled = True
            End If

        Catch ex As Exception
            MessageBox.Show("frmMain:grdResult_KeyDown：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region

    '/*==========================================================================*/
    '  結果一覧ボタンのクリックイベント
    '
    '  備考:
    '/*==========================================================================*/
    Private Sub btnExpResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpResult.Click

        PlaySound("Click4.wav")

        ' Reuses the menu item's click handler, so the button and the menu do the same work.
        MenuTResultExp.PerformClick()

        grdResultActive()

    End Sub

    ''' <summary>
    ''' Adds every checked result row to the test tray, then returns focus handling to
    ''' grdResultActive.
    ''' </summary>
    Private Sub btnPutTray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPutTray.Click

        PlaySound("Click4.wav")

        'テストトレイに記録を追加する
        AddWelRecords()

        grdResultActive()

    End Sub

    '/*==========================================================================*/
    '  全チェックマークONボタンのクリックイベント
    '
    '  備考:
    '/*==========================================================================*/
    Private Sub btnAllChecked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllChecked.Click

        ' Sets every result row's check on through AllRowCheckControl.
        PlaySound("Click4.wav")

        'チェックを入れる
        AllRowCheckControl(True)

        grdResultActive()

    End Sub

    '/*==========================================================================*/
    '  全チェックマークOFFボタンのクリックイベント
    '
    '  備考:
    '/*==========================================================================*/
    Private Sub btnAllUnChecked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllUnChecked.Click

        ' Clears every result row's check through AllRowCheckControl.
        PlaySound("Click4.wav")

        'チェックを外す
        AllRowCheckControl(False)

        grdResultActive()

    End Sub

    '/*==========================================================================*/
    '  コンテキストメニューの「テストトレイに入れる」クリックイベント
    '
    '  機能:テストトレイに記録を追加する
    '  備考:
    '/*==========================================================================*/
    Private Sub conMenuResult_TrayIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuResult_TrayIn.Click

        Try

            PlaySound("Type.wav")

            ' pv_sDropDownRow is the row hit by the right-click that opened this menu; a False
            ' return means the row was not added.
            If Not SetTestTrayFromResult(pv_sDropDownRow) Then
                MsgBox("すでに追加されています", MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation, "メッセージ")
            End If

        Catch ex As Exception
            MessageBox.Show("frmMain:conMenuResult_TrayIn_Click：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    '/*==========================================================================*/
    '  コンテキストメニューの「チェックマーク」クリックイベント
    '
    '  機能:チェックマークを入れる
    '  備考:
    '/*==========================================================================*/
    Private Sub conMenuResult_CheckOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuResult_CheckOn.Click

        Try

            ' Acts on the current row, which the right-click in grdResult_MouseDown set to the
            ' clicked row.
            grdResult(grdResult.CurrentCell.RowNumber, 0) = True

        Catch ex As Exception
            MessageBox.Show("frmMain:conMenuResult_CheckOn_Click：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    '/*==========================================================================*/
    '  コンテキストメニューの「チェックマーク」クリックイベント
    '
    '  機能:チェックマークを外す
    '  備考:
    '/*==========================================================================*/
    Private Sub conMenuResult_CheckOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuResult_CheckOff.Click

        Try

            grdResult(grdResult.CurrentCell.RowNumber, 0) = False

        Catch ex As Exception
            MessageBox.Show("frmMain:conMenuResult_CheckOff_Click：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    '/*==========================================================================*/
    '  コンテキストメニューの「PDF出力」クリックイベント
    '
    '  機能:PDFファイルの出力
    '  備考:
    '/*==========================================================================*/
    Private Sub conMenuResult_PDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuResult_PDF.Click

        ' Each export handler below does nothing on an empty result list and hands the whole
        ' result grid to its output routine.
        If GetRecordsCount(grdResult) > 0 Then
            PlaySound("Type.wav")
            OpenFilePDF(grdResult, True)
        End If

    End Sub

    '/*==========================================================================*/
    '  コンテキストメニューの「Text出力」クリックイベント
    '
    '  機能:テキストファイルの出力
    '  備考:
    '/*==========================================================================*/
    Private Sub conMenuResult_Text_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuResult_Text.Click

        If GetRecordsCount(grdResult) > 0 Then
            PlaySound("Type.wav")
            OpenFileTXT(grdResult, True)
        End If

    End Sub

    '/*==========================================================================*/
    '  コンテキストメニューの「Word出力（問題と解答）」クリックイベント
    '
    '  機能:Wordファイルの出力
    '  備考:
    '/*==========================================================================*/
    Private Sub conMenuResult_WpAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuResult_WpAll.Click

        If GetRecordsCount(grdResult) > 0 Then
            PlaySound("Type.wav")
            OpenFileDOCAll(grdResult, True)
        End If

    End Sub

    '/*==========================================================================*/
    '  コンテキストメニューの「Word出力（問題のみ）」クリックイベント
    '
    '  機能:Wordファイルの出力
    '  備考:
    '/*==========================================================================*/
    Private Sub conMenuResult_WpTan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuResult_WpTan.Click

        If GetRecordsCount(grdResult) > 0 Then
            PlaySound("Type.wav")
            OpenFileDOC(grdResult, True)
        End If

    End Sub

    '/*==========================================================================*/
    '  コンテキストメニューの「Word出力（解答のみ）」クリックイベント
    '
    '  機能:Wordファイルの出力
    '  備考:
    '/*==========================================================================*/
    Private Sub conMenuResult_WpAns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuResult_WpAns.Click

        If GetRecordsCount(grdResult) > 0 Then
            PlaySound("Type.wav")
            OpenFileAns(grdResult, True)
        End If

    End Sub

    '/*==========================================================================*/
    '  コンテキストメニューの「Word出力（解答・解説）」クリックイベント
    '
    '  機能:Wordファイルの出力
    '  備考:
    '/*==========================================================================*/
    Private Sub conMenuResult_WpExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuResult_WpExp.Click

        If GetRecordsCount(grdResult) > 0 Then
            PlaySound("Type.wav")
            OpenFileExp(grdResult, True)
        End If

    End Sub

    '/*==========================================================================*/
    '  コンテキストメニューの「Excel出力（履歴）」クリックイベント
    '
    '  機能:Excelファイルの出力
    '  備考:
    '/*==========================================================================*/
    Private Sub conMenuResult_Info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuResult_Info.Click

        If GetRecordsCount(grdResult) > 0 Then
            PlaySound("Type.wav")
            OpenFileInfo(grdResult, True)
        End If

    End Sub

#Region "テストトレイ"

    '/*==========================================================================*/
    '  テストトレイのグリッド初期設定及びセット
    '
    '  機能:テストトレイの設定
    '  備考:
    '/*==========================================================================*/
    Private Sub InitGridWel()

        ' Column widths in grid order; the entries from index 10 to 14 are 0, so those tray
        ' columns exist in the table but are hidden. The array must have an entry for every index
        ' up to UBound(pb_sMappingNameTbl2), or iMLen(i) throws.
        Dim iMLen() As Integer = {35, 170, 100, 80, 100, 80, 80, 80, 80, 80, 0, 0, 0, 0, 0}

        Dim ds As New DataSet("ts_Wel")
        Dim datatable As DataTable
        Dim i As Integer

        Dim tableStyle As DataGridTableStyle
        Dim textColumn() As DataGridColumnStyle

        Try

            With grdWel
                .CaptionVisible = False
                .RowHeadersVisible = False
                .RowHeaderWidth = 20
            End With

            datatable = ds.Tables.Add("t_Wel")

            tableStyle = New DataGridTableStyle()

            tableStyle.MappingName = "t_Wel"
            tableStyle.SelectionBackColor = Color.LightGray
            tableStyle.SelectionForeColor = Color.Black
            tableStyle.AllowSorting = False

            ' One column style per mapping name; index 0 becomes a Boolean check column and all
            ' others are string columns, all read-only, so the tray cannot be edited in place.
            ReDim textColumn(UBound(pb_sMappingNameTbl2))

            For i = LBound(textColumn) To UBound(textColumn)

                If i = 0 Then
                    textColumn(i) = New DataGridBoolColumn()
                    'Mono の DataGridBoolColumn は最初から 0 行目を編集中として扱い (チェックが空に見え、空のトレイから
                    'フォーカスが離れると落ちる)、編集中の行を -1 で始めないので、ここで -1 にしておく
                    GetType(DataGridBoolColumn).GetField("editing_row", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(textColumn(i), -1)
                    datatable.Columns.Add(pb_sMappingNameTbl2(i), System.Type.GetType("System.Boolean"))
                Else
                    textColumn(i) = New DataGridTextBoxColumn()
                    datatable.Columns.Add(pb_sMappingNameTbl2(i), System.Type.GetType("System.String"))
                End If

                textColumn(i).MappingName = pb_sMappingNameTbl2(i)
                textColumn(i).HeaderText = pb_sMappingNameTbl2(i)

                textColumn(i).Width = iMLen(i)

                textColumn(i).NullText = " "

                textColumn(i).ReadOnly = True
                tableStyle.GridColumnStyles.Add(textColumn(i))

            Next i

            grdWel.TableStyles.Add(tableStyle)

            ' Binding to the named table lets the style with MappingName t_Wel apply to the grid.
            grdWel.SetDataBinding(ds, "t_Wel")

            grdWel.AllowDrop = True
            grdWel.AllowSorting = False

        Catch ex As Exception
            MessageBox.Show("frmMain:InitGridWel：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Copies every checked result row into the test tray, showing either one grouped warning when
    ''' several rows include duplicates, or a single already-added message when only one row was
    ''' checked.
    ''' </summary>
    Private Sub AddWelRecords()

        Dim iRow As Integer
        Dim iTmp() As Integer
        Dim ds As DataSet
        Dim dt As DataTable
        Dim iCntCheck As Integer
        Dim bShowed As Boolean
        Dim curOld As Cursor

        Dim bSuccessed As Boolean

        bShowed = False

        '問題一覧から選択分をテストトレイに移動
        ActiveControl = txtDummy

        curOld = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Try

            'テストトレイとして使用するテーブル取得
            ds = CType(grdResult.DataSource, DataSet)
            ' The result table is used only for its row count; the check values are read through
            ' the grid itself.
            dt = ds.Tables(grdResult.DataMember)

            iCntCheck = dt.Rows.Count '結果一覧の件数格納
            ' iTmp always holds one unused trailing slot. Example: checks on rows 2 and 5 give
            ' iTmp = {2, 5, 0} with UBound 2, and the copy loop visits indexes 0 and 1. With no
            ' checks, UBound is 0 and the loop does not run.
            ReDim iTmp(0)  'チェックがあればグリッド一覧の行を格納

            For iRow = 0 To iCntCheck - 1
                If grdResult.Item(iRow, 0) = True Then
                    'チェックがある行の行番号を格納
                    iTmp(UBound(iTmp)) = iRow
                    'カウンタを増やす
                    ReDim Preserve iTmp(UBound(iTmp) + 1)
                End If
            Next

            For iRow = LBound(iTmp) To UBound(iTmp) - 1
                'チェックがある行の内容をトレイにコピーする
                bSuccessed = SetTestTrayFromResult(iTmp(iRow))

                'コピーが出来なかった場合メッセージ表示
                If Not bSuccessed Then
                    ' 1 < UBound(iTmp) means at least two checked rows; then the warning is shown
                    ' once however many duplicates follow.
                    If 1 < UBound(iTmp) Then
                        If Not bShowed Then
                            MsgBox("重複している問題があります。" & vbCrLf & "重複していない問題のみ追加します。", _
                                    MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation, "メッセージ")
                            bShowed = True
                        End If
                    Else
                        MsgBox("すでに追加されています", MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation, "メッセージ")
                    End If
                End If
            Next

        Catch ex As Exception
            ' The cursor is restored here and again after the Try, so it never stays as the wait
            ' cursor after an error.
            Cursor.Current = curOld

            MessageBox.Show("frmMain:AddWelRecords：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Erase iTmp
        Cursor.Current = curOld

    End Sub

    ''' <summary>
    ''' Copies one result row into the tray and returns True only when the row was added; on any
    ''' error it shows a message and also returns False, so callers then report the row as already
    ''' added.
    ''' </summary>
    Private Function SetTestTrayFromResult(ByVal iRow As Integer) As Boolean

        Dim ds As DataSet = CType(grdResult.DataSource, DataSet)
        Dim dt As DataTable = ds.Tables(grdResult.DataMember)

        Dim ds2 As DataSet = CType(grdWel.DataSource, DataSet)
        Dim dt2 As DataTable = ds2.Tables(grdWel.DataMember)

        Dim i As Integer
        Dim bRet As Boolean = False

        Dim sTmpInfo() As String

        Try

            ' Index 0 is left empty because the tray's check column is filled with True, not with
            ' a value from the result row.
            ReDim sTmpInfo(UBound(pb_sMappingNameTbl2))

            For i = LBound(sTmpInfo) + 1 To UBound(sTmpInfo)
                ' Reads result columns 1 to UBound(pb_sMappingNameTbl2) by position, so the result
                ' grid's column order must match the tray's.
                sTmpInfo(i) = GetStringFromDataGrid(grdResult, iRow, i)
            Next
            '    JK は　静的に…
            If Trim(pv_sNowJK) = "" Then
                ' Column 14 read above is replaced by pv_sNowJK, or by a single space when
                ' pv_sNowJK is blank.
                sTmpInfo(14) = " "
            Else
                sTmpInfo(14) = pv_sNowJK
            End If

            'このテストトレイ内に問題が存在するのか
            If CheckDoubleBooking(sTmpInfo(10), sTmpInfo(11)) Then

                ' A row is added only when CheckDoubleBooking accepts columns 10 and 11; otherwise
                ' the function returns False, which callers report as already added. Rows.Add
                ' takes exactly 15 values for tray columns 0 to 14, and every new tray row starts
                ' checked.
                'Mono の DataGrid は、結び付いた空のトレイに最初の行が入ると以後現在行を動かせなくなるので、
                'そのときは結び付けを外して追加し、下で結び直す
                If dt2.Rows.Count = 0 Then grdWel.SetDataBinding(Nothing, "")
                dt2.Rows.Add(True, sTmpInfo(1), sTmpInfo(2), sTmpInfo(3), sTmpInfo(4), _
                                sTmpInfo(5), sTmpInfo(6), sTmpInfo(7), sTmpInfo(8), sTmpInfo(9), _
                                sTmpInfo(10), sTmpInfo(11), sTmpInfo(12), sTmpInfo(13), sTmpInfo(14))

                ' Rebinding happens after every add, not only when the binding was removed for the
                ' first row.
                grdWel.SetDataBinding(ds2, "t_Wel")

                bRet = True
            End If

        Catch ex As Exception
            MessageBox.Show("frmMain:SetTestTrayFromResult：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Checks that the tray has between 1 and 20 checked rows, copies them into pb_sMakeTestData,
    ''' runs frmMakeTestWiz modally, then refreshes the history tree.
    ''' </summary>
    Private Sub OpenMakeTest()

        Dim oFrmMakeTestWiz As frmMakeTestWiz

        Dim ds As DataSet = CType(grdWel.DataSource, DataSet)
        Dim dt As DataTable = ds.Tables(grdWel.DataMember)

        Dim iRow As Integer
        Dim iCol As Integer
        Dim iCnt As Integer
        Dim iCntRow As Integer

        ActiveControl = txtDummy

        ' Lets pending events run, such as the focus change above, before the tray is counted.
        Application.DoEvents()              '他のイベントを待つ

        iCntRow = GetRecordsCount(grdWel)

        'テストトレイに何もない場合
        If iCntRow = 0 Then
            MsgBox("作成する問題をテストトレイに追加してください", MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation, "エラー")
            Exit Sub
        End If

        iCnt = 0
        'チェックが付いている数を数える
        For iRow = 0 To iCntRow - 1
            ' The check count sets the first dimension of pb_sMakeTestData, so it must be final
            ' before the ReDim below.
            If dt.Rows(iRow).Item(0) = True Then iCnt = iCnt + 1
        Next

        If iCnt = 0 Then
            MsgBox("チェックが１つもつけられていません", MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation, "エラー")
            Exit Sub
        End If

        '１度に実行できるテストは最大20
        If iCnt > 20 Then
            MsgBox("１度にテスト作成できるのは２０までです", MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation, "エラー")
            Exit Sub
        End If

        'テスト作成に渡すのは...
        '　チェックが付いている対象データ
        '配列の出来上がり
        ReDim pb_sMakeTestData(iCnt - 1, UBound(pb_sMappingNameTbl2) - 1)

        ' iCnt now indexes the next free row of pb_sMakeTestData, filled in tray order.
        iCnt = 0
        'チェックが付いているデータを取り出す
        For iRow = 0 To iCntRow - 1
            'チェック付いていたら...
            If dt.Rows(iRow).Item(LBound(pb_sMappingNameTbl2)) = True Then
                '全ての列を取りここで配列に格納...
                For iCol = LBound(pb_sMakeTestData, 2) To UBound(pb_sMakeTestData, 2)  'テストトレイのコントロールに基づく
                    ' Appending "" turns a DBNull value into an empty string.
                    pb_sMakeTestData(iCnt, iCol) = dt.Rows(iRow).Item(iCol + 1) & ""
                Next

                'データカウンタを増やす
                iCnt = iCnt + 1
            End If
        Next

        'オブジェクト化されたウィザード呼び出し
        oFrmMakeTestWiz = New frmMakeTestWiz
        ' ShowDialog blocks until the wizard closes, so Dispose and SetHistoryTree run only after
        ' it finishes.
        oFrmMakeTestWiz.ShowDialog()
        oFrmMakeTestWiz.Dispose()

        '履歴ツリー
        SetHistoryTree()

    End Sub

#End Region

End Class
