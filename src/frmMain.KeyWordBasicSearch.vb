' Keeps a history of free-text keywords in the KeyIndex table and runs the condition buttons and
' classification lists of the search screen. InsertKeyWord either adds a keyword through
' AddKeyWord, which takes its ID from GetKeyWordMaxID, or refreshes its timestamp through
' UpdateKeyDate, and DeleteKeyWord trims the table to the 20 newest entries. Each condition button
' appends one SQL fragment to the shared pb_sSQLstringWhere, rebuilds and runs the query, then
' either adds a search-tree node or calls RollbackSQLHistory when nothing matched. The cascading
' classification list boxes and SetCmbWord fill lists from query results, and Option Strict Off is
' needed for the late-bound calls and implicit conversions below.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports SearchTreeLib

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード"

	Friend WithEvents txtDummy As System.Windows.Forms.TextBox
	''' <summary>
	''' Its trimmed text is the keyword value that InsertKeyWord, AddKeyWord and UpdateKeyDate all
	''' look up and write, so all three must trim and escape it the same way for the lookup to match
	''' the stored row.
	''' </summary>
	Friend WithEvents cboFreeWord As System.Windows.Forms.ComboBox
#End Region

    ''' <summary>
    ''' Searches KeyIndex for the current keyword. With no match it inserts a new row, and with a
    ''' match it only refreshes that row's date, so entering the same word again does not add a
    ''' second row through this path.
    ''' </summary>
    Private Sub InsertKeyWord()
        Dim oDBConn As New System.Data.OleDb.OleDbConnection
        Dim oDS As New System.Data.DataSet("DS_RESULT")
        Dim oDA As OleDbDataAdapter
        Dim oDT As System.Data.DataTable
        Dim sErrMsg As String
        Dim sSql As String

        Try
            oDBConn.ConnectionString = CreateDBConnStr()
            ' Doubling single quotes keeps the text inside the SQL literal; for example, a word
            ' typed as O'Neil is sent as 'O''Neil'.
            sSql = "SELECT KeyID FROM KeyIndex WHERE KeyWord='" & Replace(Trim(cboFreeWord.Text), "'", "''", 1, -1, CompareMethod.Text) & "'"
            oDA = New OleDbDataAdapter(sSql, oDBConn)
            ' Fill opens the closed connection itself and closes it again afterwards, so no
            ' explicit Open is needed before it.
            oDA.Fill(oDS, "t_DataSet")
            oDT = oDS.Tables("t_DataSet")
            oDBConn.Close()

            If oDT.Rows.Count = 0 Then
                Call AddKeyWord(sErrMsg)
            Else
                Call UpdateKeyDate(sErrMsg)
            End If

        Catch oExcept As Exception
            MessageBox.Show("frmMain:InsertKeyWord：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the current keyword with the next free ID and the current time. It returns 0 on
    ''' success, or Err.Number with the description placed in sErrMsg on failure.
    ''' </summary>
    Public Function AddKeyWord(ByRef sErrMsg As String) As Integer
        Dim oDBConn As New System.Data.OleDb.OleDbConnection
        Dim oDBComm As System.Data.OleDb.OleDbCommand
        Dim sSql As String
        Dim iID As Integer

        Try
            iID = GetKeyWordMaxID()
            ' The VALUES list is positional, so it relies on KeyIndex having its columns in the
            ' order ID, keyword, date. The timestamp is zero-padded with the largest unit first,
            ' so its text order matches time order, which the ORDER BY KeyDate in DeleteKeyWord
            ' relies on.
            sSql = "INSERT INTO KeyIndex VALUES(" & iID & ",'" & Replace(Trim(cboFreeWord.Text), "'", "''", 1, -1, CompareMethod.Text) & "','" & Now.ToString("yyyy/MM/dd HH:mm:ss") & "')"
            oDBConn.ConnectionString = CreateDBConnStr()
            oDBConn.Open()
            oDBComm = New OleDbCommand(sSql, oDBConn)
            oDBComm.ExecuteNonQuery()
            oDBConn.Close()

            Return 0

        Catch oExcept As Exception
            ' The connection is closed on the failure path as well, because the open at the line
            ' above may already have succeeded.
            oDBConn.Close()
            sErrMsg = Err.Description
            Return Err.Number
        End Try
    End Function

    ''' <summary>
    ''' Stamps the current time on every KeyIndex row whose keyword equals the trimmed combo text.
    ''' The result is declared as String, so the 0 or the error number is returned as its text form.
    ''' </summary>
    Public Function UpdateKeyDate(ByRef sErrMsg As String) As String
        Dim oDBConn As New System.Data.OleDb.OleDbConnection
        Dim oDBComm As System.Data.OleDb.OleDbCommand
        Dim sSql As String

        Try
            ' The WHERE clause matches by keyword and not by ID, so if duplicate keyword rows
            ' exist they are all updated.
            sSql = "UPDATE KeyIndex SET KeyDate='" & Now.ToString("yyyy/MM/dd HH:mm:ss") & "' WHERE KeyWord='" & Replace(Trim(cboFreeWord.Text), "'", "''", 1, -1, CompareMethod.Text) & "'"
            oDBConn.ConnectionString = CreateDBConnStr()
            oDBConn.Open()
            oDBComm = New OleDbCommand(sSql, oDBConn)
            oDBComm.ExecuteNonQuery()
            oDBConn.Close()

            UpdateKeyDate = 0

        Catch oExcept As Exception
            oDBConn.Close()
            sErrMsg = Err.Description
            UpdateKeyDate = Err.Number
        End Try
    End Function

    ''' <summary>
    ''' Returns one more than the largest KeyID, or 1 for an empty table. For example, if the
    ''' largest KeyID is 7, the new ID is 8. If an exception occurs, only a message is shown, and
    ''' the function returns the Integer default of 0.
    ''' </summary>
    Public Function GetKeyWordMaxID() As Integer
        Dim oDBConn As New System.Data.OleDb.OleDbConnection
        Dim oDS As New System.Data.DataSet("DS_RESULT")
        Dim oDA As OleDbDataAdapter
        Dim oDT As System.Data.DataTable
        Dim sSql As String

        Try
            oDBConn.ConnectionString = CreateDBConnStr()
            sSql = "SELECT MAX(KeyID) FROM KeyIndex"
            oDA = New OleDbDataAdapter(sSql, oDBConn)
            oDA.Fill(oDS, "t_DataSet")
            oDT = oDS.Tables("t_DataSet")
            oDBConn.Close()

            ' On an empty table MAX returns NULL, which comes back as DBNull. Concatenating it
            ' with "" turns it into an empty string, so this one test covers the null case without
            ' IsDBNull.
            If oDT.Rows(0)(0) & "" = "" Then
                Return 1
            Else
                ' The cell is an Object, and Option Strict Off lets it be added to 1 and converted
                ' to the Integer result.
                Return oDT.Rows(0)(0) + 1
            End If

        Catch oExcept As Exception
            MessageBox.Show("frmMain:GetKeyWordMaxID：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the oldest keywords until only 20 remain. Rows are read in ascending KeyDate order
    ''' and removed from the front of that list. It returns 0 or the error number, and puts the
    ''' error description in sErrMsg.
    ''' </summary>
    Private Function DeleteKeyWord(ByRef sErrMsg As String) As Integer
        Dim oDBConn As New System.Data.OleDb.OleDbConnection
        Dim oDBComm As System.Data.OleDb.OleDbCommand
        Dim oDS As New System.Data.DataSet("DS_RESULT")
        Dim oDA As OleDbDataAdapter
        Dim oDT As System.Data.DataTable
        Dim oDR As System.Data.DataRow
        Dim iTblRow As Integer
        Dim iTblCnt As Integer
        Dim sSql As String

        Try
            oDBConn.ConnectionString = CreateDBConnStr()
            ' The connection is opened explicitly because the same open connection is reused by
            ' every DELETE command in the loop; Fill leaves a connection it did not open still
            ' open.
            oDBConn.Open()
            sSql = "SELECT KeyID FROM KeyIndex ORDER BY KeyDate"
            oDA = New OleDbDataAdapter(sSql, oDBConn)
            oDA.Fill(oDS, "t_DataSet")
            oDT = oDS.Tables("t_DataSet")
            iTblRow = 0
            iTblCnt = oDT.Rows.Count
            ' For example, 23 rows run the loop three times, deleting rows 0, 1 and 2 and leaving
            ' the 20 newest. With 20 or fewer rows, nothing is deleted.
            While 20 < iTblCnt
                oDR = oDT.Rows(iTblRow)
                sSql = "DELETE FROM KeyIndex WHERE KeyID=" & oDR(0)
                oDBComm = New OleDbCommand(sSql, oDBConn)
                oDBComm.ExecuteNonQuery()

                iTblCnt = iTblCnt - 1
                iTblRow = iTblRow + 1
            End While
            oDBConn.Close()

            Return 0

        Catch oExcept As Exception
            oDBConn.Close()
            sErrMsg = Err.Description
            Return Err.Number
        End Try
    End Function

    ''' <summary>
    ''' Clicking the condition tab only moves focus to txtDummy and lets pending messages run.
    ''' </summary>
    Private Sub TabCtrKensakuJoken_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCtrKensakuJoken.Click

        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Picks the "A" subject label from sSubjectCodeSub (H, W or G), and returns without searching
    ''' for any other code. The label, prefixed with STR_TREEPAUSE, is both the duplicate check and
    ''' the text of the new tree node.
    ''' </summary>
    Private Sub btnJKKamoku1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKKamoku1.Click
        Dim sSearchWord As String

        If pb_typSubject.sSubjectCodeSub = "H" Then
            sSearchWord = "日本史Ａ"
        ElseIf pb_typSubject.sSubjectCodeSub = "W" Then
            sSearchWord = "世界史Ａ"
        ElseIf pb_typSubject.sSubjectCodeSub = "G" Then
            sSearchWord = "地理Ａ"
        Else
            Exit Sub
        End If

        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

        ' If the same condition is already in the tree, the handler stops before anything is
        ' appended to the WHERE clause, so a condition is never applied twice.
        If IsExistSearchTree(STR_TREEPAUSE & sSearchWord) Then
            Exit Sub
        End If

        ' By this point SearchJKKamoku has already extended pb_sSQLstringWhere. A zero-hit result
        ' therefore calls RollbackSQLHistory instead of adding a node.
        If SearchJKKamoku(1) > 0 Then
            AddSearchTree(STR_TREEPAUSE & sSearchWord)
        Else
            RollbackSQLHistory()
        End If

    End Sub

    ''' <summary>
    ''' Same flow as btnJKKamoku1, but with the "B" labels and case 2 of SearchJKKamoku.
    ''' </summary>
    Private Sub btnJKKamoku2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKKamoku2.Click
        Dim sSearchWord As String

        If pb_typSubject.sSubjectCodeSub = "H" Then
            sSearchWord = "日本史Ｂ"
        ElseIf pb_typSubject.sSubjectCodeSub = "W" Then
            sSearchWord = "世界史Ｂ"
        ElseIf pb_typSubject.sSubjectCodeSub = "G" Then
            sSearchWord = "地理Ｂ"
        Else
            Exit Sub
        End If

        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

        If IsExistSearchTree(STR_TREEPAUSE & sSearchWord) Then
            Exit Sub
        End If

        If SearchJKKamoku(2) > 0 Then
            AddSearchTree(STR_TREEPAUSE & sSearchWord)
        Else
            RollbackSQLHistory()
        End If

    End Sub

    Private Sub btnJKKamoku3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKKamoku3.Click

    End Sub

    Private Sub btnJKKamoku4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKKamoku4.Click

    End Sub

    ''' <summary>
    ''' Adds a condition on the last character of ShikenID to the shared WHERE clause, rebuilds the
    ''' SQL with CreateSQLstring, fills grdResult through GetRecords and shows the result. It
    ''' returns the number of records found, which the caller uses to decide between adding a tree
    ''' node and rolling back.
    ''' </summary>
    Private Function SearchJKKamoku(ByVal iCase As Integer) As Integer
        Dim LastCursor As Windows.Forms.Cursor
        Dim iSearchRecordCount As Integer

        LastCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents() 'Cursor変更時にはこれを入れないとトラブルのもと

        Try
            PlaySound("Click4.wav")

            ' Conditions are joined with AND. For example, an empty clause becomes just the new
            ' condition, and an existing clause X becomes "X AND" followed by the new condition.
            If pb_sSQLstringWhere <> "" Then pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "

            Select Case iCase
                Case 1
                    ' Case 1 matches IDs that end in 1, and case 2 matches IDs that end in 2; for
                    ' example, ShikenID 152 ends in 2 and matches case 2. Only these two cases
                    ' append a condition.
                    pb_sSQLstringWhere = pb_sSQLstringWhere & "RIGHT(ShikenID,1)=1"
                Case 2
                    pb_sSQLstringWhere = pb_sSQLstringWhere & "RIGHT(ShikenID,1)=2"
            End Select

            Call CreateSQLstring()

            iSearchRecordCount = GetRecords(grdResult)
            Application.DoEvents()
            ShowRecords()

            ' The tree index advances only when rows were found, but SetColorSearchTree is called
            ' in both cases with the current index.
            If iSearchRecordCount > 0 Then
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            Else
                ' The saved cursor is put back before the message box, so the wait cursor is not
                ' shown while the dialog is open.
                Cursor.Current = LastCursor
                MsgBox("該当するデータが１件もありません", MsgBoxStyle.Exclamation, "エラー")
            End If
            SetColorSearchTree(pb_iSearchTreeIndex)

        Catch
        End Try

        ' Any exception is swallowed by the empty Catch, but the cursor is still restored here.
        ' The returned count stays 0 if the failure happened before GetRecords assigned it.
        Cursor.Current = LastCursor

        SearchJKKamoku = iSearchRecordCount
    End Function

    ''' <summary>
    ''' Condition button for the newest year range, which uses case 1 of SearchJKKatei. It follows
    ''' the same duplicate-check, search and add-or-rollback sequence as the other buttons.
    ''' </summary>
    Private Sub btnJKKatei1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKKatei1.Click
        Dim sSearchWord As String

        sSearchWord = "2006年度～"

        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

        If IsExistSearchTree(STR_TREEPAUSE & sSearchWord) Then
            Exit Sub
        End If

        If SearchJKKatei(1) > 0 Then
            AddSearchTree(STR_TREEPAUSE & sSearchWord)
        Else
            RollbackSQLHistory()
        End If

    End Sub

    ''' <summary>
    ''' Condition button for the middle year range, which uses case 2 of SearchJKKatei.
    ''' </summary>
    Private Sub btnJKKatei2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKKatei2.Click
        Dim sSearchWord As String

        sSearchWord = "1997～2005年度"

        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

        If IsExistSearchTree(STR_TREEPAUSE & sSearchWord) Then
            Exit Sub
        End If

        If SearchJKKatei(2) > 0 Then
            AddSearchTree(STR_TREEPAUSE & sSearchWord)
        Else
            RollbackSQLHistory()
        End If

    End Sub

    ''' <summary>
    ''' Condition button for the oldest year range, which uses case 3 of SearchJKKatei.
    ''' </summary>
    Private Sub btnJKKatei3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKKatei3.Click
        Dim sSearchWord As String

        sSearchWord = "～1996年度"

        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

        If IsExistSearchTree(STR_TREEPAUSE & sSearchWord) Then
            Exit Sub
        End If

        If SearchJKKatei(3) > 0 Then
            AddSearchTree(STR_TREEPAUSE & sSearchWord)
        Else
            RollbackSQLHistory()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as SearchJKKamoku, but filtering on NendoCode. The three cases form contiguous
    ''' ranges that do not overlap: 2006 and later, 1997 to 2005, and 1996 and earlier. For example,
    ''' NendoCode 2005 is matched only by case 2.
    ''' </summary>
    Private Function SearchJKKatei(ByVal iCase As Integer) As Integer
        Dim LastCursor As Windows.Forms.Cursor
        Dim iSearchRecordCount As Integer

        LastCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents() 'Cursor変更時にはこれを入れないとトラブルのもと

        Try
            PlaySound("Click4.wav")

            If pb_sSQLstringWhere <> "" Then pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "

            Select Case iCase
                Case 1
                    pb_sSQLstringWhere = pb_sSQLstringWhere & "NendoCode>=2006"
                Case 2
                    pb_sSQLstringWhere = pb_sSQLstringWhere & "NendoCode<=2005 AND NendoCode>=1997"
                Case 3
                    pb_sSQLstringWhere = pb_sSQLstringWhere & "NendoCode<=1996"
            End Select

            Call CreateSQLstring()

            iSearchRecordCount = GetRecords(grdResult)
            Application.DoEvents()
            ShowRecords()

            If iSearchRecordCount > 0 Then
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            Else
                Cursor.Current = LastCursor
                MsgBox("該当するデータが１件もありません", MsgBoxStyle.Exclamation, "エラー")
            End If
            SetColorSearchTree(pb_iSearchTreeIndex)

        Catch
        End Try

        Cursor.Current = LastCursor

        SearchJKKatei = iSearchRecordCount
    End Function

    ''' <summary>
    ''' Condition button that uses case 1 of SearchJKShiken.
    ''' </summary>
    Private Sub btnJKShiken1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKShiken1.Click
        Dim sSearchWord As String

        sSearchWord = "本試験"

        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

        If IsExistSearchTree(STR_TREEPAUSE & sSearchWord) Then
            Exit Sub
        End If

        If SearchJKShiken(1) > 0 Then
            AddSearchTree(STR_TREEPAUSE & sSearchWord)
        Else
            RollbackSQLHistory()
        End If

    End Sub

    ''' <summary>
    ''' Condition button that uses case 2 of SearchJKShiken.
    ''' </summary>
    Private Sub btnJKShiken2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKShiken2.Click
        Dim sSearchWord As String

        sSearchWord = "追試験"

        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

        If IsExistSearchTree(STR_TREEPAUSE & sSearchWord) Then
            Exit Sub
        End If

        If SearchJKShiken(2) > 0 Then
            AddSearchTree(STR_TREEPAUSE & sSearchWord)
        Else
            RollbackSQLHistory()
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the other search helpers, but filtering on ShikenID ranges.
    ''' </summary>
    Private Function SearchJKShiken(ByVal iCase As Integer) As Integer
        Dim LastCursor As Windows.Forms.Cursor
        Dim iSearchRecordCount As Integer

        LastCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents() 'Cursor変更時にはこれを入れないとトラブルのもと

        Try
            PlaySound("Click4.wav")

            If pb_sSQLstringWhere <> "" Then pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "

            Select Case iCase
                Case 1
                    ' The two ranges split ShikenID by its hundreds digit. For example, 152 falls
                    ' in case 1 (100–199), and because its last digit is 2 it also satisfies case
                    ' 2 of SearchJKKamoku.
                    pb_sSQLstringWhere = pb_sSQLstringWhere & "ShikenID>=100 AND ShikenID<=199"
                Case 2
                    pb_sSQLstringWhere = pb_sSQLstringWhere & "ShikenID>=200 AND ShikenID<=299"
            End Select

            Call CreateSQLstring()

            iSearchRecordCount = GetRecords(grdResult)
            Application.DoEvents()
            ShowRecords()

            If iSearchRecordCount > 0 Then
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            Else
                Cursor.Current = LastCursor
                MsgBox("該当するデータが１件もありません", MsgBoxStyle.Exclamation, "エラー")
            End If
            SetColorSearchTree(pb_iSearchTreeIndex)

        Catch
        End Try

        Cursor.Current = LastCursor

        SearchJKShiken = iSearchRecordCount
    End Function

    ''' <summary>
    ''' Condition button for records that have a memo, which calls SearchJKMemo(True).
    ''' </summary>
    Private Sub btnJKMemo1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKMemo1.Click
        Dim sSearchWord As String

        sSearchWord = "メモあり"

        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

        If IsExistSearchTree(STR_TREEPAUSE & sSearchWord) Then
            Exit Sub
        End If

        If SearchJKMemo(True) > 0 Then
            AddSearchTree(STR_TREEPAUSE & sSearchWord)
        Else
            RollbackSQLHistory()
        End If
    End Sub

    ''' <summary>
    ''' Condition button for records with no memo, which calls SearchJKMemo(False).
    ''' </summary>
    Private Sub btnJKMemo2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJKMemo2.Click
        Dim sSearchWord As String

        sSearchWord = "メモなし"

        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

        If IsExistSearchTree(STR_TREEPAUSE & sSearchWord) Then
            Exit Sub
        End If

        If SearchJKMemo(False) > 0 Then
            AddSearchTree(STR_TREEPAUSE & sSearchWord)
        Else
            RollbackSQLHistory()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the other search helpers, but the condition is chosen by a Boolean instead of a
    ''' case number.
    ''' </summary>
    Private Function SearchJKMemo(ByVal bMemo As Boolean) As Integer
        Dim LastCursor As Windows.Forms.Cursor
        Dim iSearchRecordCount As Integer

        LastCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents() 'Cursor変更時にはこれを入れないとトラブルのもと

        Try
            PlaySound("Click4.wav")

            If pb_sSQLstringWhere <> "" Then pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "

            If bMemo Then
                ' A memo made only of spaces trims to an empty string, so it counts as no memo.
                pb_sSQLstringWhere = pb_sSQLstringWhere & "TRIM(MainMemo)<>''"
            Else
                ' A comparison with NULL is never true, so null memos need the separate
                ' one-argument ISNULL test to be counted as empty.
                pb_sSQLstringWhere = pb_sSQLstringWhere & "(TRIM(MainMemo)='' OR ISNULL(MainMemo))"
            End If

            Call CreateSQLstring()

            iSearchRecordCount = GetRecords(grdResult)
            Application.DoEvents()
            ShowRecords()

            If iSearchRecordCount > 0 Then
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            Else
                Cursor.Current = LastCursor
                MsgBox("該当するデータが１件もありません", MsgBoxStyle.Exclamation, "エラー")
            End If
            SetColorSearchTree(pb_iSearchTreeIndex)

        Catch
        End Try

        Cursor.Current = LastCursor

        SearchJKMemo = iSearchRecordCount
    End Function

    ''' <summary>
    ''' When exactly one major category is selected, both lower lists are enabled and the middle
    ''' list is reloaded. Any other selection count clears and disables both lower lists. The
    ''' selected name is turned into its DaiBunruiCode, and the Lebel=2 names with that code are
    ''' loaded in BunruiCode order.
    ''' </summary>
    Private Sub lboxJKDaibunrui_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lboxJKDaibunrui.SelectedIndexChanged
        Dim sSql, sSqlCode As String
        Dim iCode As Integer
        Dim iCount As Integer

        iCount = lboxJKDaibunrui.SelectedIndices.Count

        If iCount = 1 Then
            lboxJKCyubunrui.Enabled = True
            lboxJKSyoubunrui.Enabled = True
        Else
            lboxJKCyubunrui.Items.Clear()
            lboxJKCyubunrui.Enabled = False
            lboxJKSyoubunrui.Items.Clear()
            lboxJKSyoubunrui.Enabled = False
            Exit Sub
        End If

        sSqlCode = "SELECT DaiBunruiCode "
        sSqlCode = sSqlCode & "FROM BunruiIndex "
        sSqlCode = sSqlCode & "WHERE BunruiName2 = " & "'" & Replace(lboxJKDaibunrui.SelectedItem & "", "'", "''") & "'"
        ' Rows(0) takes the first matching row, so the selected name must exist in BunruiIndex. If
        ' several rows share the name, only the first code is used.
        iCode = GetDataTable(sSqlCode).Rows(0)(0)

        sSql = "SELECT BunruiName2 "
        sSql = sSql & "FROM BunruiIndex "
        sSql = sSql & "WHERE Lebel=2 "
        sSql = sSql & "AND DaiBunruiCode = " & iCode
        sSql = sSql & " ORDER BY BunruiCode"

        SetCmbWord(sSql, lboxJKCyubunrui)

    End Sub

    ''' <summary>
    ''' The same cascade one level down. A single selected middle category enables the lower list
    ''' and loads the Lebel=1 names whose ChuBunruiCode matches. Any other selection count clears
    ''' and disables the lower list.
    ''' </summary>
    Private Sub lboxJKCyubunrui_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lboxJKCyubunrui.SelectedIndexChanged
        Dim sSql, sSqlCode As String
        Dim iCode As Integer
        Dim iCount As Integer

        iCount = lboxJKCyubunrui.SelectedIndices.Count

        If iCount = 1 Then
            lboxJKSyoubunrui.Enabled = True
        Else
            lboxJKSyoubunrui.Items.Clear()
            lboxJKSyoubunrui.Enabled = False
            Exit Sub
        End If

        sSqlCode = "SELECT ChuBunruiCode "
        sSqlCode = sSqlCode & "FROM BunruiIndex "
        sSqlCode = sSqlCode & "WHERE BunruiName2 = " & "'" & Replace(lboxJKCyubunrui.SelectedItem & "", "'", "''") & "'"
        iCode = GetDataTable(sSqlCode).Rows(0)(0)

        sSql = "SELECT BunruiName2 "
        sSql = sSql & "FROM BunruiIndex "
        sSql = sSql & "WHERE Lebel=1 "
        sSql = sSql & "AND ChuBunruiCode = " & iCode
        sSql = sSql & " ORDER BY BunruiCode"

        SetCmbWord(sSql, lboxJKSyoubunrui)

    End Sub

    ''' <summary>
    ''' Clicking the label toggles its checkbox, so the label acts as part of the checkbox's click
    ''' area.
    ''' </summary>
    Private Sub lblJKMondaiNaiyouNot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblJKMondaiNaiyouNot.Click
        chkJKMondaiNaiyouNot.Checked = Not chkJKMondaiNaiyouNot.Checked
    End Sub

    ''' <summary>
    ''' Replaces the items of any list control with the first column of the query result. The
    ''' control is typed as Object, so Items and Text are late-bound and the same helper serves both
    ''' the combo box and the list boxes.
    ''' </summary>
    Private Sub SetCmbWord(ByVal sSql As String, ByVal cmbName As Object)
        Dim oDBConn As New System.Data.OleDb.OleDbConnection
        Dim oDS As New DataSet("DS_RESULT")
        Dim oDA As OleDbDataAdapter
        Dim oDT As System.Data.DataTable
        Dim oDR As System.Data.DataRow
        Dim iIndex As Integer
        Dim iTblCnt As Integer

        Try
            oDBConn.ConnectionString = CreateDBConnStr()
            oDA = New OleDbDataAdapter(sSql, oDBConn)
            oDA.Fill(oDS, "t_CmbWord")
            oDT = oDS.Tables("t_CmbWord")
            iTblCnt = oDT.Rows.Count

            Try
                ' The Text reset sits in its own Try, so a failure there does not stop the list
                ' from being cleared and refilled.
                cmbName.text = ""
            Catch ex As Exception

            End Try

            cmbName.Items.Clear()

            If iTblCnt > 0 Then
                For iIndex = 0 To iTblCnt - 1
                    oDR = oDT.Rows(iIndex)
                    ' Only column 0 of each row is added, so the query passed in must put the
                    ' display value first.
                    cmbName.Items.Add(oDR(0))
                Next
            End If

            oDBConn.Close()

        Catch oExcept As Exception
            MessageBox.Show("(SetCmbWord)エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try

    End Sub

End Class
