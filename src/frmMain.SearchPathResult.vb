' Drives the main form's search-path grid and its result grid. Each step of the search path is a
' column of grdSearchTree. Clicking a step's header, or pressing the back or forward buttons, sets
' pb_iSearchTreeIndex and loads the query stored for that step from pb_sSQLHistory. It then
' reloads grdResult, updates the record count, and rebuilds the condition text and column widths.
' The clear button resets the tree, the SQL and the filter controls, then reloads. The result grid
' gets a check-box first column that can be set for all rows at once, and the move buttons step
' its current row within bounds before handing focus back through grdResultActive.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Its Click is handled by btnClearJoken_Click, and btnClearJoken2 forwards to it through
    ''' PerformClick, so both buttons share one reset path.
    ''' </summary>
    Friend WithEvents btnClearJoken As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' Tells which grid is highlighted as active: 0 means grdResult; any other value sends
    ''' grdResultActive through its colour swap.
    ''' </summary>
    Private pv_iActiveGrid As Integer

    ''' <summary>
    ''' Column whose header got a left-button press, or -1 when none is pending; MouseUp reads it
    ''' and then always resets it to -1.
    ''' </summary>
    Private pv_iSTMouseDownCol As Integer

    ''' <summary>
    ''' Joins the search-path column names from the second entry of pv_sSTColumn up to the current
    ''' step, so the result reflects the steps taken so far. With LBound 0 and pb_iSearchTreeIndex =
    ''' 2, entries 1 and 2 are joined; at step 0 the result is an empty string.
    ''' </summary>
    Private Function GetSearchTreeJK() As String
        Dim sReturn As String
        sReturn = ""
        If 0 <> pb_iSearchTreeIndex Then
            Try
                Dim dst As DataSet
                Dim tbl As DataTable
                Dim where_jk As String
                Dim i As Integer
                With grdSearchTree
                    dst = .DataSource
                    tbl = dst.Tables(.DataMember)
                    where_jk = ""
                    For i = LBound(pv_sSTColumn) + 1 To UBound(pv_sSTColumn)
                        where_jk &= pv_sSTColumn(i)
                        ' The loop stops at the current step; an index past UBound simply joins
                        ' every entry after the first.
                        If i = pb_iSearchTreeIndex Then
                            Exit For
                        End If
                    Next
                End With
                sReturn = where_jk
            Catch oError As Exception
                MessageBox.Show("frmMain:GetSearchTreeJK：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        GetSearchTreeJK = sReturn
    End Function
    ''' <summary>
    ''' Resets the whole search to its starting state. The search tree, SQL and word list are
    ''' rebuilt first, then every year check box and the free-word box are cleared, and finally the
    ''' result grid is reloaded and recounted.
    ''' </summary>
    Private Sub ClearJoken()
        ' Moves focus onto the dummy text box before the grids and filter controls are rebuilt.
        Me.ActiveControl = txtDummy
        Dim iRec As Integer
        Dim myCsr As Cursor
        myCsr = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Try
            Call InitSearchTree()
            Call InitSQL()
            Call SetDaibunruiWord()
            chkJKMondaiNaiyouNot.Checked = False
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
            cboFreeWord.Text = ""
            iRec = GetRecords(grdResult)
            Application.DoEvents()
            Call ShowRecords()
        Catch oError As Exception
            ' Puts the cursor back before the message box so the wait cursor does not stay up
            ' while the error is shown; it is restored again below in either case.
            Cursor.Current = myCsr
            MessageBox.Show("frmMain:ClearJoken：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = myCsr
    End Sub
    Private Sub grdSearchTree_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSearchTree.Resize
        Dim g As Graphics
        Dim i As Integer
        Dim sze As SizeF
        Dim head1 As String
        Try
            With grdSearchTree
                g = .CreateGraphics()
                ' Every column is hidden first. Columns 0 through pb_iSearchTreeIndex are then
                ' sized to their header text plus APPEND_ITEMWIDTH pixels, so steps after the
                ' current one stay hidden. Column styles are looked up by the name CStr(i), so
                ' their mapping names must be "0", "1" and so on.
                For i = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                    .TableStyles(0).GridColumnStyles(CStr(i)).Width = 0
                Next
                ' A column whose index exceeds the current step gets width 0. For example, at step
                ' 1 only columns 0 and 1 show.
                For i = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                    If i > pb_iSearchTreeIndex Then
                        .TableStyles(0).GridColumnStyles(CStr(i)).Width = 0
                    Else
                        head1 = pv_sSTColumn(i)
                        sze = g.MeasureString _
                             (head1, .HeaderFont)
                        .TableStyles(0).GridColumnStyles(CStr(i)).Width = _
                            sze.Width + APPEND_ITEMWIDTH
                    End If
                Next
                ' The Graphics object from CreateGraphics is released here; if measuring throws
                ' first, the empty Catch skips this line.
                g.Dispose()
            End With
        Catch oError As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Together with MouseUp, treats a press and release on the same header as a click on that
    ''' search step. HitTest reports Row = -1 outside the cell rows, which covers the header area.
    ''' </summary>
    Private Sub grdSearchTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdSearchTree.MouseDown
        Dim myData As DataGrid.HitTestInfo
        Try
            myData = CType(sender, DataGrid).HitTest(e.X, e.Y)
            If e.Button = MouseButtons.Left And myData.Row = -1 Then
                pv_iSTMouseDownCol = myData.Column
            Else
                pv_iSTMouseDownCol = -1
            End If
        Catch oError As Exception
            MessageBox.Show("frmMain:grdSearchTree_MouseDown：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub grdSearchTree_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdSearchTree.MouseUp
        Dim myData As DataGrid.HitTestInfo
        Try
            myData = CType(sender, DataGrid).HitTest(e.X, e.Y)
            ' Fires only when the release lands on the same column that was pressed, so dragging
            ' off a header cancels the selection.
            If e.Button = MouseButtons.Left And myData.Column = pv_iSTMouseDownCol And pv_iSTMouseDownCol <> -1 Then
                Call GetSearchTreeItem(pv_iSTMouseDownCol)
            End If
            pv_iSTMouseDownCol = -1
        Catch oError As Exception
            MessageBox.Show("frmMain:grdSearchTree_MouseDown：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Jumps the search path to step iItemNo. The history counter is made equal to the step, so
    ''' pb_sSQLHistory entry k must hold the query for step k. The query is loaded into
    ''' pb_sSQLstring before GetRecords reloads grdResult. After the reload, the where-history and
    ''' the condition text pv_sNowJK are rebuilt, and ResizeSearchTree runs so the columns follow
    ''' the new step.
    ''' </summary>
    Private Sub GetSearchTreeItem(ByVal iItemNo As Integer)
        Me.ActiveControl = txtDummy
        Dim myCsr As Cursor
        Dim iRec As Integer
        myCsr = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Try
            Call PlaySound("Click4.wav")
            pb_iSearchTreeIndex = iItemNo
            Call SetColorSearchTree(pb_iSearchTreeIndex)
            pb_iSQLHistoryCount = pb_iSearchTreeIndex
            pb_sSQLstring = pb_sSQLHistory(pb_iSQLHistoryCount)
            iRec = GetRecords(grdResult)
            Application.DoEvents()
            ShowRecords()
            ' A zero-row result still keeps the new step and query; the user only gets a warning
            ' that no data matched.
            If iRec = 0 Then
                MsgBox("該当するデータが１件もありません", MsgBoxStyle.Exclamation, "エラー")
            End If
            Call SetWhereHistory(pb_sSQLstring)
            pv_sNowJK = GetSearchTreeJK()
            Call ResizeSearchTree()
        Catch oError As Exception
            Cursor.Current = myCsr
            MessageBox.Show("frmMain:GetSearchTreeItem：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = myCsr
    End Sub
    ''' <summary>
    ''' Steps one search step back along the same path as GetSearchTreeItem. At step 0 it returns
    ''' before the sound, the cursor change and the reload.
    ''' </summary>
    Private Sub btnJKBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKBack.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        If pb_iSearchTreeIndex = 0 Then
            Exit Sub
        End If
        Dim myCsr As Cursor
        Dim iRec As Integer
        myCsr = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Try
            Call PlaySound("Click4.wav")
            pb_iSearchTreeIndex -= 1
            ' Keeps the index from going negative if it was already below 0 on entry.
            If pb_iSearchTreeIndex < 0 Then
                pb_iSearchTreeIndex = 0
            End If
            Call SetColorSearchTree(pb_iSearchTreeIndex)
            pb_iSQLHistoryCount = pb_iSearchTreeIndex
            pb_sSQLstring = pb_sSQLHistory(pb_iSQLHistoryCount)
            iRec = GetRecords(grdResult)
            Application.DoEvents()
            ShowRecords()
            If iRec = 0 Then
                MsgBox("該当するデータが１件もありません", MsgBoxStyle.Exclamation, "エラー")
            End If
            Call SetWhereHistory(pb_sSQLstring)
            pv_sNowJK = GetSearchTreeJK()
            Call ResizeSearchTree()
        Catch oError As Exception
            Cursor.Current = myCsr
            MessageBox.Show("frmMain:btnJKBack_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = myCsr
    End Sub
    ''' <summary>
    ''' Forwards to btnJKBack so both back buttons share one code path.
    ''' </summary>
    Private Sub btnJKBack2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKBack2.Click
        btnJKBack.PerformClick()
    End Sub
    ''' <summary>
    ''' Steps one search step forward. The search-tree table's column count caps the index at count
    ''' - 1: with 3 columns and step 2, 2 + 1 &gt;= 3 so nothing happens. A tree with one column or
    ''' none never moves.
    ''' </summary>
    Private Sub btnJKForward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKForward.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        Dim dst As DataSet
        Dim tbl As DataTable
        Dim icol As Integer
        dst = CType(grdSearchTree.DataSource, DataSet)
        tbl = dst.Tables(grdSearchTree.DataMember)
        icol = tbl.Columns.Count
        If icol <= 1 Then
            Exit Sub
        End If
        If pb_iSearchTreeIndex + 1 >= icol Then
            Exit Sub
        End If
        Dim myCsr As Cursor
        Dim iRec As Integer
        myCsr = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Try
            Call PlaySound("Click4.wav")
            pb_iSearchTreeIndex += 1
            Call SetColorSearchTree(pb_iSearchTreeIndex)
            pb_iSQLHistoryCount = pb_iSearchTreeIndex
            pb_sSQLstring = pb_sSQLHistory(pb_iSQLHistoryCount)
            iRec = GetRecords(grdResult)
            Application.DoEvents()
            ShowRecords()
            If iRec = 0 Then
                MsgBox("該当するデータが１件もありません", MsgBoxStyle.Exclamation, "エラー")
            End If
            Call SetWhereHistory(pb_sSQLstring)
            pv_sNowJK = GetSearchTreeJK()
            Call ResizeSearchTree()
        Catch oError As Exception
            Cursor.Current = myCsr
            MessageBox.Show("frmMain:btnJKForward_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = myCsr
    End Sub

    Private Sub btnClearJoken_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearJoken.Click
        Call PlaySound("Click4.wav")
        Call ClearJoken()
    End Sub
    ''' <summary>
    ''' Forwards to btnClearJoken, which also plays the click sound.
    ''' </summary>
    Private Sub btnClearJoken2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearJoken2.Click
        btnClearJoken.PerformClick()
    End Sub


    ''' <summary>
    ''' Builds the one table style of grdResult. The number of columns comes from
    ''' pb_sMappingNameTbl1, and each column's width is read from iClmWidth by the same index. So
    ''' the mapping-name table may have at most 15 entries, and columns 10 to 14 get width 0 and are
    ''' hidden.
    ''' </summary>
    Private Sub InitGridResult()
        Dim i As Integer
        Dim cs() As DataGridColumnStyle
        Dim ts As DataGridTableStyle
        Dim iClmWidth() As Integer
        iClmWidth = New Integer() _
        {35, 170, 100, 80, 100, 80, 80, 80, 80, 80, 0, 0, 0, 0, 0}
        With grdResult
            .CaptionVisible = False
            .RowHeadersVisible = False
            .RowHeaderWidth = 20
        End With
        ts = New DataGridTableStyle
        ' Must match the DataMember that grdResult is bound to; AllRowCheckControl rebinds with
        ' this same name.
        ts.MappingName = "t_MainIndex"
        ts.SelectionBackColor = Color.RoyalBlue
        ts.SelectionForeColor = Color.White
        ts.AllowSorting = True
        ReDim cs(UBound(pb_sMappingNameTbl1))
        For i = LBound(cs) To UBound(cs)
            ' Column 0 is a check box, and AllRowCheckControl writes the Boolean for every row
            ' into the same column.
            If i = 0 Then
                cs(i) = New DataGridBoolColumn
            Else
                cs(i) = New DataGridTextBoxColumn
            End If
            cs(i).MappingName = pb_sMappingNameTbl1(i)
            cs(i).HeaderText = pb_sMappingNameTbl1(i)
            cs(i).Width = iClmWidth(i)
            cs(i).NullText = " "
            cs(i).ReadOnly = True
            ts.GridColumnStyles.Add(cs(i))
        Next
        grdResult.TableStyles.Add(ts)
        grdResult.AllowDrop = False
        grdResult.AllowSorting = True
        ' Marks grdResult as the active grid, so the first grdResultActive call skips the colour
        ' swap.
        pv_iActiveGrid = 0
    End Sub

    ''' <summary>
    ''' Shows the row count of the table grdResult is bound to; it expects DataSource to be a
    ''' DataSet containing DataMember.
    ''' </summary>
    Private Sub ShowRecords()
        Dim dst As DataSet
        Dim tbl As DataTable
        dst = CType(grdResult.DataSource, DataSet)
        tbl = dst.Tables(grdResult.DataMember)
        lblRecords.Text = CStr(tbl.Rows.Count)
    End Sub
    ''' <summary>
    ''' Sets the check-box column of every result row to bFlg. Form controls are disabled during the
    ''' loop and re-enabled afterwards even when an error was shown. Rebinding to t_MainIndex makes
    ''' the grid show the new values.
    ''' </summary>
    Private Sub AllRowCheckControl(ByVal bFlg As Boolean)
        If Trim(pb_typSubject.sDataDir = "") Then Exit Sub
        Me.ActiveControl = txtDummy
        Dim myCsr As Cursor
        myCsr = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Try
            Call EnabledFormControl(False)
            Dim dst As DataSet
            Dim tbl As DataTable
            Dim iRow As Integer
            Dim iRowCnt As Integer
            dst = CType(grdResult.DataSource, DataSet)
            tbl = dst.Tables(grdResult.DataMember)
            iRowCnt = tbl.Rows.Count
            For iRow = 0 To iRowCnt - 1
                tbl.Rows(iRow).Item(0) = bFlg
            Next
            grdResult.SetDataBinding(dst, "t_MainIndex")
        Catch oError As Exception
            Cursor.Current = myCsr
            MessageBox.Show("frmMain:AllRowCheckControl：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Call EnabledFormControl(True)
        Cursor.Current = myCsr
    End Sub

    ''' <summary>
    ''' Returns True only when focus moves from another grid to grdResult. In that case grdWel's
    ''' selection turns grey and grdResult's turns blue. Either way the preview is refreshed for the
    ''' current row and grdResult takes focus.
    ''' </summary>
    Private Function grdResultActive() As Boolean
        grdResultActive = False
        Try
            If pv_iActiveGrid <> 0 Then
                pv_iActiveGrid = 0
                With grdWel
                    .TableStyles(0).SelectionBackColor = Color.LightGray
                    .TableStyles(0).SelectionForeColor = Color.Black
                End With
                With grdResult
                    .TableStyles(0).SelectionBackColor = Color.RoyalBlue
                    .TableStyles(0).SelectionForeColor = Color.White
                End With
                grdResultActive = True
            End If
            Call ShowCurrentPreview(grdResult)
            grdResult.Focus()
            Application.DoEvents()
        Catch oError As Exception
            MessageBox.Show("frmMain:grdResultActive：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Moves to row 0 only when rows exist and the current row is past 0. The old row is unselected
    ''' first so it does not stay highlighted. grdResultActive then runs in every case to refresh
    ''' the preview and focus.
    ''' </summary>
    Private Sub btnMoveFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveFirst.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        Dim i As Integer
        Dim iCnt As Integer
        Dim dgc As DataGridCell
        Try
            iCnt = GetRecordsCount(grdResult)
            dgc = grdResult.CurrentCell
            i = dgc.RowNumber
            If 0 < iCnt And 0 < i Then
                Call PlaySound("Click4.wav")
                grdResult.UnSelect(i)
                grdResult.CurrentRowIndex = 0
            End If
            grdResultActive()
        Catch oError As Exception
            MessageBox.Show("frmMain:btnMoveFirst_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same guard as MoveFirst, so at row 0 the index is never decremented below 0.
    ''' </summary>
    Private Sub btnMovePrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMovePrev.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        Dim i As Integer
        Dim iCnt As Integer
        Dim dgc As DataGridCell
        Try
            iCnt = GetRecordsCount(grdResult)
            dgc = grdResult.CurrentCell
            i = dgc.RowNumber
            If 0 < iCnt And 0 < i Then
                Call PlaySound("Click4.wav")
                grdResult.UnSelect(i)
                grdResult.CurrentRowIndex -= 1
            End If
            grdResultActive()
        Catch oError As Exception
            MessageBox.Show("frmMain:btnMovePrev_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Moves to the last row only when the current row is not already there. With 5 rows, a current
    ''' row of 4 fails 4 &lt; 4 and nothing moves.
    ''' </summary>
    Private Sub btnMoveLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveLast.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        Dim i As Integer
        Dim iCnt As Integer
        Dim dgc As DataGridCell
        Try
            iCnt = GetRecordsCount(grdResult)
            dgc = grdResult.CurrentCell
            i = dgc.RowNumber
            If 0 < iCnt And i < iCnt - 1 Then
                Call PlaySound("Click4.wav")
                grdResult.UnSelect(i)
                grdResult.CurrentRowIndex = iCnt - 1
            End If
            grdResultActive()
        Catch oError As Exception
            MessageBox.Show("frmMain:btnMoveLast_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same bound as MoveLast, so incrementing never runs past row iCnt - 1; with 5 rows,
    ''' current row 3 moves to 4 and row 4 stays put.
    ''' </summary>
    Private Sub btnMoveNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveNext.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        Dim i As Integer
        Dim iCnt As Integer
        Dim dgc As DataGridCell
        Try
            iCnt = GetRecordsCount(grdResult)
            dgc = grdResult.CurrentCell
            i = dgc.RowNumber
            If 0 < iCnt And i < iCnt - 1 Then
                Call PlaySound("Click4.wav")
                grdResult.UnSelect(i)
                grdResult.CurrentRowIndex += 1
            End If
            grdResultActive()
        Catch oError As Exception
            MessageBox.Show("frmMain:btnMoveNext_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
