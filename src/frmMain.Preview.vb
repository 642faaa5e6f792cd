' Drives the preview side of the main form. When the current row of a grid changes,
' ShowCurrentPreview checks which related files exist, then sets the preview, the file buttons and
' the edit menu items to match. Three note boxes save their text to the MainIndex table when they
' lose focus, but only while their lock button has made them writable; the memo box also copies
' the new text into both grids' tables. The file, size and lock buttons first move focus to
' txtDummy so that a pending note save runs before their own action. ControlPreview folds and
' unfolds the preview panel, and MenuEPreview.Checked records which of the two states it is in.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Width of PanelRight captured when ControlPreview hides the panel, and given back to it when
    ''' the panel is shown again.
    ''' </summary>
    Private pv_iPreviewWidth As Integer
	
    ''' <summary>
    ''' Preview panel that ControlPreview hides and shows; its width is saved in pv_iPreviewWidth
    ''' across a hide.
    ''' </summary>
    Friend WithEvents PanelRight As System.Windows.Forms.Panel

#Region "■■プレビュー関連■■"

	'************************************************************************************
	'* 機能      : 選択行のデータのプレビュー表示をする処理
	'*
	'* 返り値    : なし
	'*
	'* 機能説明  :
	'*
	'* 備考      :
	'************************************************************************************
	Private Sub ShowCurrentPreview(ByRef grdData As DataGrid)
		' The six flags take the results of the OpenFile* checks in the order PDF, text, full DOC,
		' DOC, answer, info, and decide which buttons and menu items are enabled.
		Dim bFlg1, bFlg2, bFlg3, bFlg4, bFlg5, bFlg6 As Boolean
		Dim iRow As Integer
		Dim strFile, strID, strMondai As String
        Dim bFlgSound As Boolean

        ' Any error stops the button and menu update part-way and shows the method name with
        ' Err.Number and Err.Description; nothing is passed on to the caller.
        On Error GoTo Exception

        ' A row number outside the rows (negative, or 0 on an empty grid, which is what Mono's
        ' DataGrid reports) takes the Else branch, which clears the preview and disables every
        ' file button and menu item.
        iRow = grdData.CurrentCell.RowNumber

        ' ２重読込を防ぐ
        If pv_grdPrevDataBef Is Nothing = False Then
            ' The same grid object with the same row as the previous call means nothing has
            ' changed, so the file checks and the preview are not run again.
            If grdData Is pv_grdPrevDataBef And iRow = pv_iPrevRowBef Then
                Exit Sub
            End If
        End If
        ' The grid and row are recorded before the range test, so an out-of-range row is
        ' remembered too and the clearing branch is not repeated for it.
        pv_grdPrevDataBef = grdData
        pv_iPrevRowBef = iRow

        ' Both sides of the And are evaluated, so GetRecordsCount is called even for a negative
        ' row; only a row from 0 to count-1 gets a preview.
        If 0 <= iRow And iRow < GetRecordsCount(grdData) Then
            ' 問題番号の取得
            Call GetFileID(grdData, iRow, strID, strMondai, strFile)

                ' 音声プレビュー存在確認＆再生ボタン有効・無効処理
            btnListenSound.Visible = False
            If btnListenSound.Visible Then
                bFlgSound = OpenFileSound(grdData, False)
            End If

            ' PDFプレビュー存在確認＆プレビュー表示処理
            bFlg1 = OpenFilePDF(grdData, False)
            ' Textプレビュー存在確認＆プレビュー表示処理
            bFlg2 = OpenFileTXT(grdData, False)
            ' DOC全部訳プレビュー存在確認＆プレビュー表示処理
            bFlg3 = OpenFileDOCAll(grdData, False)
            ' DOCプレビュー存在確認＆プレビュー表示処理
            bFlg4 = OpenFileDOC(grdData, False)
            ' DOC解答・解説プレビュー存在確認＆プレビュー表示処理
            bFlg5 = OpenFileAns(grdData, False)
            ' 情報プレビュー存在確認＆プレビュー表示処理
            bFlg6 = OpenFileInfo(grdData, False)

            ' The last argument is True when a PDF, text, DOC or answer file exists; the full DOC
            ' (bFlg3) and info (bFlg6) results do not count. For example, with only the text file
            ' found, bFlg2 alone is True and the argument is True.
            Call ShowPreview(strID, strMondai, strFile, bFlg1 Or bFlg2 Or bFlg4 Or bFlg5)

            With btnListenSound
                If .Visible Then
                    If bFlgSound Then
                        .BackgroundImage = imgListenSound.Images(1)
                    Else
                        .BackgroundImage = imgListenSound.Images(0)
                    End If
                    .Enabled = bFlgSound
                End If
            End With
            ' In each image list, index 1 is the picture for an available file and index 0 for a
            ' missing one; Enabled follows the same flag.
            With btnShowPDF
                If bFlg1 Then
                    .BackgroundImage = imgShowPDF.Images(1)
                Else
                    .BackgroundImage = imgShowPDF.Images(0)
                End If
                .Enabled = bFlg1
            End With
            With btnShowText
                If bFlg2 Then
                    .BackgroundImage = imgShowText.Images(1)
                Else
                    .BackgroundImage = imgShowText.Images(0)
                End If
                .Enabled = bFlg2
            End With
            With btnShowWpAppAll
                If bFlg3 Then
                    .BackgroundImage = imgShowWpAppAll.Images(1)
                Else
                    .BackgroundImage = imgShowWpAppAll.Images(0)
                End If
                .Enabled = bFlg3
            End With
            With btnShowWpApp
                If bFlg4 Then
                    .BackgroundImage = imgShowWpApp.Images(1)
                Else
                    .BackgroundImage = imgShowWpApp.Images(0)
                End If
                .Enabled = bFlg4
            End With
            With btnShowWpAppAns
                If bFlg5 Then
                    .BackgroundImage = imgShowWpAppAns.Images(1)
                Else
                    .BackgroundImage = imgShowWpAppAns.Images(0)
                End If
                .Enabled = bFlg5
            End With
            ' The Exp button has no check of its own and follows bFlg4, the DOC result, so it is
            ' enabled exactly when btnShowWpApp is.
            With btnShowWpAppExp
                If bFlg4 Then
                    .BackgroundImage = imgShowWpAppExp.Images(1)
                Else
                    .BackgroundImage = imgShowWpAppExp.Images(0)
                End If
                .Enabled = bFlg4
            End With
            With btnShowInfo
                If bFlg6 Then
                    .BackgroundImage = imgShowInfo.Images(1)
                Else
                    .BackgroundImage = imgShowInfo.Images(0)
                End If
                .Enabled = bFlg6
            End With
            ' The menu items mirror the buttons one for one, with MenuEEditExp again following
            ' bFlg4.
            MenuEOpenSound.Enabled = bFlgSound
            MenuEEditPDF.Enabled = bFlg1
            MenuEEditText.Enabled = bFlg2
            MenuEEditDoc.Enabled = bFlg3
            MenuEEditDocTan.Enabled = bFlg4
            MenuEEditAns.Enabled = bFlg5
            MenuEEditExp.Enabled = bFlg4
            MenuEEditInfo.Enabled = bFlg6
        Else
            ' With no valid row, the preview is cleared and every file button falls back to image
            ' 0 and is disabled, together with its menu item.
            ClearPreview()
            btnListenSound.Visible = False
            With btnShowPDF
                .BackgroundImage = imgShowPDF.Images(0)
                .Enabled = False
            End With
            With btnShowText
                .BackgroundImage = imgShowText.Images(0)
                .Enabled = False
            End With
            With btnShowWpAppAll
                .BackgroundImage = imgShowWpAppAll.Images(0)
                .Enabled = False
            End With
            With btnShowWpApp
                .BackgroundImage = imgShowWpApp.Images(0)
                .Enabled = False
            End With
            With btnShowWpAppAns
                .BackgroundImage = imgShowWpAppAns.Images(0)
                .Enabled = False
            End With
            With btnShowWpAppExp
                .BackgroundImage = imgShowWpAppExp.Images(0)
                .Enabled = False
            End With
            With btnShowInfo
                .BackgroundImage = imgShowInfo.Images(0)
                .Enabled = False
            End With
            MenuEOpenSound.Enabled = False
            MenuEEditPDF.Enabled = False
            MenuEEditText.Enabled = False
            MenuEEditDoc.Enabled = False
            MenuEEditDocTan.Enabled = False
            MenuEEditAns.Enabled = False
            MenuEEditExp.Enabled = False
            MenuEEditInfo.Enabled = False
        End If
		
		Exit Sub
		
Exception: 
        MessageBox.Show("frmMain:ShowCurrentPreview：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
	End Sub

#End Region
	
#Region "■■テキストボックス関連■■"

	'********************************************************************************************************
	'* 機能      : メモテキストボックスの読込完了を処理
	'*
	'* 返り値    : なし
	'*
	'* 機能説明  :
	'*
	'* 備考      :
	'********************************************************************************************************
	Private Sub txtMemo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemo.LostFocus
        ' dtGrid1 is the table behind grdResult and dtGrid2 the table behind grdWel; after the
        ' database write, both get the new memo.
        Dim dtGrid1, dtGrid2 As DataTable
        Dim i, iRow As Integer
		Dim cnDB As New OleDbConnection
		Dim cmdDB As OleDbCommand
		Dim strDB, strWork As String

		' テキスト書込み可能なら処理を行う
        If txtMemo.ReadOnly = True Then
            Exit Sub
        End If

        ' An error from here on closes the connection and shows a message; the grids are not
        ' updated.
        On Error GoTo Exception

        ' pv_iActiveGrid 0 means grdResult and 1 means grdWel; any other value leaves without
        ' saving.
        Select Case pv_iActiveGrid
            Case 0
                iRow = grdResult.CurrentCell.RowNumber

            Case 1
                iRow = grdWel.CurrentCell.RowNumber

            Case Else
                Exit Sub
        End Select

        ' Single quotes are doubled and then halved again before use, so the saved value is just
        ' the trimmed text: "it's" becomes "it''s" and then "it's" again.
        strWork = Replace(Trim(txtMemo.Text), "'", "''")
        ' An empty or all-blank box is written as one space rather than an empty string.
        If strWork = "" Then strWork = " "

        ' ＤＢ書込み処理
        strDB = "UPDATE MainIndex SET MainMemo=? "
        ' Columns 10 and 11 of the displayed row supply FileID and MondaiID; they are pasted into
        ' the SQL text, and only the memo goes through the ? parameter.
        Select Case pv_iActiveGrid
            Case 0
                strDB = strDB & "WHERE FileID=" & GetStringFromDataGrid(grdResult, iRow, 10)
                strDB = strDB & " AND MondaiID=" & GetStringFromDataGrid(grdResult, iRow, 11)

            Case 1
                strDB = strDB & "WHERE FileID=" & GetStringFromDataGrid(grdWel, iRow, 10)
                strDB = strDB & " AND MondaiID=" & GetStringFromDataGrid(grdWel, iRow, 11)

        End Select
        ' ＤＢコネクションの作成
		cnDB.ConnectionString = CreateDBConnStr()
		
		' ＤＢオープン
		cnDB.Open()
		
		' OleDb binds ? placeholders by position, so the parameter's name only labels it and the
		' single Add fills the one placeholder.
		cmdDB = New OleDbCommand(strDB, cnDB)
		cmdDB.Parameters.Add(New OleDbParameter("MainMemo", Replace(strWork, "''", "'")))
		cmdDB.ExecuteNonQuery()
		
		' ＤＢクローズ
		cnDB.Close()

        ' Layout is suspended while the grid tables change and resumed after both grids are
        ' invalidated.
        Me.SuspendLayout()

        ' 結果グリッドに書き込み
        dtGrid1 = CType(grdResult.DataSource, DataSet).Tables(grdResult.DataMember)
        dtGrid2 = CType(grdWel.DataSource, DataSet).Tables(grdWel.DataMember)
        ' The edited row's grid is updated first, and then every row in the other grid's table
        ' with the same FileID and MondaiID pair gets the same memo.
        Select Case pv_iActiveGrid
            Case 0
                '並べ替えた表示の行をテーブルの行番号にする
                iRow = dtGrid1.Rows.IndexOf(GetGridView(grdResult)(iRow).Row)
                ' Column 3 of the table holds the memo; iRow is now an index into dtGrid1.Rows,
                ' not a display position.
                dtGrid1.Rows(iRow).Item(3) = Replace(strWork, "''", "'")
                ' 母グリッドデータ更新
                For i = 0 To dtGrid2.Rows.Count - 1
                    ' Rows are matched on columns 10 and 11, the same key used in the WHERE
                    ' clause, and each match is updated, not just the first one.
                    If dtGrid2.Rows(i).Item(10) = dtGrid1.Rows(iRow).Item(10) _
                    And dtGrid2.Rows(i).Item(11) = dtGrid1.Rows(iRow).Item(11) Then
                        dtGrid2.Rows(i).Item(3) = Replace(strWork, "''", "'")
                    End If
                Next i

            Case 1
                ' For grdWel, the display row number from CurrentCell is used directly as the
                ' index into dtGrid2.Rows.
                dtGrid2.Rows(iRow).Item(3) = Replace(strWork, "''", "'")
                ' 母グリッドデータ更新
                For i = 0 To dtGrid1.Rows.Count - 1
                    If dtGrid1.Rows(i).Item(10) = dtGrid2.Rows(iRow).Item(10) _
                    And dtGrid1.Rows(i).Item(11) = dtGrid2.Rows(iRow).Item(11) Then
                        dtGrid1.Rows(i).Item(3) = Replace(strWork, "''", "'")
                    End If
                Next i

        End Select
        'Mono の DataGrid は書き換えたセルを描き直さないので、両グリッドを描き直す
        grdResult.Invalidate()
        grdWel.Invalidate()
		
		Me.ResumeLayout()

        Exit Sub

Exception: 
        ' Reached whether or not Open succeeded; the connection is closed before the message is
        ' shown.
        cnDB.Close()
        MessageBox.Show("frmMain:txtMemo_LostFocus：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
	End Sub
	
	'********************************************************************************************************
	'* 機能      : テキストボックスの読込完了を処理
	'*
	'* 返り値    : なし
	'*
	'* 機能説明  : 適宜欄にて使用
	'*
	'* 備考      :
	'********************************************************************************************************
	Private Sub txtKaniHyouji_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKaniHyouji.LostFocus
        ' Follows the same steps as the memo handler but writes ExamText, and it does not touch
        ' the grid tables, so the grids keep their old values until they are reloaded.
        Dim iRow As Integer
		Dim cnDB As New OleDbConnection
		Dim cmdDB As OleDbCommand
		Dim strDB, strWork As String

		' テキスト書込み可能なら処理を行う
		If txtKaniHyouji.ReadOnly = True Then
			Exit Sub
        End If

        On Error GoTo Exception

        Select Case pv_iActiveGrid
            Case 0
                iRow = grdResult.CurrentCell.RowNumber

            Case 1
                iRow = grdWel.CurrentCell.RowNumber

            Case Else
                Exit Sub
        End Select

        ' Quote doubling and the later halving cancel out, and empty input is stored as a single
        ' space, as in the memo handler.
        strWork = Replace(Trim(txtKaniHyouji.Text), "'", "''")
        If strWork = "" Then strWork = " "

        ' ＤＢ書込み処理
        strDB = "UPDATE MainIndex SET ExamText=? "
        ' The key values come from columns 10 and 11 of the current row of the active grid.
        Select Case pv_iActiveGrid
            Case 0
                strDB = strDB & "WHERE FileID=" & GetStringFromDataGrid(grdResult, iRow, 10)
                strDB = strDB & " AND MondaiID=" & GetStringFromDataGrid(grdResult, iRow, 11)

            Case 1
                strDB = strDB & "WHERE FileID=" & GetStringFromDataGrid(grdWel, iRow, 10)
                strDB = strDB & " AND MondaiID=" & GetStringFromDataGrid(grdWel, iRow, 11)

        End Select
        ' ＤＢコネクションの作成
		cnDB.ConnectionString = CreateDBConnStr()
		
		' ＤＢオープン
		cnDB.Open()
		
		' The one positional parameter carries the text; its name has no effect on binding.
		cmdDB = New OleDbCommand(strDB, cnDB)
		cmdDB.Parameters.Add(New OleDbParameter("ExamText", Replace(strWork, "''", "'")))
		cmdDB.ExecuteNonQuery()
		
		' ＤＢクローズ
		cnDB.Close()
		
		Exit Sub
		
Exception: 
        cnDB.Close()
        MessageBox.Show("frmMain:txtKaniHyouji_LostFocus：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
	End Sub
	
	'********************************************************************************************************
	'* 機能      : テキストボックスの読込完了を処理
	'*
	'* 返り値    : なし
	'*
	'* 機能説明  : 適宜欄にて使用
	'*
	'* 備考      :
	'********************************************************************************************************
	Private Sub txtBikou_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBikou.LostFocus
        ' Same steps as txtKaniHyouji_LostFocus, but the text is written to ExtraMemo.
        Dim iRow As Integer
		Dim cnDB As New OleDbConnection
		Dim cmdDB As OleDbCommand
		Dim strDB, strWork As String

		' テキスト書込み可能なら処理を行う
		If txtBikou.ReadOnly = True Then
			Exit Sub
        End If

        On Error GoTo Exception

        Select Case pv_iActiveGrid
            Case 0
                iRow = grdResult.CurrentCell.RowNumber

            Case 1
                iRow = grdWel.CurrentCell.RowNumber

            Case Else
                Exit Sub
        End Select

        ' Trimmed text with quotes doubled here and halved at the parameter, so the stored value
        ' is the trimmed text; blank input becomes one space.
        strWork = Replace(Trim(txtBikou.Text), "'", "''")
        If strWork = "" Then strWork = " "

        ' ＤＢ書込み処理
        strDB = "UPDATE MainIndex SET ExtraMemo=? "
        Select Case pv_iActiveGrid
            Case 0
                strDB = strDB & "WHERE FileID=" & GetStringFromDataGrid(grdResult, iRow, 10)
                strDB = strDB & " AND MondaiID=" & GetStringFromDataGrid(grdResult, iRow, 11)

            Case 1
                strDB = strDB & "WHERE FileID=" & GetStringFromDataGrid(grdWel, iRow, 10)
                strDB = strDB & " AND MondaiID=" & GetStringFromDataGrid(grdWel, iRow, 11)

        End Select
        ' ＤＢコネクションの作成
		cnDB.ConnectionString = CreateDBConnStr()
		
		' ＤＢオープン
		cnDB.Open()
		
		' The key goes into the SQL text and the note value goes through the positional parameter.
		cmdDB = New OleDbCommand(strDB, cnDB)
		cmdDB.Parameters.Add(New OleDbParameter("ExtraMemo", Replace(strWork, "''", "'")))
		cmdDB.ExecuteNonQuery()
		
		' ＤＢクローズ
		cnDB.Close()
		
		Exit Sub
		
Exception: 
        cnDB.Close()
        MessageBox.Show("frmMain:txtBikou_LostFocus：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
	End Sub
		
	''' <summary>
	''' Double-clicking the box has the same effect as btnSizeKaniHyouji: it clicks MenuEMaxMin.
	''' </summary>
	Private Sub txtKaniHyouji_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKaniHyouji.DoubleClick
		MenuEMaxMin.PerformClick()
	End Sub
	
#End Region

#Region "■■プレビューボタン処理■■"

	''' <summary>
	''' Clicking the panel toggles the preview directly, without first moving focus to txtDummy as
	''' btnPreviewControl_Click does.
	''' </summary>
	Private Sub PanelPreviewControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelPreviewControl.Click
		Call ControlPreview()
	End Sub
	
	''' <summary>
	''' Image indexes 0 and 1 are the normal and hover pictures while the preview is shown; 2 and 3
	''' are the same pair while it is hidden.
	''' </summary>
	Private Sub PanelPreviewControl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelPreviewControl.MouseEnter
		If MenuEPreview.Checked = True Then
			btnPreviewControl.ImageIndex = 1
		Else
			btnPreviewControl.ImageIndex = 3
		End If
	End Sub
	
	''' <summary>
	''' Restores the non-hover picture for the current preview state.
	''' </summary>
	Private Sub PanelPreviewControl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelPreviewControl.MouseLeave
		If MenuEPreview.Checked = True Then
			btnPreviewControl.ImageIndex = 0
		Else
			btnPreviewControl.ImageIndex = 2
		End If
	End Sub
	
	''' <summary>
	''' Moving focus away and pumping messages lets a note box that had focus run its LostFocus save
	''' before the layout changes.
	''' </summary>
	Private Sub btnPreviewControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreviewControl.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
		Call ControlPreview()
	End Sub

    Private Sub btnPreviewControl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreviewControl.MouseEnter
		If MenuEPreview.Checked = True Then
			btnPreviewControl.ImageIndex = 1
		Else
			btnPreviewControl.ImageIndex = 3
		End If
	End Sub
	
	Private Sub btnPreviewControl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreviewControl.MouseLeave
		If MenuEPreview.Checked = True Then
			btnPreviewControl.ImageIndex = 0
		Else
			btnPreviewControl.ImageIndex = 2
		End If
	End Sub
	
	''' <summary>
	''' Toggles the preview panel. MenuEPreview.Checked is read as the current state and flipped at
	''' the end of each branch, so the menu check, the button image and the tooltip stay in step.
	''' </summary>
	Private Sub ControlPreview()
        Call ControlGridArea()

        If MenuEPreview.Checked = True Then
            ' プレビューエリアが表示状態から仕舞う時
            pv_iPreviewWidth = PanelRight.Width
            PanelRight.Visible = False
            btnPreviewControl.ImageIndex = 2
            ToolTip.SetToolTip(btnPreviewControl, TIPS_PREVHIDE)
            MenuEPreview.Checked = False
            ' MenuEMaxMin works only while the preview is shown, so it is disabled here and
            ' enabled again in the other branch.
            MenuEMaxMin.Enabled = False
        Else
            ' プレビューエリアが仕舞われた状態から表示する時
            PanelRight.Width = pv_iPreviewWidth
            ' The saved width is applied before the panel becomes visible, and its contents are
            ' resized only after it is shown.
            PanelRight.Visible = True
            btnPreviewControl.ImageIndex = 0
            ToolTip.SetToolTip(btnPreviewControl, TIPS_PREVSHOW)
            MenuEPreview.Checked = True
            MenuEMaxMin.Enabled = True
            Call ResizePreviewArea()
        End If
        ' The search tree is resized after either change, because the panel's visibility alters
        ' the room left for it.
        Call ResizeSearchTree()
	End Sub
	
	Private Sub ControlGridArea()
        Try

        Catch ex As Exception
            MessageBox.Show("frmMain:ControlGridArea：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "■■メニューバーなしコントロール処理■■"
	
	''' <summary>
	''' Like the other file buttons: save any focused note through the focus move, play the click
	''' sound, then run the same action as the matching menu item.
	''' </summary>
	Private Sub btnListenSound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnListenSound.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		MenuEOpenSound.PerformClick()
	End Sub
	
	''' <summary>
	''' Opens whatever MenuEEditPDF opens; the button is enabled only when ShowCurrentPreview found
	''' a PDF for the row.
	''' </summary>
	Private Sub btnShowPDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowPDF.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		MenuEEditPDF.PerformClick()
	End Sub
	
	Private Sub btnShowText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowText.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		MenuEEditText.PerformClick()
	End Sub
	
	Private Sub btnShowWpAppAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowWpAppAll.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		MenuEEditDoc.PerformClick()
	End Sub
	
	Private Sub btnShowWpApp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowWpApp.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		MenuEEditDocTan.PerformClick()
	End Sub
	
	Private Sub btnShowWpAppAns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowWpAppAns.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		MenuEEditAns.PerformClick()
	End Sub
	
	''' <summary>
	''' Runs MenuEEditExp, whose availability comes from the same DOC check as btnShowWpApp.
	''' </summary>
	Private Sub btnShowWpAppExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowWpAppExp.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		MenuEEditExp.PerformClick()
	End Sub
	
	Private Sub btnShowInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowInfo.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		MenuEEditInfo.PerformClick()
	End Sub
	
	''' <summary>
	''' Same action as double-clicking txtKaniHyouji.
	''' </summary>
	Private Sub btnSizeKaniHyouji_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSizeKaniHyouji.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		MenuEMaxMin.PerformClick()
	End Sub
	
	''' <summary>
	''' Toggles whether the box is editable. Only while ReadOnly is False does its LostFocus handler
	''' write to the database, and the light yellow background with image 1 marks that state.
	''' </summary>
	Private Sub btnLockKaniHyouji_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLockKaniHyouji.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		With btnLockKaniHyouji
			If txtKaniHyouji.ReadOnly Then
				.BackgroundImage = imgLockText.Images(1)
				ToolTip.SetToolTip(btnLockKaniHyouji, TIPS_BTNUNLOCK)
				txtKaniHyouji.BackColor = System.Drawing.Color.LightYellow
				txtKaniHyouji.ReadOnly = False
			Else
				.BackgroundImage = imgLockText.Images(0)
				ToolTip.SetToolTip(btnLockKaniHyouji, TIPS_BTNLOCK)
				txtKaniHyouji.BackColor = System.Drawing.Color.White
				txtKaniHyouji.ReadOnly = True
			End If
		End With
	End Sub
	
	''' <summary>
	''' Same toggle for txtBikou, which gates the ExtraMemo save.
	''' </summary>
	Private Sub btnLockBikou_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLockBikou.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		With btnLockBikou
			If txtBikou.ReadOnly Then
				.BackgroundImage = imgLockText.Images(1)
				ToolTip.SetToolTip(btnLockBikou, TIPS_BTNUNLOCK)
				txtBikou.BackColor = System.Drawing.Color.LightYellow
				txtBikou.ReadOnly = False
			Else
				.BackgroundImage = imgLockText.Images(0)
				ToolTip.SetToolTip(btnLockBikou, TIPS_BTNLOCK)
				txtBikou.BackColor = System.Drawing.Color.White
				txtBikou.ReadOnly = True
			End If
		End With
	End Sub
	
	''' <summary>
	''' Same toggle for txtMemo, which gates the MainMemo save and the grid update.
	''' </summary>
	Private Sub btnLockMemo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLockMemo.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        PlaySound("Type.wav")
		With btnLockMemo
			If txtMemo.ReadOnly Then
				.BackgroundImage = imgLockText.Images(1)
				ToolTip.SetToolTip(btnLockMemo, TIPS_BTNUNLOCK)
				txtMemo.BackColor = System.Drawing.Color.LightYellow
				txtMemo.ReadOnly = False
			Else
				.BackgroundImage = imgLockText.Images(0)
				ToolTip.SetToolTip(btnLockMemo, TIPS_BTNLOCK)
				txtMemo.BackColor = System.Drawing.Color.White
				txtMemo.ReadOnly = True
			End If
		End With
	End Sub
	
	''' <summary>
	''' Switching tabs only moves focus away, so a focused note box saves through its LostFocus.
	''' </summary>
	Private Sub TabCtrPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCtrPreview.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
	End Sub
	
	''' <summary>
	''' The history buttons play a different sound and run their menu items without moving focus
	''' first.
	''' </summary>
	Private Sub btnInpHistry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInpHistry.Click
		Call PlaySound("Click4.wav")
		MenuTHistoryImp.PerformClick()
	End Sub
	
	Private Sub btnExpHistry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExpHistry.Click
		Call PlaySound("Click4.wav")
		MenuTHistoryExp.PerformClick()
	End Sub
	
#End Region
End Class
