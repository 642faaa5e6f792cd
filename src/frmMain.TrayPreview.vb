' Runs the question tray grid grdWel on the main form: mouse, drag-and-drop, keyboard and button
' handlers let the user add rows from the result list or history, reorder them and tick them, and
' the context-menu items export the tray. A mouse-down stores the hit row and column in two
' fields, and the following mouse-up reads them to choose between a row swap and a checkbox
' toggle. grdWelActive colours grdWel as the focused grid and grdResult as the unfocused one, then
' refreshes the preview through ShowCurrentPreview. ShowPreview fills the preview text boxes from
' one row of a parameterised OLE DB query. Most handlers catch errors and show them in a message
' box instead of passing them on.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region " このコードはフォーム デザイナにより必要です。"

	Friend WithEvents txtPreTitle As System.Windows.Forms.TextBox
	Friend WithEvents txtKaniHyouji As System.Windows.Forms.TextBox
	Friend WithEvents txtMemo As System.Windows.Forms.TextBox
#End Region
	''' <summary>
	''' Row index from the last mouse-down hit test on grdWel, or -1 when the press was not on a
	''' data row; grdWel_MouseUp compares it with the release row to detect a drag.
	''' </summary>
	Private pv_iWelMouseDownRow As Integer
	''' <summary>
	''' Column index from the same hit test; column 0 is the check column, which the mouse-up
	''' toggles instead of moving rows.
	''' </summary>
	Private pv_iWelMouseDownCol As Integer

	'==============================================================================80
	'   機能：ダブルブッキングチェック
	'   引数：sFileID		In	ファイルID
	'		  sMondaiID		In	問題ID
	'   戻値：True			OK(ダブルブッキングなし）
	'         False			NG(ダブルブッキングあり）
	'   機能：
	'   備考：
	'------------------------------------------------------------------------------
	Private Function CheckDoubleBooking(ByVal sFileID As String, ByVal sMondaiID As String) As Boolean
		' Reads the table bound through DataSource and DataMember, so grdWel must already be bound
		' to a DataSet whose member names a table in it.
		Dim ds As DataSet = grdWel.DataSource
		Dim tbl As DataTable = ds.Tables(grdWel.DataMember)
		Dim i As Integer
		'初期化
		CheckDoubleBooking = False

		Try
			With tbl.Rows
				Dim iMax As Integer = .Count			'レコード数
				For i = 0 To iMax - 1
					' Columns 10 and 11 hold the file ID and question ID; the first row matching
					' both exits with the False set above. For example, a row holding "5" and "12"
					' with arguments "5" and "12" reports a duplicate at once.
					If tbl.Rows(i)(10) = sFileID And tbl.Rows(i)(11) = sMondaiID Then Exit Function		'add 2009/02/10
				Next
			End With
			' Reached only when no row matched, which includes an empty table.
			CheckDoubleBooking = True
		Catch ex As Exception
			MessageBox.Show("frmMain:CheckDoubleBooking：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function

	'==============================================================================80
	'   機能：グリッド出題トレイアクティブ化
	'   引数：
	'   戻値：True			OK
	'         False			NG
	'   機能：
	'   備考：グリッドが向こう側から返されてきた時に使用する
	'         フォーカスをあてることで出題プレビューソースも切り替える
	'------------------------------------------------------------------------------
	Private Function grdWelActive() As Boolean
		' The result is True only when this call switched the active grid to grdWel; it stays
		' False when grdWel was already active or an error occurred.
		grdWelActive = False
		Try
			'フォーカスが無いコントロールのデータグリッドは薄い水色にする --->
			If pv_iActiveGrid <> 1 Then	'数は仮
				' pv_iActiveGrid = 1 marks grdWel as active, so the recolouring runs once per
				' switch and not on every call.
				pv_iActiveGrid = 1
				With grdResult
					.TableStyles(0).SelectionBackColor = System.Drawing.Color.LightGray
					.TableStyles(0).SelectionForeColor = System.Drawing.Color.Black
				End With
				With grdWel
					'フォーカスがあるコントロールは濃い水色
					.TableStyles(0).SelectionBackColor = System.Drawing.Color.RoyalBlue
					.TableStyles(0).SelectionForeColor = System.Drawing.Color.White
				End With
				grdWelActive = True
			End If
			' The preview refresh and focus run on every call, whether or not the colours changed.
			ShowCurrentPreview(grdWel)	'add 2007/06/11
			grdWel.Focus()
			' Lets pending messages run so the new colours and focus are drawn before the caller
			' continues.
			Application.DoEvents()
		Catch ex As Exception
			MessageBox.Show("frmMain:grdWelActive：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function

	'==============================================================================80
	'   機能：グリッドマウスダウン処理
	'   引数：
	'   戻値：
	'   機能：
	'   備考：左ボタン：行選択
	'         コンテキスト有効、無効
	'------------------------------------------------------------------------------
	Private Sub grdWel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdWel.MouseDown
		'変数宣言
		Dim rec As Integer
		Dim iPresentRow As Integer		'プレゼンテーション　add 2007/06/11
		Dim ht As System.Windows.Forms.DataGrid.HitTestInfo
		Dim bEnb As Boolean

		Try

			'出題トレイにレコードが無い場合
			If GetRecordsCount(grdWel) = 0 Then
				' On an empty tray the menu items are disabled and the handler stops, so the
				' stored hit row and column keep their earlier values.
				conMenuWel_TrayDel.Enabled = False
				conMenuWel_PDF.Enabled = False
				conMenuWel_Text.Enabled = False
				conMenuWel_WpAll.Enabled = False
				conMenuWel_WpAns.Enabled = False		'add 2008/07/23
				Exit Sub
			End If

			'チェックマウスダウンのX-Y席から行数を割り出す
			ht = DirectCast(sender, DataGrid).HitTest(e.X, e.Y)
			' HitTest gives -1 for the row when the point is on a header or the blank area below
			' the rows.
			pv_iWelMouseDownRow = ht.Row
			pv_iWelMouseDownCol = ht.Column

			' The current row is captured before it changes so its highlight can be removed with
			' UnSelect.
			iPresentRow = grdWel.CurrentCell.RowNumber		'プレゼンテーション　add 2007/06/11

			'コンテキスト用のレコード数を
			rec = GetRecordsCount(grdWel)

			Select Case e.Button
				'***右ボタン
				Case MouseButtons.Right
					'マウスダウン位置セル座標がデータ行なし
					If pv_iWelMouseDownRow = -1 Then
						' A right-click off the data rows disables every menu item it toggles.
						bEnb = False
					Else
						' On a data row, the items are enabled only when pb_typSubject.sDataDir is
						' non-empty, and the clicked row becomes current so the menu acts on that
						' row.
						bEnb = pb_typSubject.sDataDir <> "" '7-4 add 2008/07/05
						With grdWel
							.UnSelect(iPresentRow)	'add 2007/06/11
							.CurrentRowIndex = pv_iWelMouseDownRow
						End With
					End If
					'コントロール有効
					conMenuWel_TrayDel.Enabled = bEnb
					conMenuWel_PDF.Enabled = bEnb
					conMenuWel_Text.Enabled = bEnb
					conMenuWel_WpAll.Enabled = bEnb
					conMenuWel_WpAns.Enabled = bEnb

				'***左ボタン
				Case MouseButtons.Left
					'マウスダウン位置セル座標がデータ行なし
					If pv_iWelMouseDownRow = -1 Then Exit Sub

					' A press in column 0 leaves the current row alone; the check toggle for that
					' column is done in grdWel_MouseUp.
					If pv_iWelMouseDownCol > 0 Then
						With grdWel
							.UnSelect(iPresentRow)	'add 2007/06/11
							.CurrentRowIndex = pv_iWelMouseDownRow
						End With
					End If

			End Select
			' Also runs after a right-click, so the highlight and preview follow the row the menu
			' now targets.
			grdWelActive()
		Catch ex As Exception
			MessageBox.Show("frmMain:grdWel_MouseDown：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	'-------------------------------------------------------------------------------
	'   機能：グリッドマウスアップ処理
	'   引数：
	'   戻値：
	'   機能：
	'   備考：グリッドの項目名クリック時　ソートすると項目の入れ替わりが起きるため
	'		  その際は行入れ替えが発生しないようにする
	'-------------------------------------------------------------------------------
	Private Sub grdWel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdWel.MouseUp
		Dim ht As System.Windows.Forms.DataGrid.HitTestInfo
		Dim nowRow As Integer
		Dim nowCol As Integer
		Try

			If 0 = GetRecordsCount(grdWel) Then
				Exit Sub
			End If

			'マウスアップの位置から行数を割り出す
			ht = DirectCast(sender, DataGrid).HitTest(e.X, e.Y)
			nowRow = ht.Row
			nowCol = ht.Column

			Select Case e.Button
				Case MouseButtons.Right
					Exit Sub
				Case MouseButtons.Left
					' Press or release off a data row means neither a drag nor a check click.
					If nowRow < 0 Or pv_iWelMouseDownRow < 0 Then
						Exit Sub
					End If
					If nowRow <> pv_iWelMouseDownRow Then
						' Press and release on different rows reorder the tray: pressing on row 2
						' and releasing on row 5 calls SwapRecord(2, 5, ...), and the current row
						' then follows to row 5.
						Call SwapRecord(pv_iWelMouseDownRow, nowRow, grdWel, UBound(pb_sMappingNameTbl2))
						With grdWel
							.UnSelect(pv_iWelMouseDownRow)
							.CurrentRowIndex = nowRow
						End With
					Else
						'選択チェック処理 23 add 2005/08/04
						If (0 = nowCol) Then
							'出題トレイのチェックフォーカス処理
							If pb_typSubject.sDataDir <> "" Then	'7-4 add 2008/07/05
								' A click on the check column of the same row flips the tick when
								' a data directory is set; without one the tick is forced off.
								grdWel(nowRow, 0) = Not grdWel(nowRow, 0)	'7-4 add 2008/07/05
							Else	'7-4 add 2008/07/05
								grdWel(nowRow, 0) = False
							End If	'7-4 add 2008/07/05
						End If
					End If
			End Select

		Catch ex As Exception
			MessageBox.Show("frmMain:grdWel_MouseUp：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

	'-------------------------------------------------------------------------------
	'   機能：出題トレイドラッグエンター
	'   引数：
	'   戻値：
	'   機能：
	'   備考：
	'-------------------------------------------------------------------------------
	Private Sub grdWel_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grdWel.DragEnter
		Try
			' データ形式がテキスト形式であれば、DragDropEffects.CopyをEffectプロパティに設定
			If e.Data.GetDataPresent(DataFormats.Text) Then
				' Only text payloads are accepted because grdWel_DragDrop reads the dragged source
				' row from DataFormats.Text; anything else shows the no-drop cursor.
				e.Effect = DragDropEffects.Copy
			Else
				e.Effect = DragDropEffects.None
			End If
		Catch ex As Exception
			MessageBox.Show("frmMain:grdWel_DragEnter：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	'==============================================================================80
	'   機能：出題トレイドラッグドロップ
	'   引数：
	'   戻値：
	'   機能：
	'   備考：
	'------------------------------------------------------------------------------
	Private Sub grdWel_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grdWel.DragDrop
		Dim iRow As Integer
		Dim bRet As Boolean
		Try
			' The drag source is identified by pv_sWhichDragFrom, not by the payload; "Result" and
			' "History" are handled and any other value is reported as an invalid target.
			If pv_sWhichDragFrom = "Result" Then
				'実施結果一覧　から　出題トレイへのD&D処理の場合
				iRow = e.Data.GetData(DataFormats.Text)	'ドロップされてきたソース側の行を取得

				'出題トレイでの各行を選択してDDをした場合の処理
				If pv_sDropDownRow >= 0 Then
					' This refusal applies only when pv_sDropDownRow is 0 or more and no data
					' directory is set.
					If pb_typSubject.sDataDir = "" Then	'７－４対応　add 2006/03/07
						MsgBox("セットアップされていない年度のデータはトレイに入れることはできません", MsgBoxStyle.Exclamation, "エラー")
						Exit Sub
					End If
				End If

				'テスト用トレイへ１項目を追加
				bRet = SetTestTrayFromResult(iRow)
				' A False result from SetTestTrayFromResult is reported to the user as an item
				' already in the tray.
				If Not bRet Then
					MsgBox("すでに追加されています", MsgBoxStyle.Exclamation, "メッセージ")
				End If
			ElseIf pv_sWhichDragFrom = "History" Then
				'過去ファイル から　出題トレイへのD&D処理の場合
				SetTestTrayFromHistory(False)
			Else
				MsgBox("ドラッグ＆ドロップのコピー先が不正です", MsgBoxStyle.Exclamation, "エラー")
			End If

			' Cleared after every drop that finishes without an exception, so a later drop needs a
			' new drag start to set the source again.
			pv_sWhichDragFrom = ""	'ドラッグ＆ドロップ判断文字列をクリア
		Catch ex As Exception
			MessageBox.Show("frmMain:grdWel_DragDrop：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

	'==============================================================================80
	'   機能：出題トレイカレントセルチェンジ
	'   引数：
	'   戻値：
	'   機能：
	'   備考：
	'------------------------------------------------------------------------------
	Private Sub grdWel_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdWel.CurrentCellChanged
		Try
			'デフォルトの矢印キーのアクションをトレイへの矢印キーの行移動に変更する事
			'をフォーカス
			Dim dtcCell As DataGridCell
			Dim dtcNewCell As DataGridCell
			' A current cell past column 9 is moved back to column 0 of the same row; for example,
			' row 3 column 11 becomes row 3 column 0. That assignment raises this event again with
			' column 0.
			If 9 < grdWel.CurrentCell.ColumnNumber Then
				'ctrl+cの強制キャンセルによる列移動をキャンセル  add 2005/08/18 begin
				dtcCell = grdWel.CurrentCell
				dtcNewCell = New DataGridCell(dtcCell.RowNumber, 0)
				grdWel.CurrentCell = dtcNewCell
				'ctrl+cの強制キャンセルによる列移動をキャンセル  add 2005/08/18  end
			End If
			' grdWelActive refreshes the preview itself; when it returns False (grdWel already
			' active, or an error) ShowCurrentPreview is called again here.
			If grdWelActive() = False Then
				ShowCurrentPreview(grdWel)	'add 2007/06/11
			End If
		Catch ex As Exception
			MessageBox.Show("frmMain:grdWel_CurrentCellChanged：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	'-------------------------------------------------------------------------------
	'   機能：出題トレイデータソースチェンジ
	'   引数：
	'   戻値：
	'   機能：
	'   備考：DataGridのデータがクリアされた場合と追加された場合は前回データを
	'		  クリアする add 2007/06/11
	'-------------------------------------------------------------------------------
	Private Sub grdWel_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdWel.DataSourceChanged
		Try
			' Resets the stored previous grid and row so nothing from the old binding carries over
			' to a cleared or newly filled tray.
			pv_grdPrevDataBef = Nothing
			pv_iPrevRowBef = 0
			'空のトレイがフォーカスを受けても Mono の DataGrid が 0 行目を編集しないよう、新規行を許さない (InitSearchTree と同じ)
			If Not grdWel.DataSource Is Nothing Then GetGridView(grdWel).AllowNew = False
		Catch ex As Exception
			MessageBox.Show("frmMain:grdWel_DataSourceChanged：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	'-------------------------------------------------------------------------------
	'   機能：出題トレイペイントイベント
	'   引数：
	'   戻値：
	'   機能：
	'   備考：DataGridでレコードが追加された場合にハイライトを行う
	'		  add 2007/06/11
	'-------------------------------------------------------------------------------
	Private Sub grdWel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grdWel.Paint
		Try
			' Reselects the current row on every repaint so its highlight stays visible.
			' Exceptions, such as having no current cell, are ignored because this runs on every
			' paint.
			grdWel.Select(grdWel.CurrentCell.RowNumber)
		Catch ex As Exception
			'何もしない
		End Try
	End Sub

	'==============================================================================80
	'   機能：出題トレイキーダウン
	'   引数：
	'   戻値：
	'   機能：
	'   備考：
	'------------------------------------------------------------------------------
	Private Sub grdWel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdWel.KeyDown
		Try
			'出題キークリア
			If e.KeyCode = Keys.Delete Then
				' Marking Delete as handled stops the grid's own processing of that key.
				e.Handled = True
			End If

		Catch ex As Exception
			MessageBox.Show("frmMain:grdWel_KeyDown：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	'==============================================================================80
	'   機能：出題トレイテイアップボタン押下
	'   引数：
	'   戻値：
	'   機能：
	'   備考：出題トレイの行数が１よりも大きければ、メニュー[トレイ]→"削除"と同じ
	'------------------------------------------------------------------------------
	Private Sub btnWelClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWelClear.Click
		'変数定義
		Dim ds As DataSet
		Dim dt As DataTable
		Dim i As Integer

		ds = New DataSet("データセット２")

		' An empty tray needs no confirmation and is left as it is.
		If GetRecordsCount(grdWel) < 1 Then Exit Sub

		' Focus moves to txtDummy, and DoEvents applies it, before the confirmation box opens.
		ActiveControl = txtDummy
		Application.DoEvents()

		Try
			PlaySound("Click4.wav")

			If MsgBox("トレイにある問題を削除しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "確認") = MsgBoxResult.Yes Then
				' The tray is emptied by binding it to a new table named t_Wel rather than
				' deleting rows.
				dt = ds.Tables.Add("t_Wel")

				'列追加
				For i = LBound(pb_sMappingNameTbl2) To UBound(pb_sMappingNameTbl2)
					' The column layout follows pb_sMappingNameTbl2: index 0 becomes the Boolean
					' check column and every other index a String column, matching the layout the
					' other tray code reads by index.
					If 0 = i Then
						'マルチセレクト用列作成
						dt.Columns.Add(pb_sMappingNameTbl2(i), System.Type.GetType("System.Boolean"))
					Else
						dt.Columns.Add(pb_sMappingNameTbl2(i), System.Type.GetType("System.String"))
					End If
				Next

				grdWel.SetDataBinding(ds, "t_Wel")

				' grdWel is marked active just before grdResultActive is called to hand activity
				' to grdResult.
				pv_iActiveGrid = 1		'テストレイがアクテイブのしるし
				' フォーカスが無いコントロールのデータグリッドは薄い水色にする --->
				grdResultActive()
				' <---
			End If
		Catch ex As Exception
			MessageBox.Show("frmMain:btnWelClear_Click：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

	''' <summary>
	''' Moves the current tray record up one place by swapping it with the record above.
	''' </summary>
	Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
		ActiveControl = txtDummy
		Application.DoEvents()

		Dim lCurrentRow As Integer
		Dim rec As Integer

		Try
			'add 2008/08/01
			'7-4 試作書式ではクリックでもプレビューを更新されるように
			If GetRecordsCount(grdWel) = 0 Then Exit Sub
			'end 2008/08/01

			'レコード数を取得する
			rec = GetRecordsCount(grdWel)

			'現在の行番号
			lCurrentRow = grdWel.CurrentCell.RowNumber

			' Row 0 cannot move up. For example, with 5 rows and row 3 current, rows 3 and 2 are
			' swapped and row 2 becomes current; grdWelActive still runs when nothing moved.
			If (0 < rec) And (0 < lCurrentRow) Then
				PlaySound("Click4.wav")
				Call SwapRecord(lCurrentRow, lCurrentRow - 1, grdWel, UBound(pb_sMappingNameTbl2))
				grdWel.UnSelect(lCurrentRow)
				grdWel.CurrentRowIndex = grdWel.CurrentRowIndex - 1
			End If

			grdWelActive()
		Catch ex As Exception
			MessageBox.Show("frmMain:btnUp_Click：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

	Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
		ActiveControl = txtDummy
		Application.DoEvents()

		Dim lCurrentRow As Integer
		Dim rec As Integer

		Try
			'add 2008/08/01
			'7-4 試作書式ではクリックでもプレビューを更新されるように
			If GetRecordsCount(grdWel) = 0 Then Exit Sub
			'end 2008/08/01

			'レコード数を取得する
			rec = GetRecordsCount(grdWel)

			'現在の行番号
			lCurrentRow = grdWel.CurrentCell.RowNumber

			' The last row, rec - 1, cannot move down: with 5 rows, row 4 stays put while rows 0
			' to 3 swap with the row below.
			If (0 < rec) And (lCurrentRow < rec - 1) Then
				PlaySound("Click4.wav")
				Call SwapRecord(lCurrentRow, lCurrentRow + 1, grdWel, UBound(pb_sMappingNameTbl2))
				grdWel.UnSelect(lCurrentRow)
				grdWel.CurrentRowIndex = grdWel.CurrentRowIndex + 1
			End If

			grdWelActive()
		Catch ex As Exception
			MessageBox.Show("frmMain:btnDown_Click：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub btnMakeTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeTest.Click
		PlaySound("Type.wav")
		OpenMakeTest()
	End Sub

	''' <summary>
	''' Each of the seven context-menu export handlers works the same way: it plays a sound, and
	''' only when the tray has at least one row it passes grdWel with True to its output routine.
	''' </summary>
	Private Sub conMenuWel_PDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuWel_PDF.Click
		PlaySound("Type.wav")
		'1行以上存在していたらファイル出力
		If GetRecordsCount(grdWel) > 0 Then
			OpenFilePDF(grdWel, True)
		End If
	End Sub

	Private Sub conMenuWel_Text_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuWel_Text.Click
		PlaySound("Type.wav")
		'1行以上存在していたらファイル出力
		If GetRecordsCount(grdWel) > 0 Then
			OpenFileTXT(grdWel, True)
		End If
	End Sub

	Private Sub conMenuWel_WpAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuWel_WpAll.Click
		PlaySound("Type.wav")
		'1行以上存在していたらファイル出力
		If GetRecordsCount(grdWel) > 0 Then
			OpenFileDOCAll(grdWel, True)
		End If
	End Sub

	Private Sub conMenuWel_WpTan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuWel_WpTan.Click
		PlaySound("Type.wav")
		'1行以上存在していたらファイル出力
		If GetRecordsCount(grdWel) > 0 Then
			OpenFileDOC(grdWel, True)
		End If
	End Sub

	Private Sub conMenuWel_WpAns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuWel_WpAns.Click
		PlaySound("Type.wav")
		'1行以上存在していたらファイル出力
		If GetRecordsCount(grdWel) > 0 Then
			OpenFileAns(grdWel, True)
		End If
	End Sub
	Private Sub conMenuWel_WpExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuWel_WpExp.Click
		PlaySound("Type.wav")
		'1行以上存在していたらファイル出力
		If GetRecordsCount(grdWel) > 0 Then
			OpenFileExp(grdWel, True)
		End If
	End Sub

	Private Sub conMenuWel_Info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuWel_Info.Click
		PlaySound("Type.wav")
		'1行以上存在していたらファイル出力
		If GetRecordsCount(grdWel) > 0 Then
			OpenFileInfo(grdWel, True)
		End If
	End Sub

	'プレビュー関連情報クリア
	Private Sub ClearPreview()
		' Empties every preview box; ShowPreview calls this first, so a query that returns no row
		' leaves the panel blank.
		txtPreTitle.Text = ""
		txtFileNo.Text = ""
		txtSetsumon.Text = ""
		txtMondaiNaiyou.Text = ""
		txtKaniHyouji.Text = "" '20 add 2005/08/03
		txtBunrui1.Text = ""
		txtBunrui2.Text = ""
		txtBunrui3.Text = ""
		txtBunrui4.Text = ""
		txtBunrui5.Text = ""
		txtMemo.Text = ""
		txtBikou.Text = ""
	End Sub

	'==============================================================================80
	'   機能：印刷プレビューコントロールへデータ表示
	'   引数：sFileID:     セットアップファイルindex
	'   戻値：
	'   機能：データベースから指定されたファイルのデータを取得し、プレビューコントロール表示
	'   備考：
	'------------------------------------------------------------------------------
	Private Sub ShowPreview(ByVal sFileID As String, ByVal sMondaiID As String, ByVal sDaimonNo As String, Optional ByVal bExist As Boolean = True)
		Dim ds As DataSet		'結果セット
		Dim s As String		'SQL作業用
		Dim row As DataRow	'データセット取り出し用添え字
		Dim tbl As DataTable
		Dim cn As OleDbConnection = New OleDbConnection()
		Dim da As OleDbDataAdapter

		ds = New DataSet("ds_Preview")

		Try
			ClearPreview()	'初期化

			' A fresh connection is built from CreateDBConnStr on each call, and Fill opens it as
			' needed.
			cn.ConnectionString = CreateDBConnStr()
			'SQL作成
			s = "SELECT "
			' The select order fixes the indexes read below: 0 NyushiInfo, 1 Mondai, 2
			' MondaiThema, 3 ExamText, 4 to 8 the five BunruiName joins, 9 MainMemo, 10 ExtraMemo.
			s = s & "NyushiInfo,"				'出題概要
			s = s & "Mondai,"				'問文
			s = s & "MondaiThema,"			'問題内容		'13 mod 2005/08/03
			s = s & "ExamText,"				'簡易表示
			s = s & "BunruiIndex.BunruiName,"	'テーマ
			s = s & "BunruiIndex_1.BunruiName,"	'科目
			s = s & "BunruiIndex_2.BunruiName,"	'品詞
			s = s & "BunruiIndex_3.BunruiName,"	'設問
			s = s & "BunruiIndex_4.BunruiName,"	'中項目
			s = s & "MainMemo,"	'20-2	add 2008/08/11
			s = s & "ExtraMemo "	'20-2	add 2008/08/11
			s = s & "FROM preView "
			' OLE DB binds the ? placeholders by position, so the parameters below must be added
			' in the same order as FileID, MondaiID and DaimonNo appear here.
			s = s & "WHERE FileID=?"			'データファイルID			'fgno mod 2005/08/08
			s = s & " AND MondaiID=?"		'問題ID			'fgno mod 2005/08/08
			s = s & " AND DaimonNo=?"	'問題番号

			da = New OleDbDataAdapter(s, cn)
			' CInt throws for a non-numeric ID; the catch below then reports it and the preview
			' stays cleared.
			da.SelectCommand.Parameters.Add("FileID", OleDbType.Integer).Value = CInt(sFileID)
			da.SelectCommand.Parameters.Add("MondaiID", OleDbType.Integer).Value = CInt(sMondaiID)
			' Appending an empty string turns a Nothing argument into an empty string for the
			' VarWChar parameter.
			da.SelectCommand.Parameters.Add("DaimonNo", OleDbType.VarWChar).Value = sDaimonNo & ""
			da.Fill(ds, "t_Preview")

			'値があればプレビュー枠へ表示
			tbl = ds.Tables("t_Preview")
			' Only the first returned row is shown, even if the keys match more than one.
			If 0 < tbl.Rows.Count Then

				'一行分取り出し
				row = tbl.Rows(0) '0.1.mod.20051226

				'プレビュー枠へ代入
				txtPreTitle.Text = row.Item(0) & ""				'問題標題
				' The file number box shows the DaimonNo argument, not a value read from the
				' database.
				txtFileNo.Text = sDaimonNo						'ファイルNO
				txtSetsumon.Text = row.Item(1) & ""				'問題設問		'13 mod 2005/08/03
				txtMondaiNaiyou.Text = row.Item(2) & ""			'問題内容
				txtBunrui1.Text = row.Item(4) & ""				'ﾃｰﾏ
				txtBunrui2.Text = row.Item(5) & ""				'科目
				txtBunrui3.Text = row.Item(6) & ""				'品詞
				txtBunrui4.Text = row.Item(7) & ""				'設問
				txtBunrui5.Text = row.Item(8) & ""				'中項目
				txtMemo.Text = Trim(row.Item(9) & "")			'メモ	add 2007/06/13
				txtBikou.Text = row.Item(10) & ""				'備考	add 2008/08/11

				' The simple display text is filled only when bExist is True and the trimmed
				' ExamText is non-empty; otherwise it stays blank from ClearPreview.
				If bExist And (Trim(row.Item(3) & "") <> "") Then
					txtKaniHyouji.Text = row.Item(3) & ""			'簡易表示		'20 add 2005/08/03
				End If
			End If

			' 切断
			cn.Close()		'add 2009/02/10

		Catch ex As Exception
			MessageBox.Show("frmMain:ShowPreview：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

End Class
