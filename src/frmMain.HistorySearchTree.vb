' Keeps the form's history tree and its search-tree grid in step with the stored test-log index.
' The history tree has three levels: date, set name and question. A rename runs from
' BeforeLabelEdit to AfterLabelEdit, writes the new name through UpdateTestLogIndex and starts
' Timer1 so the tree is rebuilt sorted. A delete removes one index record per question node under
' the selection, then prunes the tree or rebuilds it. The search tree is a DataGrid bound to a
' one-table DataSet whose columns are named "0", "1", … in the same order as pv_sSTColumn; columns
' past pb_iSearchTreeIndex are hidden by giving them zero width.
Option Strict Off
Option Explicit On

Imports CT2007Z1.mdlCommon

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    Private pv_sNowJK As String 'サーチツリー階層
    Private pv_sDropDownRow As String   'グリッドの右クリックドロップダウンした行
    Private pv_sWhichDragFrom As String '検査履歴からのDragしたのかサーチツリーからのDrag
    ''' <summary>
    ''' GetNodeLevel reads only this field, so it must hold the full path of pv_TvnSelectedNode
    ''' before the delete or rename menu runs, or the wrong level's branch is taken.
    ''' </summary>
    Private pv_sTvFullPath As String               '検査履歴ツリーのフルパス
    Private pv_TvnSelectedNode As TreeNode         '検査履歴ツリーの選択されているNode
    Private pv_TvnBeforeEditNode As TreeNode       '検査履歴ツリーで選択されているEdit前のNode
    ''' <summary>
    ''' One header text per grid column: index i matches both the DataTable column and the column
    ''' style named CStr(i). InitSearchTree resets it to the single element STR_ALLRECORDS.
    ''' </summary>
    Private pv_sSTColumn() As String                     'サーチツリー列（項目）

#Region "履歴treeView関連コントロールイベント"

    Private Sub tvHistory_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvHistory.MouseMove

        Try
            ' There is no movement threshold, so every mouse move with the left button held starts
            ' a new drag.
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                '検査履歴からののデータDrag開始
                pv_sWhichDragFrom = "History"
                pv_sDropDownRow = "0"

                ' The drag is raised on grdResult rather than on the tree, and its payload is the
                ' row string "0". DoDragDrop does not return until the drop ends.
                grdResult.DoDragDrop(pv_sDropDownRow, DragDropEffects.Copy)

            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:tvHistory_MouseMove：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub tvHistory_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvHistory.BeforeLabelEdit

        ' 名前を変更するのはセット名のノードだけ (Mono は MouseDown のイベントより前に、強調された
        ' ノードの編集を始めるので、前のクリックで残った LabelEdit を日付・問題でもここで止める)
        If e.Node.Level <> 1 Then
            e.CancelEdit = True
            Exit Sub
        End If

        ' A node with empty text leaves the previously recorded node in place, and AfterLabelEdit
        ' then works from that one.
        If Not e.Node.Text = "" Then
            pv_TvnBeforeEditNode = e.Node
        End If

    End Sub


    Private Sub tvHistory_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvHistory.AfterLabelEdit
        Try
            Dim sFullPath, sDay As String
            Dim stypHistory As HistoryIndex

            ' The node recorded in BeforeLabelEdit sits at level 1, so its path is "day\set". For
            ' "D1\SetA", IndexOf gives 2 and Mid(s, 1, 2) gives "D1".
            sFullPath = pv_TvnBeforeEditNode.FullPath
            sDay = Mid(sFullPath, 1, sFullPath.IndexOf("\"))
            Dim sItem As String
            sItem = e.Node.Text
            Dim sNewName As String
            sNewName = e.Label
            '-- 空白の場合は処理を抜ける
            If Trim(sNewName) = "" Then
                e.CancelEdit = True
                Try
                    ' EndEdit(True) discards the typed text, and any failure of it is ignored.
                    ' LabelEdit is then switched off, so a further edit has to be started again.
                    pv_TvnSelectedNode.EndEdit(True)
                Catch ex As Exception
                End Try
                tvHistory.LabelEdit = False
                Exit Sub
            End If

            sItem = sDay & "\" & sNewName

            '同日、同名の名前は指定できない
            Dim tvnNode As TreeNode
            ' Each root (date) node is checked against its direct children only. The node being
            ' renamed still carries its old text at this point, so it takes part in the comparison
            ' too.
            For Each tvnNode In tvHistory.Nodes
                If ActRecursive(tvnNode, sItem) = False Then
                    MsgBox("同日、同名の名前がすでに登録されています", MsgBoxStyle.Exclamation, "エラー")
                    e.CancelEdit = True
                    Try
                        pv_TvnSelectedNode.EndEdit(True)
                    Catch ex As Exception
                    End Try
                    tvHistory.LabelEdit = False
                    Exit Sub
                End If
            Next

            ' CDate throws on a date label it cannot parse; the outer handler then catches it
            ' before anything is stored.
            stypHistory.dateDate = CDate(sDay)

            Dim strRet As String
            Dim sName1 As String
            ' Mid is 1-based while IndexOf is 0-based, so +2 starts just past the backslash. For
            ' "D1\SetA" this gives "SetA", the old set name, which UpdateTestLogIndex needs to
            ' find the record to rename.
            sName1 = Mid(sFullPath, sFullPath.IndexOf("\") + 2, Len(sFullPath))

            stypHistory.sSetName = sNewName
            Try
                ' The new label is committed to the node before the stored index is updated, so a
                ' later failure still shows the new text until the tree is rebuilt.
                pv_TvnSelectedNode.EndEdit(False)
            Catch ex As Exception
            End Try
            ' strRet comes back empty on success; any text in it means the rename failed.
            Call UpdateTestLogIndex(stypHistory, sName1, strRet)
            If strRet <> "" Then
                MsgBox("履歴の名前の変更に失敗しました", MsgBoxStyle.Exclamation, "エラー")
                e.CancelEdit = True
                Exit Sub
            End If
            'ソートさせるため、タイマーで履歴ツリーを作り直す
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show("frmMain:tvHistory_AfterLabelEdit：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Returns False as soon as one child of nodeTemp has the path "parent\child" equal to
    ''' sEditedPath, and True otherwise, including when there are no children. It does not look
    ''' below the first level of children.
    ''' </summary>
    Private Function ActRecursive(ByVal nodeTemp As TreeNode, ByVal sEditedPath As String) As Boolean
        Dim tvnNode1 As TreeNode
        For Each tvnNode1 In nodeTemp.Nodes
            If nodeTemp.Text & "\" & tvnNode1.Text = sEditedPath Then
                ActRecursive = False
                Exit Function
            End If
        Next
        ActRecursive = True
    End Function
    ''' <summary>
    ''' SetHistoryTree runs before the timer is switched off, so it runs once per rename that
    ''' enables the timer.
    ''' </summary>
    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed

        'ソートさせるため、履歴ツリーを再集計する
        SetHistoryTree()

        'タイマー停止
        Timer1.Enabled = False

    End Sub
    ''' <summary>
    ''' The argument is overwritten with pv_sTvFullPath, so the result depends only on that field.
    ''' On an error the level stays 0, the date level.
    ''' </summary>
    Private Function GetNodeLevel(ByVal sFullPath As String) As Integer

        Dim iNodeLevel As Integer

        iNodeLevel = 0


        Try
            sFullPath = pv_sTvFullPath

            ' Counts separators: no backslash gives 0 (date), one gives 1 (name), two or more give
            ' 2 (question).
            If sFullPath.IndexOf("\") <> -1 Then
                Dim sTemp As String
                ' Drops everything up to and including the first backslash. A second backslash
                ' left in sTemp means at least three path parts.
                sTemp = Mid(sFullPath, sFullPath.IndexOf("\") + 2, Len(sFullPath))
                If sTemp.IndexOf("\") <> -1 Then
                    iNodeLevel = 2
                Else
                    iNodeLevel = 1
                End If
            Else
                iNodeLevel = 0
            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:GetNodeLevel：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        GetNodeLevel = iNodeLevel
    End Function

    ''' <summary>
    ''' Level 1 collects the full paths of node's children; level 0 collects its grandchildren (the
    ''' question nodes under a date). Each hit grows the array by one. With no hits, or any other
    ''' level, sFullPath is left untouched.
    ''' </summary>
    Private Sub GetAllNodes(ByVal node As TreeNode, ByVal iLebel As Integer, ByRef sFullPath() As String)
        Dim tvnParant, tvnNode As TreeNode
        Try
            Dim iIndex As Integer

            iIndex = -1

            If iLebel = 1 Then
                For Each tvnNode In node.Nodes
                    iIndex = iIndex + 1
                    ReDim Preserve sFullPath(iIndex)
                    sFullPath(iIndex) = tvnNode.FullPath
                Next
            ElseIf iLebel = 0 Then
                For Each tvnParant In node.Nodes
                    For Each tvnNode In tvnParant.Nodes
                        iIndex = iIndex + 1
                        ReDim Preserve sFullPath(iIndex)
                        sFullPath(iIndex) = tvnNode.FullPath
                    Next
                Next
            End If


        Catch ex As Exception
            MessageBox.Show("frmMain:GetAllNodes：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub


    ''' <summary>
    ''' Removes name nodes with no question children, then date roots left with no non-empty name
    ''' node.
    ''' </summary>
    Private Sub TreeViewReset()

        Dim jj, kk As Integer

        Dim tvn1, tvn2, tvn3 As TreeNode

        Try
            '消しても次のノードを飛ばさないよう、写しを順に見る
            For Each tvn1 In New ArrayList(tvHistory.Nodes)
                ' jj counts the name nodes kept under this date, and kk counts the question nodes
                ' under one name node.
                jj = 0
                For Each tvn2 In New ArrayList(tvn1.Nodes)
                    kk = 0
                    ' This loop only counts, so it walks the live collection without copying it.
                    For Each tvn3 In tvn2.Nodes
                        kk = kk + 1
                    Next
                    If kk = 0 Then
                        tvn2.Remove()
                    Else
                        jj = jj + 1
                    End If
                Next
                If jj = 0 Then
                    tvn1.Remove()
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("frmMain:TreeViewReset：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub conMenuTrVw_Kakunou_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuTrVw_Kakunou.Click
        SetTestTrayFromHistory(False)
    End Sub
    Private Sub conMenuTrVw_DeleteNode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuTrVw_DeleteNode.Click

        Dim tvn() As TreeNode
        Dim numTvn, k As Integer
        Dim tvn1, tvn2 As TreeNode
        Dim sDay, strRet, sFulPath, sSetName, sFileNo As String
        Try
            Dim sMsg As String
            ' Cancel exits before anything is read or deleted.
            If MsgBoxResult.Cancel = MsgBox("指定した履歴を削除してよろしいですか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "確認") Then
                Exit Sub
            End If

            sFulPath = pv_TvnSelectedNode.FullPath

            '選択されているlayerを求める
            Dim iLevel As Integer

            ' GetNodeLevel ignores sFulPath and uses pv_sTvFullPath, so the two must describe the
            ' same node.
            iLevel = GetNodeLevel(sFulPath)

            ' At level 0 the whole path is the date; below that, the date is the text before the
            ' first backslash.
            If iLevel > 0 Then
                'レコードに影響のあるLayer
                sDay = Mid(sFulPath, 1, sFulPath.IndexOf("\"))
            Else
                sDay = sFulPath
            End If

            'layerべつの処理を分ける
            If iLevel = 0 Then
                '日付(trvid=0)選択時
                For Each tvn1 In pv_TvnSelectedNode.Nodes
                    ' numTvn restarts for each set-name node, and the tvn array is reused from
                    ' index 0. A set with no questions leaves numTvn at -1, so its removal loop
                    ' does not run.
                    numTvn = -1 '指定する日付の配下の項目数

                    For Each tvn2 In tvn1.Nodes
                        numTvn = numTvn + 1
                        sFulPath = tvn2.FullPath
                        sFileNo = GetNodeItem(sFulPath, 2)
                        ' Takes 7 characters starting 13 from the end of the question-level label;
                        ' a 20-character label gives Substring(7, 7), characters 8 to 14. A label
                        ' shorter than 13 characters throws and ends the whole deletion in the
                        ' outer handler.
                        sFileNo = sFileNo.Substring(Len(sFileNo) - 13, 7)
                        sSetName = GetNodeItem(sFulPath, 1)
                        ' One index record is deleted per question node, keyed by date, the
                        ' 7-character slice and the set name. If one fails, the records deleted
                        ' before it in this pass stay deleted, but their nodes remain in the tree,
                        ' because removal waits until the loop ends.
                        strRet = DeleteTestLogIndex(sDay, sFileNo, sSetName, sMsg)

                        If strRet <> "" Then
                            MsgBox("履歴の削除に失敗しました", MsgBoxStyle.Exclamation, "エラー")
                            Exit Sub
                        End If

                        ' Nodes are gathered first and removed only after the For Each ends,
                        ' because removing from tvn1.Nodes while enumerating it would break the
                        ' loop.
                        ReDim Preserve tvn(numTvn)
                        tvn(numTvn) = tvn2
                    Next
                    For k = 0 To numTvn
                        tvn(k).Remove()
                    Next
                Next
            ElseIf iLevel = 1 Then
                'セット名(trvid=1)選択時
                numTvn = -1
                ' Same sequence as the date branch, applied only to the selected set.
                For Each tvn2 In pv_TvnSelectedNode.Nodes
                    numTvn = numTvn + 1
                    sFulPath = tvn2.FullPath
                    sFileNo = GetNodeItem(sFulPath, 2)
                    sFileNo = sFileNo.Substring(Len(sFileNo) - 13, 7)
                    sSetName = GetNodeItem(sFulPath, 1)
                    strRet = DeleteTestLogIndex(sDay, sFileNo, sSetName, sMsg)

                    If strRet <> "" Then
                        MsgBox("履歴の削除に失敗しました", MsgBoxStyle.Exclamation, "エラー")
                        Exit Sub
                    End If

                    ReDim Preserve tvn(numTvn)
                    tvn(numTvn) = tvn2
                Next
                For k = 0 To numTvn
                    tvn(k).Remove()
                Next
            ElseIf iLevel = 2 Then
                '問題(trvid=2)選択時
                sFileNo = GetNodeItem(sFulPath, 2)
                ' Same 7-character slice as in the date branch: 13 characters from the end of the
                ' question label.
                sFileNo = sFileNo.Substring(Len(sFileNo) - 13, 7)
                sSetName = GetNodeItem(sFulPath, 1)
                strRet = DeleteTestLogIndex(sDay, sFileNo, sSetName, sMsg)

                If strRet <> "" Then
                    MsgBox("履歴の削除に失敗しました", MsgBoxStyle.Exclamation, "エラー")
                    Exit Sub
                End If

                pv_TvnSelectedNode.Remove()
            End If

            ' A date delete rebuilds the whole tree. Smaller deletes keep the tree and prune the
            ' set and date nodes that became empty.
            If Not iLevel = 0 Then
                Call TreeViewReset()
            Else
                SetHistoryTree()
            End If
            tvHistory.Refresh()
        Catch ex As Exception
            MessageBox.Show("frmMain:conMenuTrVw_DeleteNode_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub conMenuTrVw_NameChg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conMenuTrVw_NameChg.Click
        Try
            Dim iLevel As Integer
            iLevel = GetNodeLevel(pv_sTvFullPath)
            If iLevel = 1 Then
                ' Only set-name nodes start editing, and BeforeLabelEdit applies the same rule
                ' again.
                pv_TvnSelectedNode.BeginEdit()
            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:conMenuTrVw_NameChg_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty one-column grid. The table style, the DataTable column and pv_sSTColumn(0)
    ''' all use key "0", which the width routines below look up with CStr(index).
    ''' </summary>
    Private Sub InitSearchTree()
        Dim dsSearchTree As New DataSet
        Dim dtbSearchTree As DataTable = dsSearchTree.Tables.Add("T_SrchTree")

        '列幅、値の取得用
        Dim grfSearchTree As System.Drawing.Graphics
        grfSearchTree = grdSearchTree.CreateGraphics()

        '列幅は文字の長さに応じて設定する
        Dim dtgtsStyle As New DataGridTableStyle
        With dtgtsStyle
            .MappingName = "T_SrchTree"
            .RowHeadersVisible = False
            .HeaderBackColor = SystemColors.Window
            .HeaderForeColor = Color.Blue
            .HeaderFont = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Underline)
            .GridLineStyle = DataGridLineStyle.None

            .AllowSorting = False
        End With

        ReDim pv_sSTColumn(0)
        pv_sSTColumn(0) = STR_ALLRECORDS

        Dim dtgcsStyle As DataGridColumnStyle = New DataGridTextBoxColumn
        With dtgcsStyle
            .MappingName = "0"
            .HeaderText = pv_sSTColumn(0)
            ' Width is the header text's measured pixel width in the grid's header font plus
            ' APPEND_ITEMWIDTH, rounded by CInt.
            .Width = CInt(grfSearchTree.MeasureString(pv_sSTColumn(0), grdSearchTree.HeaderFont).Width + APPEND_ITEMWIDTH)
            .ReadOnly = True
        End With
        grfSearchTree.Dispose()
        dtgtsStyle.GridColumnStyles.Add(dtgcsStyle)

        With grdSearchTree
            .TableStyles.Clear()
            .TableStyles.Add(dtgtsStyle)

            .DataBindings.Clear()

            .SetDataBinding(dsSearchTree, "T_SrchTree")
            '行の無いグリッドがフォーカスを受けると Mono の DataGrid が 0 行目を編集しようとして落ちるので、新規行を許さない
            GetGridView(grdSearchTree).AllowNew = False
        End With

        With dtbSearchTree
            ' The column is added after the table style is bound; the style finds it by the
            ' mapping name "0".
            .Columns.Add("0", System.Type.GetType("System.String"))
            .Columns(0).ReadOnly = True
        End With


        ' Index 0 means only the all-records column is shown. IsExistSearchTree returns False
        ' while it is 0.
        pb_iSearchTreeIndex = 0

        SetColorSearchTree(pb_iSearchTreeIndex)


        pv_sNowJK = ""
        Call ResizeSearchTree()
    End Sub
    Private Sub ResizeSearchTree()
        Dim SearchTreeHight1 As Integer 'Normal Height
        Dim SearchTreeHight2 As Integer ' Fit Height
        Dim TotalWidth As Integer
        Dim i As Integer
        Dim offset As Integer

        Dim dsSearchTree As DataSet
        Dim dttSearchTree As DataTable
        Try
            ' The first height is used when the columns overflow, the second when they fit.
            SearchTreeHight1 = 68
            SearchTreeHight2 = 51

            With grdSearchTree
                Try
                    dsSearchTree = CType(.DataSource, DataSet)
                    dttSearchTree = dsSearchTree.Tables(.DataMember)
                Catch ex As Exception

                End Try
                ' A missing data source leaves CType with Nothing, and a non-DataSet source throws
                ' into the empty handler; either way the panel is left as it was.
                If dsSearchTree Is Nothing Then
                    Exit Sub
                End If

                TotalWidth = 0
                ' Hidden columns have width 0, so only shown columns count. Every index of
                ' pv_sSTColumn must have a style named CStr(i), or the lookup throws.
                For i = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                    TotalWidth = TotalWidth + .TableStyles(0).GridColumnStyles(CStr(i)).Width
                Next i

                offset = 4 '大体スクロールバーのサイズ

                ' Example: widths 60 + 80 = 140 against a grid 142 wide gives 142 < 144, so the
                ' taller height is used.
                If .Bounds.Width < TotalWidth + offset Then
                    '列幅が画面幅を越える場合
                    PanelSearchTreeBase.Height = SearchTreeHight1
                Else
                    PanelSearchTreeBase.Height = SearchTreeHight2
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("frmMain:ResizeSearchTree：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Function IsExistSearchTree(ByVal sItem As String) As Boolean
        Dim iIndex As Integer
        IsExistSearchTree = False

        Dim dsSearchTree As DataSet
        Dim dttSearchTree As DataTable
        Try
            With grdSearchTree
                dsSearchTree = CType(.DataSource, DataSet)
                dttSearchTree = dsSearchTree.Tables(.DataMember)

                ' At index 0 nothing counts as present. Otherwise an item counts only if its
                ' column is also visible (width above 0).
                If pb_iSearchTreeIndex > 0 Then
                    For iIndex = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                        If pv_sSTColumn(iIndex) = sItem And _
                           0 < .TableStyles(0).GridColumnStyles(CStr(iIndex)).Width Then
                            '対象アイテムを含んでいる場合
                            IsExistSearchTree = True
                            Exit Function
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("frmMain:IsExistSearchTree：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Private Sub SetColorSearchTree(ByVal iItemIndex As Integer)
        Dim grfSearchTree As System.Drawing.Graphics
        Dim stSize As SizeF
        Dim iIndex As Integer

        'iItemIndexまでの列を表示する。
        'iItemIndex以降の列は幅を0にして隠ぺいする
        Try
            With grdSearchTree
                grfSearchTree = .CreateGraphics

                ' Shown columns are measured again each time, so a column hidden earlier gets its
                ' width back once iItemIndex reaches it.
                For iIndex = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                    If iIndex > iItemIndex Then
                        .TableStyles(0).GridColumnStyles(CStr(iIndex)).Width = 0
                    Else
                        With .TableStyles(0).GridColumnStyles(CStr(iIndex))
                            stSize = grfSearchTree.MeasureString(pv_sSTColumn(iIndex), grdSearchTree.HeaderFont)
                            .Width = CInt(stSize.Width + APPEND_ITEMWIDTH)
                        End With
                    End If
                Next
                grfSearchTree.Dispose()
            End With

        Catch ex As Exception
            MessageBox.Show("frmMain:SetColorSearchTree：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Puts sItem in the search-tree column at pb_iSearchTreeIndex, drops any deeper columns, then
    ''' rebuilds every column style from pv_sSTColumn.
    ''' </summary>
    Private Sub AddSearchTree(ByVal sItem As String)
        Dim i As Integer
        Dim dsSearchTree As DataSet
        Dim dttSearchTree As DataTable
        Dim grfSearchTree As System.Drawing.Graphics
        Dim dtgcsStyle As DataGridColumnStyle

        Try
            dsSearchTree = CType(grdSearchTree.DataSource, DataSet)
            dttSearchTree = dsSearchTree.Tables(grdSearchTree.DataMember)

            '列幅、値の取得用
            grfSearchTree = grdSearchTree.CreateGraphics()

            '列幅はタイトルの文字の長さに応じて設定する

            '列スタイルの追加
            '既存アイテム数
            '既存アイテム数＋１の数だけ列を作成する
            Dim dtgtsStyle As New DataGridTableStyle
            With dtgtsStyle
                .MappingName = "T_SrchTree"
                .RowHeadersVisible = False
                .HeaderBackColor = SystemColors.Window
                .HeaderForeColor = Color.Blue
                .HeaderFont = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Underline)
                .GridLineStyle = DataGridLineStyle.None

                .AllowSorting = False
            End With

            With dttSearchTree
                '列の追加
                If pb_iSearchTreeIndex > 0 Then
                    ' Removes from the last column down to pb_iSearchTreeIndex, so the indexes
                    ' still to be removed stay valid. For index 2 with columns 0–4, it removes 4,
                    ' 3 and 2, then adds "2".
                    For i = .Columns.Count - 1 To pb_iSearchTreeIndex Step -1
                        .Columns.RemoveAt(i)
                    Next
                    .Columns.Add(CStr(pb_iSearchTreeIndex), System.Type.GetType("System.String"))
                Else
                    ' At index 0 the table gains column "1", while the header written below goes
                    ' to pv_sSTColumn(0).
                    .Columns.Add("1", System.Type.GetType("System.String"))
                End If

                ' ReDim Preserve also cuts off deeper headers, so pv_sSTColumn keeps exactly
                ' pb_iSearchTreeIndex + 1 entries.
                ReDim Preserve pv_sSTColumn(pb_iSearchTreeIndex)
                pv_sSTColumn(pb_iSearchTreeIndex) = sItem

                .Columns(pb_iSearchTreeIndex).ReadOnly = True
            End With

            ' One style per pv_sSTColumn entry, mapped by CStr(i), so styles and headers stay the
            ' same length as ResizeSearchTree and SetColorSearchTree require.
            For i = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                dtgcsStyle = New DataGridTextBoxColumn
                With dtgcsStyle
                    .MappingName = CStr(i)
                    .HeaderText = pv_sSTColumn(i)
                    .Width = CInt(grfSearchTree.MeasureString(pv_sSTColumn(i), grdSearchTree.HeaderFont).Width + APPEND_ITEMWIDTH)
                    .ReadOnly = True
                End With
                dtgtsStyle.GridColumnStyles.Add(dtgcsStyle)
            Next
            grfSearchTree.Dispose()
            With grdSearchTree
                ' The whole table style is replaced rather than edited, so the new column set
                ' takes effect in one step.
                .TableStyles.Clear()
                .TableStyles.Add(dtgtsStyle)
            End With

            Call SetColorSearchTree(pb_iSearchTreeIndex)


            ' pv_sNowJK is taken again only after the columns and widths are final.
            pv_sNowJK = GetSearchTreeJK()

            Call ResizeSearchTree()
        Catch ex As Exception
            MessageBox.Show("frmMain:AddSearchTree：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


End Class
