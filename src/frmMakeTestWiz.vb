Option Strict Off
Option Explicit On

''' <summary>
''' テスト作成: pb_sMakeTestData (チェックしたトレイの問題、トレイの順) の問題部分を
''' 雛形からの新しいワープロ文書に並べ、テスト履歴に記録する
''' </summary>
Public Class frmMakeTestWiz
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The trimmed text becomes the set name of every history row this dialog adds, and it may be
    ''' left empty.
    ''' </summary>
    Friend WithEvents txtSetName As New TextBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Public Sub New()
        Dim lblSetName As New Label With {.Text = "セット名（空欄ならテストID）", .Location = New Point(12, 14), .AutoSize = True}
        txtSetName.SetBounds(12, 36, 300, 20)
        btnOK.Text = "作成"
        btnOK.SetBounds(156, 70, 75, 24)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(237, 70, 75, 24)
        ' Only Cancel carries a DialogResult. OK has none, so the dialog stays open after a
        ' failure and closes only when btnOK_Click sets DialogResult at the end of its Try.
        btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {lblSetName, txtSetName, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(324, 106)
        Me.Text = "テスト作成"
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Const pc_sTempFileName As String = "B5縦-無地"
        ' The comparison ignores case, so "word" or "WORD" also selects Word. Any other value
        ' takes the Ichitaro branches, with .jtd files and a .jtt template.
        Dim bWord As Boolean = pb_typSubject.sWpApp.ToLower = "Word".ToLower
        Dim sFiles() As String
        Dim sTempFileName As String
        Dim iRow As Integer
        Dim stHis As HistoryIndex
        Dim sMsg As String
        Dim oCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        PlaySound("Click4.wav")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            '問題ごとの単問ファイル
            ReDim sFiles(UBound(pb_sMakeTestData, 1))
            ' Column 11 of each tray row is the DaimonNo, used as the file number. For example,
            ' with Word a DaimonNo of 1234A001 gives DataDir\WORD\(subject
            ' code)\1234\1234A001.doc.
            For iRow = 0 To UBound(pb_sMakeTestData, 1)
                sFiles(iRow) = GetDataFileName(IIf(bWord, "WORD", "ICHITARO"), pb_sMakeTestData(iRow, 11), IIf(bWord, ".doc", ".jtd"))
            Next
            sTempFileName = pb_typSubject.sTempDir & IIf(bWord, "\WORD\" & pc_sTempFileName & ".dot", "\ICHITARO\" & pc_sTempFileName & ".jtt")
            ' Every question file and the template are checked before the word processor starts.
            ' Exit Sub inside the Try skips the cursor reset at the end of the method, so the
            ' cursor is restored before each early exit.
            For Each sFile As String In sFiles.Concat(New String() {sTempFileName})
                If Not System.IO.File.Exists(sFile) Then
                    System.Windows.Forms.Cursor.Current = oCursor
                    MsgBox("指定されたファイルは存在しません" & vbCrLf & "ファイル名：" & sFile, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "エラー")
                    Exit Sub
                End If
            Next

            'テスト文書の作成
            '「【問題】」から「【解答】」の前まで
            MakeWpDocument(bWord, sTempFileName, "", sFiles, "【問題】", "【解答】")

            'テスト履歴に記録 (今日の日付、新しいテストID)
            stHis.dateDate = Today
            ' MAX(TestID) on an empty log is NULL, which & "" turns into "" and Val turns into 0,
            ' so the first test gets ID 1. Otherwise a maximum of 7 gives 8. Every row of this
            ' test shares the one ID.
            stHis.iTestID = CInt(Val(GetDataTable("SELECT MAX(TestID) FROM TestLogIndex").Rows(0)(0) & "")) + 1
            stHis.sSetName = Trim(txtSetName.Text)
            ' There is one INSERT per tray row, in tray order. On the first failure the loop
            ' stops, rows already inserted stay in the log, and the document already built stays
            ' open.
            For iRow = 0 To UBound(pb_sMakeTestData, 1)
                stHis.sNyushiInfo = pb_sMakeTestData(iRow, 0)
                stHis.sMondai = pb_sMakeTestData(iRow, 1)
                stHis.sTestMemo = pb_sMakeTestData(iRow, 2)
                stHis.sMondaiThema = pb_sMakeTestData(iRow, 3)
                ' Columns 4 to 8 are the five classification names, in order.
                stHis.sBunrui = New String() {pb_sMakeTestData(iRow, 4), pb_sMakeTestData(iRow, 5), pb_sMakeTestData(iRow, 6), pb_sMakeTestData(iRow, 7), pb_sMakeTestData(iRow, 8)}
                stHis.sFileID = pb_sMakeTestData(iRow, 9)
                stHis.sMondaiID = pb_sMakeTestData(iRow, 10)
                stHis.sDaimonNo = pb_sMakeTestData(iRow, 11)
                stHis.sNendoCode = pb_sMakeTestData(iRow, 12)
                stHis.sFindItems = pb_sMakeTestData(iRow, 13)
                sMsg = AddTestLogIndex(stHis)
                If sMsg <> "" Then
                    System.Windows.Forms.Cursor.Current = oCursor
                    MsgBox("履歴の登録に失敗しました" & vbCrLf & sMsg, MsgBoxStyle.Exclamation, "エラー")
                    Exit Sub
                End If
            Next

            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = oCursor
            ' Err.Number and Err.Description are set from the caught exception, and the dialog
            ' stays open.
            MessageBox.Show("frmMakeTestWiz:btnOK_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        System.Windows.Forms.Cursor.Current = oCursor
    End Sub

End Class
