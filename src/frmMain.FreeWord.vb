Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "フリーワード検索"

    'キーワード履歴をリストの順序 (使用日時順/五十音順) でコンボに入れる
    Private Sub SetKeyWord()
        If rdo50OnJun.Checked Then
            SetCmbWord("SELECT KeyWord FROM KeyIndex ORDER BY KeyWord", cboFreeWord)
        Else
            SetCmbWord("SELECT KeyWord FROM KeyIndex ORDER BY KeyDate DESC", cboFreeWord)
        End If
    End Sub

    ''' <summary>
    ''' The combo is refilled from the keyword history, so the typed text is saved first and put
    ''' back afterwards; switching the order must not lose what the user entered.
    ''' </summary>
    Private Sub rdoHidukeJun_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoHidukeJun.CheckedChanged, rdo50OnJun.CheckedChanged
        Dim sWord As String = cboFreeWord.Text
        Call SetKeyWord()
        cboFreeWord.Text = sWord
    End Sub

    Private Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGo.Click
        Dim LastCursor As Windows.Forms.Cursor
        Dim iSearchRecordCount As Integer
        Dim sWord, sLike, sSearchWord, sErrMsg As String

        ' Focus leaves the input controls and DoEvents lets pending events finish before the combo
        ' text is read.
        ActiveControl = txtDummy 'コントロールからフォーカスをはずす
        Application.DoEvents()

        sWord = Trim(cboFreeWord.Text)
        ' Blank or space-only input returns here, before the cursor changes or any history is
        ' written.
        If sWord = "" Then Exit Sub

        If rdoMemo.Checked Then
            ' The label joins ">" with the field prefix; "abc" under メモ gives ">メモ・備考 [abc]", also
            ' used as the search-tree column header.
            sSearchWord = STR_TREEPAUSE & STR_TREEFREEMEMO & sWord & STR_TREEFREEEND
        ElseIf rdoBunrui.Checked Then
            sSearchWord = STR_TREEPAUSE & STR_TREEFREEBUNRUI & sWord & STR_TREEFREEEND
        Else
            sSearchWord = STR_TREEPAUSE & STR_TREEFREEMONDAI & sWord & STR_TREEFREEEND
        End If

        ' A search already shown as a visible column is not run again.
        If IsExistSearchTree(sSearchWord) Then
            Exit Sub
        End If

        LastCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        Try
            PlaySound("Click4.wav")

            'キーワード履歴に記録し、新しい 20 件を残す
            Call InsertKeyWord()
            Call DeleteKeyWord(sErrMsg)
            Call SetKeyWord()
            cboFreeWord.Text = sWord

            ' "abc" becomes "%abc%", matching anywhere; the pattern is passed once per LIKE
            ' placeholder.
            sLike = "%" & sWord & "%"
            If rdoMemo.Checked Then
                AddJoken("(MainMemo LIKE ? OR ExtraMemo LIKE ?)", sLike, sLike)
            ElseIf rdoBunrui.Checked Then
                ' Matches a record when any of its five code columns holds a code whose name fits.
                AddJoken("EXISTS (SELECT * FROM BunruiIndex WHERE BunruiName LIKE ? AND BunruiCode IN (BunruiCode1,BunruiCode2,BunruiCode3,BunruiCode4,BunruiCode5))", sLike)
            Else
                AddJoken("(Mondai LIKE ? OR ExamText LIKE ?)", sLike, sLike)
            End If

            Call CreateSQLstring()

            iSearchRecordCount = GetRecords(grdResult)
            Application.DoEvents()
            ShowRecords()

            ' Only a search with hits moves to a new tree level; zero hits roll back the condition
            ' and keep the index.
            If iSearchRecordCount > 0 Then
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
                AddSearchTree(sSearchWord)
            Else
                ' The cursor is restored before the dialog so the wait cursor is not shown during
                ' it.
                Cursor.Current = LastCursor
                MsgBox("該当するデータが１件もありません", MsgBoxStyle.Exclamation, "エラー")
                RollbackSQLHistory()
            End If
            SetColorSearchTree(pb_iSearchTreeIndex)

        Catch ex As Exception
            MessageBox.Show("frmMain:btnGo_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Cursor.Current = LastCursor
    End Sub

#End Region

End Class
