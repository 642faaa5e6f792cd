' Runs category searches and year searches against the shared SQL condition, and manages the
' history tree that feeds the test tray grid grdWel. Both search handlers build a label for the
' search tree and stop if that label is already present. Otherwise they extend the condition and
' run GetRecords on grdResult. On a hit they call AddSearchTree and advance the shared
' pb_iSearchTreeIndex; with no hit they call RollbackSQLHistory. SetHistoryTree fills tvHistory
' with three levels: date, then test, then item. tvHistory_MouseDown stores the clicked node and
' its path, which SetTestTrayFromHistory parses with GetNodeItem and SetHisFromNode before adding
' rows to the tray.
Option Strict Off
Option Explicit On

Imports SearchTreeLib

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Searches on the most specific category level the user has narrowed down to. It walks the
	''' three list boxes from the top one downward and stops at the first one with no selection or
	''' with several selections. It then passes that level (1, 2 or 3) and the selected words to
	''' JKMondaiNaiyou.
	''' </summary>
	Private Sub btnJKMondaiNaiyoExec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKMondaiNaiyoExec.Click
		Dim iCnt As Integer
        Dim bNot As Boolean
		Dim sEx As String
		Dim sWord() As String
		
		'テキストボックスにフォーカスを移す(LostFocusを発生させるため)
		Me.ActiveControl = Me.txtDummy
		' DoEvents lets the queued focus events run before the selections and the checkbox are
		' read.
		Application.DoEvents()
		
		'内容文の「/記号無し」チェックボックスを取得
        bNot = chkJKMondaiNaiyouNot.Checked
		
		'内容分類のリストボックスを選択し，
		'バックアップのための式を作っておく
		With lboxJKDaibunrui
			' With nothing selected in the top list, nothing is searched, whatever the lower lists
			' hold.
			Select Case .SelectedIndices.Count()
				Case 0
					'選択されていない場合何もしない
					Return
				Case 1
					' With exactly one top item chosen, the middle list decides whether the search
					' goes deeper.
					With lboxJKCyubunrui
						Select Case .SelectedIndices.Count()
							' No middle item is selected, so the search is on the single top item
							' at level 1.
							Case 0
								ReDim sWord(0)
								sWord(0) = CStr(lboxJKDaibunrui.SelectedItem)
								
								' With the checkbox on, the tree label is wrapped as STR_TREENOT &
								' word & STR_TREENOTEND. bNot is also passed on so the condition
								' itself is built as an exclusion.
								If bNot Then
									'/記号あり
									sEx = STR_TREENOT & sWord(0) & STR_TREENOTEND
								Else
									sEx = sWord(0)
								End If
								
								' A label that is already in the search tree means the same
								' condition was applied before, so the search is skipped and no
								' history is added.
								If IsExistSearchTree(STR_TREEPAUSE & sEx) Then
									Return
								End If
								
								'処理コード
								If JKMondaiNaiyou(1, sWord, bNot) = 0 Then
									'該当データなし
									RollbackSQLHistory()
								Else
									'SearchTreeに追加
									AddSearchTree(STR_TREEPAUSE & sEx)
								End If
								
							' With one middle item chosen, the bottom list decides between level 2
							' and level 3.
							Case 1
								With lboxJKSyoubunrui
									Select Case .SelectedIndices.Count()
										' No bottom item is selected, so the single middle item is
										' searched at level 2.
										Case 0
											ReDim sWord(0)
											sWord(0) = CStr(lboxJKCyubunrui.SelectedItem)
											
											If bNot Then
												'/記号あり
												sEx = STR_TREENOT & sWord(0) & STR_TREENOTEND
											Else
												sEx = sWord(0)
											End If
											
											If IsExistSearchTree(STR_TREEPAUSE & sEx) Then
												Return
											End If
											
											'処理コード
											If JKMondaiNaiyou(2, sWord, bNot) = 0 Then
												'該当データなし
												RollbackSQLHistory()
											Else
												'SearchTreeに追加
												AddSearchTree(STR_TREEPAUSE & sEx)
											End If
											
										' One bottom item is selected, so it is searched alone at
										' level 3.
										Case 1
											ReDim sWord(0)
											sWord(0) = CStr(lboxJKSyoubunrui.SelectedItem)
											
											If bNot Then
												'/記号あり
												sEx = STR_TREENOT & sWord(0) & STR_TREENOTEND
											Else
												sEx = sWord(0)
											End If
											
											If IsExistSearchTree(STR_TREEPAUSE & sEx) Then
												Return
											End If
											
											'処理コード
											If JKMondaiNaiyou(3, sWord, bNot) = 0 Then
												'該当データなし
												RollbackSQLHistory()
											Else
												'SearchTreeに追加
												AddSearchTree(STR_TREEPAUSE & sEx)
											End If
											
										' Several bottom items are all sent to level 3 in one
										' call, and the label lists every item.
										Case Else
											'複数選択項目の先頭にORをいれる[ A OR B OR C ]
											ReDim sWord(.SelectedIndices.Count() - 1)
											sEx = ""
											' Builds the label by putting STR_TREEORSEP only
											' between items, never after the last one. For
											' example, A, B and C give A, separator, B, separator,
											' C. The order follows SelectedItems as returned.
											For iCnt = LBound(sWord) To UBound(sWord)
												'すべてが選択されている場合だけ 0 番目に TOP が
												'選択されているとは限らないため．
												'このコレクションはソートされていないことに
												'注意して下さい
												sWord(iCnt) = CStr(.SelectedItems(iCnt))
												sEx = sEx & sWord(iCnt)
												If iCnt < UBound(sWord) Then
													sEx = sEx & STR_TREEORSEP
												End If
											Next 
											
											' For a multi-item label, the exclusion marks wrap the
											' whole joined list once, not each word.
											If bNot Then
												'/記号あり
												sEx = STR_TREENOT & sEx & STR_TREENOTEND
											End If
											
											If IsExistSearchTree(STR_TREEPAUSE & sEx) Then
												Return
											End If
											
											'処理コード
											If JKMondaiNaiyou(3, sWord, bNot) = 0 Then
												'該当データなし
												RollbackSQLHistory()
											Else
												'SearchTreeに追加
												AddSearchTree(STR_TREEPAUSE & sEx)
											End If
											
									End Select
								End With
								
							' Several middle items are searched together at level 2, and any
							' bottom selection is ignored.
							Case Else
								'複数選択項目の先頭にORをいれる[ A OR B OR C ]
								ReDim sWord(.SelectedIndices.Count() - 1)
								sEx = ""
								For iCnt = LBound(sWord) To UBound(sWord)
									'すべてが選択されている場合だけ 0 番目に TOP が
									'選択されているとは限らないため．
									'このコレクションはソートされていないことに
									'注意して下さい
									sWord(iCnt) = CStr(.SelectedItems(iCnt))
									sEx = sEx & sWord(iCnt)
									If iCnt < UBound(sWord) Then
										sEx = sEx & STR_TREEORSEP
									End If
								Next 
								
								If bNot Then
									'/記号あり
									sEx = STR_TREENOT & sEx & STR_TREENOTEND
								End If
								
								If IsExistSearchTree(STR_TREEPAUSE & sEx) Then
									Return
								End If
								
								'処理コード
								If JKMondaiNaiyou(2, sWord, bNot) = 0 Then
									'該当データなし
									RollbackSQLHistory()
								Else
									'SearchTreeに追加
									AddSearchTree(STR_TREEPAUSE & sEx)
								End If
								
						End Select
					End With
					
				' Several top items are searched together at level 1, and the lower lists are not
				' looked at.
				Case Else
					'複数選択項目の先頭にORをいれる[ A OR B OR C ]
					ReDim sWord(.SelectedIndices.Count() - 1)
					sEx = ""
					For iCnt = LBound(sWord) To UBound(sWord)
						'すべてが選択されている場合だけ 0 番目に TOP が
						'選択されているとは限らないため．
						'このコレクションはソートされていないことに
						'注意して下さい
						sWord(iCnt) = CStr(.SelectedItems(iCnt))
						sEx = sEx & sWord(iCnt)
						If iCnt < UBound(sWord) Then
							sEx = sEx & STR_TREEORSEP
						End If
					Next 
					
					If bNot Then
						'/記号あり
						sEx = STR_TREENOT & sEx & STR_TREENOTEND
					End If
					
					If IsExistSearchTree(STR_TREEPAUSE & sEx) Then
						Return
					End If
					
					'処理コード
					If JKMondaiNaiyou(1, sWord, bNot) = 0 Then
						'該当データなし
						RollbackSQLHistory()
					Else
						'SearchTreeに追加
						AddSearchTree(STR_TREEPAUSE & sEx)
					End If
					
			End Select
		End With
		
	End Sub
	
	
	'    '指定された問題内容分類で検索
	'    '--------------------------------------------------------------------------------
	Private Function JKMondaiNaiyou(ByVal iCase As Integer, ByRef sWord() As String, ByRef bNot As Boolean) As Integer
		' Turns each category name into its code, hands the codes, the level and the exclusion
		' flag to MakeJokenBunrui, then runs the search. Returns the record count from GetRecords.
		' The return value stays 0 if anything throws, because the Catch is empty; the caller then
		' treats that as no hit.
		Dim iCnt As Integer
		Dim sSql As String
		Dim dtSQLResult_JK As DataTable
		Dim sBunruiCode() As String
		Dim OldCursor As System.Windows.Forms.Cursor
		
		'テキストボックスにフォーカスを移す(LostFocusを発生させるため)
		Me.ActiveControl = Me.txtDummy
		OldCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Application.DoEvents()
		
		Try
			PlaySound("Click4.wav")
			
			'文字から分類コードを取得 ######################################
			ReDim sBunruiCode(UBound(sWord))
			
			' Looks up one code per word, so sBunruiCode lines up index for index with sWord.
			For iCnt = LBound(sBunruiCode) To UBound(sBunruiCode)
                sSql = "SELECT BunruiCode "
                sSql = sSql & "FROM BunruiIndex "
                ' Doubling single quotes keeps a name that contains an apostrophe inside the SQL
                ' string literal.
                sSql = sSql & "WHERE BunruiName2 = '" & Replace(sWord(iCnt), "'", "''") & "'"
				
                dtSQLResult_JK = GetDataTable(sSql)
				
				' Only the first matching row is used. A name with no row makes Rows.Item(0)
				' throw, which ends the whole search through the empty Catch.
				sBunruiCode(iCnt) = CStr(dtSQLResult_JK.Rows.Item(0).Item(0))
				
			Next 
			
			'SQL文を生成
			MakeJokenBunrui(sBunruiCode, iCase, bNot)
			
			'検索を実行
			JKMondaiNaiyou = GetRecords(grdResult)
			
			Application.DoEvents()
			
			'検索結果の表示 ################################################
			ShowRecords()
			
			' The tree index advances only on a hit, and before SetColorSearchTree, so the
			' colouring uses the new position.
			If 0 < JKMondaiNaiyou Then
				'検索ツリーを進める
				pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
			Else
				' The wait cursor is put back before the message box so the dialog is not shown
				' with it.
				Cursor.Current = OldCursor
				MsgBox("該当するデータが１件もありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "エラー")
			End If
			
            'SearchTree表示色の変更
            Call SetColorSearchTree(pb_iSearchTreeIndex)

        Catch excp As Exception

        End Try

        ' Restores the cursor on both the normal path and the exception path.
        Cursor.Current = OldCursor

    End Function
	
	
	''' <summary>
	''' Checks every year box from 1990 to 2007. No search is run; btnJKNendoExec_Click reads these
	''' boxes later.
	''' </summary>
	Private Sub btnJKNendoAllOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKNendoAllOn.Click
		Dim OldCursor As System.Windows.Forms.Cursor
		
		'テキストボックスにフォーカスを移す(LostFocusを発生させるため)
		Me.ActiveControl = Me.txtDummy
		OldCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Application.DoEvents()
		
		'全てのチェックボックスを選択状態にする
		chkJKNendo2007.Checked = True
		chkJKNendo2006.Checked = True
		chkJKNendo2005.Checked = True
		chkJKNendo2004.Checked = True
        chkJKNendo2003.Checked = True
        chkJKNendo2002.Checked = True
		chkJKNendo2001.Checked = True
		chkJKNendo2000.Checked = True
		chkJKNendo1999.Checked = True
		chkJKNendo1998.Checked = True
		chkJKNendo1997.Checked = True
		chkJKNendo1996.Checked = True
		chkJKNendo1995.Checked = True
		chkJKNendo1994.Checked = True
		chkJKNendo1993.Checked = True
		chkJKNendo1992.Checked = True
		chkJKNendo1991.Checked = True
        chkJKNendo1990.Checked = True
		
		Cursor.Current = OldCursor
	End Sub
	
	
	''' <summary>
	''' Clears every year box. A later year search then stops at once, because nothing is checked.
	''' </summary>
	Private Sub btnJKNendoAllOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKNendoAllOff.Click
		Dim OldCursor As System.Windows.Forms.Cursor
		
		'テキストボックスにフォーカスを移す(LostFocusを発生させるため)
		Me.ActiveControl = Me.txtDummy
		OldCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Application.DoEvents()
		
		chkJKNendo2007.Checked = False
		chkJKNendo2006.Checked = False
		chkJKNendo2005.Checked = False
		chkJKNendo2004.Checked = False
        chkJKNendo2003.Checked = False
        chkJKNendo2002.Checked = False
		chkJKNendo2001.Checked = False
		chkJKNendo2000.Checked = False
		chkJKNendo1999.Checked = False
		chkJKNendo1998.Checked = False
		chkJKNendo1997.Checked = False
		chkJKNendo1996.Checked = False
		chkJKNendo1995.Checked = False
		chkJKNendo1994.Checked = False
		chkJKNendo1993.Checked = False
		chkJKNendo1992.Checked = False
		chkJKNendo1991.Checked = False
        chkJKNendo1990.Checked = False
		
		Cursor.Current = OldCursor
	End Sub
	
	'年度指定によるデータベースの検索
	Private Sub btnJKNendoExec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKNendoExec.Click
		Dim iCnt As Integer
		Dim bNot As Boolean
		' Index i stands for year 1987 + i, so indices 3 to 20 cover 1990 to 2007. Indices 0 to 2
		' are never checked.
		Dim sNendoWork(20) As Boolean
		Dim iRec As Integer
		Dim OldCursor As System.Windows.Forms.Cursor
		Dim sWork As String
		Dim sTblWork As String
		Dim iStart As Integer
		Dim iFinish As Integer
		Dim iKeep As Integer
		Dim sNendoKeep, sNendoStart As String
        Dim sNendoFinish As String
        Dim iSQLHistoryCount As Integer = pb_iSQLHistoryCount '失敗したときに戻す検索履歴の位置
		
		'テキストボックスにフォーカスを移す(LostFocusを発生させるため)
		Me.ActiveControl = Me.txtDummy
		Application.DoEvents()
		
		'年度コード検索SQL文抽出
		sNendoWork(20) = chkJKNendo2007.Checked
		sNendoWork(19) = chkJKNendo2006.Checked
		sNendoWork(18) = chkJKNendo2005.Checked
		sNendoWork(17) = chkJKNendo2004.Checked
        sNendoWork(16) = chkJKNendo2003.Checked
        sNendoWork(15) = chkJKNendo2002.Checked
		sNendoWork(14) = chkJKNendo2001.Checked
		sNendoWork(13) = chkJKNendo2000.Checked
		sNendoWork(12) = chkJKNendo1999.Checked
		sNendoWork(11) = chkJKNendo1998.Checked
		sNendoWork(10) = chkJKNendo1997.Checked
		sNendoWork(9) = chkJKNendo1996.Checked
		sNendoWork(8) = chkJKNendo1995.Checked
		sNendoWork(7) = chkJKNendo1994.Checked
		sNendoWork(6) = chkJKNendo1993.Checked
		sNendoWork(5) = chkJKNendo1992.Checked
		sNendoWork(4) = chkJKNendo1991.Checked
        sNendoWork(3) = chkJKNendo1990.Checked
        sNendoWork(2) = False
        sNendoWork(1) = False
        sNendoWork(0) = False

        ' bNot is reused here as an "all unchecked" flag, and below it is set again to mean
        ' "no year written yet", so the first year gets no leading comma.
        bNot = True

        '何も選択されていない場合戻る
        For iCnt = LBound(sNendoWork) To UBound(sNendoWork)
            If sNendoWork(iCnt) Then
                bNot = False
            End If
        Next
        If bNot Then
            Exit Sub
        End If
		
		OldCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Application.DoEvents()
		
		Try
			'すでに追加されているか確認するため，SearchTreeの内容を生成しておく
			sTblWork = ""
			sNendoKeep = ""
			sNendoStart = ""
            sNendoFinish = ""
			
            ' iStart and iFinish hold the first and last index of the run of checked years
            ' currently being built.
            iKeep = LBound(sNendoWork)
            iStart = LBound(sNendoWork)
            iFinish = LBound(sNendoWork)
			
			bNot = True
			
			' The condition lists full years. For example, checking 1990, 1991 and 1995 gives
			' NendoCode IN(1990,1991,1995).
			sWork = "NendoCode IN("
			For iCnt = LBound(sNendoWork) To UBound(sNendoWork)
				If sNendoWork(iCnt) Then
					If bNot Then
						bNot = False
						sWork = sWork & (1987 + iCnt)
					Else
						sWork = sWork & ("," & (1987 + iCnt))
					End If
					
					' The first checked year of a run sets its start label, from the last two
					' digits plus 年. Each later consecutive checked year moves the finish label
					' along.
					If sNendoStart = "" Then
						sNendoStart = Strings.Right(CStr(1987 + iCnt), 2) & "年"
						iStart = iCnt
					Else
						sNendoFinish = Strings.Right(CStr(1987 + iCnt), 2) & "年"
						iFinish = iCnt
					End If
				Else
					' An unchecked year closes any open run and appends it to sNendoKeep, using ・
					' between runs.
					If sNendoStart <> "" Then
						'次候補の前に一度年度をオープン
						If sNendoKeep = "" Then
							sNendoKeep = sNendoStart
						Else
							sNendoKeep = sNendoKeep & "・" & sNendoStart
						End If
						
                        If sNendoFinish <> "" Then
                            ' A run of three or more years is written as a range, and a run of two
                            ' as two years. For example, 1990 to 1992 plus 1995, 1996 and 1999
                            ' give 90年～92年・95年・96年・99年.
                            If iStart + 1 < iFinish Then
                                sNendoKeep = sNendoKeep & "～" & sNendoFinish
                            Else
                                sNendoKeep = sNendoKeep & "・" & sNendoFinish
                            End If
                        End If
						
						'閉じる
                        sNendoStart = ""
                        sNendoFinish = ""
                    End If
                End If

            Next
            'ここで閉じる

            sWork = sWork & ")"

            ' Closes a run that reaches the last index, such as one ending at 2007, because no
            ' unchecked year follows it inside the loop.
            If sNendoStart <> "" Then
                'まだ開いてる年度を閉じる
                If sNendoKeep = "" Then
                    sNendoKeep = sNendoStart
                Else
                    sNendoKeep = sNendoKeep & "・" & sNendoStart
                End If

                If sNendoFinish <> "" Then
                    If iStart + 1 < iFinish Then
                        sNendoKeep = sNendoKeep & "～" & sNendoFinish
                    Else
                        sNendoKeep = sNendoKeep & "・" & sNendoFinish
                    End If
                End If

                sNendoStart = ""
                sNendoFinish = ""
            End If

            ' The tree label is the short year text in sNendoKeep. If it is already present, the
            ' search is skipped.
            If IsExistSearchTree(STR_TREEPAUSE & sNendoKeep) Then
                Exit Sub
            End If

            PlaySound("Click4.wav")

            'SQL作成
            If pb_sSQLstringWhere <> "" Then
                ' The year condition is ANDed onto any condition already in effect, so each search
                ' narrows the previous one.
                pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "
            End If

            pb_sSQLstringWhere = pb_sSQLstringWhere & sWork

            ' CreateSQLstring is called after pb_sSQLstringWhere is updated, so the query it
            ' builds includes the year condition.
            CreateSQLstring()

            '検索を実行
            iRec = GetRecords(grdResult)

            Application.DoEvents()

            '検索結果を表示
            ShowRecords()

            'SearchTree表示色の変更
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            ' Here SetColorSearchTree has already run with the old index, and the index advances
            ' only after a hit.
            If 0 < iRec Then
                '検索ツリーを進める
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
                AddSearchTree(STR_TREEPAUSE & sNendoKeep)
            Else
                '該当データなし
                RollbackSQLHistory()
                Cursor.Current = OldCursor
                MsgBox("該当するデータが１件もありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "エラー")
            End If

        Catch excp As Exception
            ' The rollback runs only when pb_iSQLHistoryCount has grown past the value saved on
            ' entry. A failure before any condition was recorded therefore leaves the history
            ' untouched.
            Cursor.Current = OldCursor
            MessageBox.Show("frmMain:btnJKNendoExec_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            '足した年度の条件を取り消す
            If pb_iSQLHistoryCount > iSQLHistoryCount Then RollbackSQLHistory()
        End Try

        Cursor.Current = OldCursor
    End Sub

    ''' <summary>
    ''' Rebuilds tvHistory from the full history. Each record is placed under its date node and then
    ''' under its test node. The ordering of GetAllHistory decides the grouping: a date or test ID
    ''' that reappears after other values gets a new node.
    ''' </summary>
    Private Sub SetHistoryTree()
        Dim iCnt As Integer
        Dim sCurrentDate As String
        Dim iParentNode As Integer
        Dim iChildNode As Integer
        Dim iNextChild As Integer
        Dim iPreviousParent As Integer
        Dim sMsg As String
        Dim stHistoryIndex() As HistoryIndex
        Dim sErrMsg As String
        Dim sWk As String

        Try
            'クリア
            With tvHistory
                .Nodes.Clear()
                .Refresh()
            End With

            'データベースを走査
            sMsg = GetAllHistory(stHistoryIndex, sErrMsg)

            ' A non-empty message from GetAllHistory means the scan failed; the cleared tree is
            ' left empty.
            If sMsg <> "" Then
                MessageBox.Show("frmMain:SetHistoryTree：" & sMsg & vbCrLf & sErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Nodes.Add appends at the end, so counting up from -1 keeps iParentNode equal to the
            ' index of the newest date node.
            iParentNode = -1
            sCurrentDate = ""
            For iCnt = LBound(stHistoryIndex) To UBound(stHistoryIndex)

                sWk = stHistoryIndex(iCnt).dateDate.ToString("yyyy/MM/dd")
                ' The yyyy/MM/dd form is ten characters, which GetNodeItem relies on when it reads
                ' the date back from a path.
                If sCurrentDate <> sWk Then
                    tvHistory.Nodes.Add(sWk)
                    sCurrentDate = sWk
                    iParentNode = iParentNode + 1
                    iPreviousParent = 0
                    iNextChild = -1
                End If

                iChildNode = stHistoryIndex(iCnt).iTestID
                ' A new test node opens whenever the test ID changes within the current date, and
                ' iNextChild follows its index.
                If iPreviousParent <> iChildNode Then

                    ' A blank set name falls back to showing the test ID as the node text.
                    If Trim(stHistoryIndex(iCnt).sSetName) = "" Then
                        tvHistory.Nodes(iParentNode).Nodes.Add(CStr(iChildNode))
                    Else
                        tvHistory.Nodes(iParentNode).Nodes.Add(Trim(stHistoryIndex(iCnt).sSetName))
                    End If

                    iPreviousParent = iChildNode
                    iNextChild = iNextChild + 1
                End If
                ' The leaf text joins four fields with |. SetHisFromNode splits them back in this
                ' same order.
                tvHistory.Nodes(iParentNode).Nodes(iNextChild).Nodes.Add(stHistoryIndex(iCnt).sNyushiInfo & "|" _
                & stHistoryIndex(iCnt).sMondai & "|" _
                & stHistoryIndex(iCnt).sFileNo & "|" _
                & stHistoryIndex(iCnt).sMondaiID)

            Next

        Catch excp As Exception
            MessageBox.Show("frmMain:SetHistoryTree：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds history items to the tray grid grdWel, using the node and path saved by
    ''' tvHistory_MouseDown. With bOnlyItem set, only an item node is added and clicks on date or
    ''' test nodes do nothing.
    ''' </summary>
    Private Sub SetTestTrayFromHistory(Optional ByVal bOnlyItem As Boolean = False)
        Dim iCnt As Integer
        Dim dsNew As DataSet
        Dim dtNew As DataTable
        Dim dateDate As Date
        Dim sNodeElement As String
        Dim sSetName As String
        Dim sMondaiID As String
        Dim sMsg As String
        Dim aryNodes() As String
        Dim stHistoryIndex As HistoryIndex
        Dim bCheck As Boolean

        'データセットからデータテーブルを取得
        dsNew = CType(grdWel.DataSource, DataSet)
        ' Rows are added to the table behind the grid, so the grid must already be bound to a
        ' DataSet.
        dtNew = dsNew.Tables(grdWel.DataMember)

        bCheck = False

        Dim OldCursor As System.Windows.Forms.Cursor
        OldCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Application.DoEvents()

        Try

            ' pv_sTvFullPath comes from the last MouseDown, so it reflects the node that was
            ' clicked, not necessarily the one now selected.
            sNodeElement = Me.pv_sTvFullPath

            Dim level As Integer

            level = GetNodeLevel(sNodeElement)

            Select Case level
                Case 0, 1
                    ' Exit Try skips to the cursor restore at the end, so a double-click on a date
                    ' or test node adds nothing.
                    If bOnlyItem Then
                        Exit Try
                    End If
                    ' Each string returned by GetAllNodes is read as a full path with date, test
                    ' and item parts.
                    Call GetAllNodes(pv_TvnSelectedNode, level, aryNodes)
                    For iCnt = LBound(aryNodes) To UBound(aryNodes)

                        sMondaiID = GetNodeItem(aryNodes(iCnt), 2)
                        dateDate = CDate(GetNodeItem(aryNodes(iCnt), 0))
                        sSetName = GetNodeItem(aryNodes(iCnt), 1)
                        stHistoryIndex = SetHisFromNode(sMondaiID, dateDate, sSetName)

                        sMsg = GetHistoryETC_Info(stHistoryIndex)

                        ' Any non-empty message from GetHistoryETC_Info stops the whole loop,
                        ' leaving the items already added in place.
                        If sMsg <> "" Then
                            Cursor.Current = OldCursor
                            MsgBox(sMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "エラー")
                            Exit Sub
                        End If

                        ' A True result from CheckDoubleBooking for this file and question ID
                        ' leads to the row being added.
                        If CheckDoubleBooking(stHistoryIndex.sFileID, stHistoryIndex.sMondaiID) Then
                            'まだ選択されていない

                            '空のトレイへの最初の追加は結び付けを外して行う (SetTestTrayFromResult と同じ)
                            If dtNew.Rows.Count = 0 Then grdWel.SetDataBinding(Nothing, "")
                            ' The values are placed by position, so this order must match the
                            ' columns of the tray table. The leading True fills the first column.
                            dtNew.Rows.Add(New Object() {True _
                            , stHistoryIndex.sNyushiInfo _
                            , stHistoryIndex.sMondai _
                            , stHistoryIndex.sTestMemo _
                            , stHistoryIndex.sMondaiThema _
                            , stHistoryIndex.sBunrui(0) _
                            , stHistoryIndex.sBunrui(1) _
                            , stHistoryIndex.sBunrui(2) _
                            , stHistoryIndex.sBunrui(3) _
                            , stHistoryIndex.sBunrui(4) _
                            , stHistoryIndex.sFileID _
                            , stHistoryIndex.sMondaiID _
                            , stHistoryIndex.sDaimonNo _
                            , stHistoryIndex.sNendoCode _
                            , stHistoryIndex.sFindItems})
                            ' Rebinds to t_Wel only when the binding was removed just above for an
                            ' empty table.
                            If grdWel.DataSource Is Nothing Then grdWel.SetDataBinding(dsNew, "t_Wel")

                        Else
                            'すでに選択されている
                            If LBound(aryNodes) < UBound(aryNodes) Then
                                'すでに追加されている
                                If Not bCheck Then
                                    ' With several nodes, the duplicate warning is shown once per
                                    ' call, and the remaining new items are still added.
                                    MsgBox("重複している問題があります。" & vbCrLf & _
                                    "重複していない問題のみ追加します。", _
                                    MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "メッセージ")
                                    bCheck = True
                                End If
                            Else
                                'すでに追加されている
                                MsgBox("すでに追加されています", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "メッセージ")
                            End If
                        End If
                    Next
                ' An item node adds just that one question.
                Case 2

                    ' The last path part is the whole leaf text with four fields, and it is passed
                    ' as the node string to parse.
                    sMondaiID = GetNodeItem(sNodeElement, 2)
                    dateDate = CDate(GetNodeItem(sNodeElement, 0))
                    sSetName = GetNodeItem(sNodeElement, 1)
                    stHistoryIndex = SetHisFromNode(sMondaiID, dateDate, sSetName)

                    sMsg = GetHistoryETC_Info(stHistoryIndex)

                    If sMsg <> "" Then
                        Cursor.Current = OldCursor
                        MsgBox(sMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "エラー")
                        Exit Sub
                    End If

                    If CheckDoubleBooking(stHistoryIndex.sFileID, stHistoryIndex.sMondaiID) Then
                        'まだ選択されていない

                        '空のトレイへの最初の追加は結び付けを外して行う (SetTestTrayFromResult と同じ)
                        If dtNew.Rows.Count = 0 Then grdWel.SetDataBinding(Nothing, "")
                        dtNew.Rows.Add(New Object() {True _
                        , stHistoryIndex.sNyushiInfo _
                        , stHistoryIndex.sMondai _
                        , stHistoryIndex.sTestMemo _
                        , stHistoryIndex.sMondaiThema _
                        , stHistoryIndex.sBunrui(0) _
                        , stHistoryIndex.sBunrui(1) _
                        , stHistoryIndex.sBunrui(2) _
                        , stHistoryIndex.sBunrui(3) _
                        , stHistoryIndex.sBunrui(4) _
                        , stHistoryIndex.sFileID _
                        , stHistoryIndex.sMondaiID _
                        , stHistoryIndex.sDaimonNo _
                        , stHistoryIndex.sNendoCode _
                        , stHistoryIndex.sFindItems})
                        If grdWel.DataSource Is Nothing Then grdWel.SetDataBinding(dsNew, "t_Wel")

                    Else
                        'すでに選択されている
                        MsgBox("すでに追加されています", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "メッセージ")
                    End If
            End Select

        Catch excp As Exception
            Cursor.Current = OldCursor
            MessageBox.Show("frmMain:SetTestTrayFromHistory：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = OldCursor
    End Sub

    ''' <summary>
    ''' Reads one part of a tree path split on the backslash. For example, 2007/05/12\SetA\x|y|z|1
    ''' gives 2007/05/12 at level 0, SetA at level 1 and x|y|z|1 at level 2.
    ''' </summary>
    Private Function GetNodeItem(ByVal sPath As String, ByVal iLevel As Integer) As String
        Dim iWk As Integer
        Dim iTop As Integer
        Dim sWk As String

        Try
            Select Case iLevel
                ' Takes the first ten characters, which is the date text that SetHistoryTree
                ' wrote.
                Case 0
                    'めんどくさいので，ベタでx月x日にしちゃう
                    sWk = sPath.Substring(0, 10)
                Case 1
                    '１つめの\
                    iWk = sPath.IndexOf("\")
                    '２つめの\
                    iTop = sPath.LastIndexOf("\")
                    ' With two or more backslashes, level 1 is the text between the first and the
                    ' last. With only one, it is everything after it.
                    If iWk <> iTop Then
                        '２つめの\がある場合
                        sWk = sPath.Substring(iWk + 1, iTop - iWk - 1)

                    Else
                        '２つめの\がない場合 = 単に最後にくるノード
                        sWk = Strings.Right(sPath, Len(sPath) - iWk - 1)
                    End If
                ' A path with no backslash returns the whole string here, because IndexOf gives
                ' -1.
                Case 2
                    '最後の\だけ調べればよい
                    iWk = sPath.LastIndexOf("\")
                    sWk = Strings.Right(sPath, Len(sPath) - iWk - 1)

            End Select
            ' If the Try fails, the message is shown and the function returns Nothing.
            GetNodeItem = sWk
        Catch excp As Exception
            MessageBox.Show("frmMain:GetNodeItem：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds a history record from leaf text of the form field|field|field|field, plus the date
    ''' and set name taken from the path.
    ''' </summary>
    Private Function SetHisFromNode(ByVal sNode As String, _
    ByVal dDate As Date, ByVal sSetName As String) As HistoryIndex
        Dim aryItems(3) As String
        Dim iCnt As Integer
        Dim iStart, iLast As Integer
        Dim stHis As HistoryIndex

        Try
            'sItem = 入試情報|設問|ファイル|ID
            iStart = -1
            ' Each field runs from just after the previous | to the next one. For example, A|B|C|D
            ' gives A, B, C and D, with the last field running to the end of the string.
            For iCnt = LBound(aryItems) To UBound(aryItems)
                iLast = iStart
                iStart = sNode.IndexOf("|", iLast + 1)
                ' With no further |, the field ends at the string's end.
                If iStart = -1 Then iStart = sNode.Length
                aryItems(iCnt) = sNode.Substring(iLast + 1, iStart - iLast - 1)
                Select Case iCnt
                    Case 0
                        stHis.sNyushiInfo = aryItems(iCnt)
                    Case 1
                        stHis.sMondai = aryItems(iCnt)
                    Case 2
                        stHis.sFileNo = aryItems(iCnt)
                    Case 3
                        stHis.sMondaiID = aryItems(iCnt)
                End Select
            Next
            stHis.dateDate = dDate
            stHis.sSetName = sSetName
        Catch excp As Exception
            MessageBox.Show("frmMain:SetHisFromNode：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Returns the structure even when the Try fails, so the caller receives whatever fields
        ' were filled before the error.
        SetHisFromNode = stHis
    End Function

    ''' <summary>
    ''' The double-click relies on the MouseDown that comes before it having stored the node and its
    ''' path.
    ''' </summary>
    Private Sub tvHistory_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvHistory.DoubleClick
        SetTestTrayFromHistory(True)
    End Sub

    ''' <summary>
    ''' Stores the node under the pointer and its path for the later double-click or menu action. It
    ''' also enables the context menu items to suit the node's level.
    ''' </summary>
    Private Sub tvHistory_MouseDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvHistory.MouseDown

        Try
            ' GetNodeAt uses the click coordinates, so a click on empty space gives Nothing.
            pv_TvnSelectedNode = Me.tvHistory.GetNodeAt(e.X, e.Y)
            If IsNothing(pv_TvnSelectedNode) Then
                'ヌルの場合は処理無し
                Me.conMenuTrVw_NameChg.Enabled = False
                Me.conMenuTrVw_Kakunou.Enabled = False
                Me.conMenuTrVw_DeleteNode.Enabled = False
            Else
                'ノードがクリックされた場合
                pv_sTvFullPath = pv_TvnSelectedNode.FullPath
                ' Only level 1 nodes, which show the set name, can be renamed. Other nodes can
                ' still be stored or deleted from the menu.
                Select Case GetNodeLevel(pv_sTvFullPath)
                    Case 1
                        '日付・セット名のノードの場合
                        Me.tvHistory.LabelEdit = True
                        Me.conMenuTrVw_NameChg.Enabled = True
                        Me.conMenuTrVw_Kakunou.Enabled = True
                        Me.conMenuTrVw_DeleteNode.Enabled = True
                    Case Else
                        Me.tvHistory.LabelEdit = False
                        Me.conMenuTrVw_NameChg.Enabled = False
                        Me.conMenuTrVw_Kakunou.Enabled = True
                        Me.conMenuTrVw_DeleteNode.Enabled = True
                End Select
            End If

        Catch excp As Exception
            MessageBox.Show("frmMain:tvHistory_MouseDown：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
