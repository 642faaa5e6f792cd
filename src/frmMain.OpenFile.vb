Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " OpenFile Module "

    ''' <summary>
    ''' Each wrapper below passes a kind and an extension to OpenFileData. With bOpen False it only
    ''' reports whether the file exists, which is how the preview code sets its buttons.
    ''' </summary>
    Private Function OpenFilePDF(ByRef grdData As System.Windows.Forms.DataGrid, Optional ByVal bOpen As Boolean = True) As Boolean
        Return OpenFileData(grdData, bOpen, "PDF", ".pdf")
    End Function

    Private Function OpenFileTXT(ByRef grdData As System.Windows.Forms.DataGrid, Optional ByVal bOpen As Boolean = True) As Boolean
        Return OpenFileData(grdData, bOpen, "TEXT", ".txt")
    End Function

    Private Function OpenFileInfo(ByRef grdData As System.Windows.Forms.DataGrid, Optional ByVal bOpen As Boolean = True) As Boolean
        ' INFO files use the same ".txt" extension as TEXT files and differ only in the kind
        ' passed.
        Return OpenFileData(grdData, bOpen, "INFO", ".txt")
    End Function

    Private Function OpenFileSound(ByRef grdData As System.Windows.Forms.DataGrid, Optional ByVal bOpen As Boolean = True) As Boolean
        Return OpenFileData(grdData, bOpen, "SOUND", ".wav")
    End Function

    ''' <summary>
    ''' 問題のファイル (データフォルダ\種類\科目またはN\INDEX\ファイルNO.拡張子) を開く。
    ''' bOpen が False なら有無だけを返す
    ''' </summary>
    Private Function OpenFileData(ByRef grdData As System.Windows.Forms.DataGrid, ByVal bOpen As Boolean, ByVal sKind As String, ByVal sExt As String) As Boolean
        Dim sFileName As String         '対象ファイルパス
        Dim sTargetColFileName As String
        Dim bRet As Boolean = True
        Dim nRow As Integer
        ' Keeps the caller's cursor so that every exit path, including the Catch, can restore it.
        Dim oCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            ' Column 12 of the current row holds the code that names the file.
            nRow = grdData.CurrentCell.RowNumber

            'コード(G1仕様)取得
            sTargetColFileName = GetStringFromDataGrid(grdData, nRow, 12)

            sFileName = GetDataFileName(sKind, sTargetColFileName, sExt)

            'ファイルチェック
            If Not System.IO.File.Exists(sFileName) Then
                bRet = False
                If bOpen Then
                    ' Restores the cursor before the dialog so the wait cursor is not shown while
                    ' the message waits.
                    System.Windows.Forms.Cursor.Current = oCursor
                    MsgBox( _
                    "指定されたファイルは存在しません" & vbCrLf _
                    & "ファイル名：" & sFileName, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "エラー")
                End If
            ElseIf bOpen Then
                ' SOUND files are handed to "aplay" and every other kind to "xdg-open".
                OpenFile(sFileName, IIf(sKind = "SOUND", "aplay", "xdg-open"))
            End If

        Catch ex As System.Exception
            'エラー処理
            bRet = False
            System.Windows.Forms.Cursor.Current = oCursor
            ' Any failure, such as a grid with no current row, returns False after this message.
            System.Windows.Forms.MessageBox.Show("frmMain:OpenFileData：" & Err.Number & vbCrLf & Err.Description, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

        ' Runs after both the normal path and the Catch.
        System.Windows.Forms.Cursor.Current = oCursor
        Return bRet
    End Function

    Private Function OpenFileAns(ByRef grdData As System.Windows.Forms.DataGrid, Optional ByVal bOpen As Boolean = True) As Boolean
        ' Passes bSingle False, so the numbered set of files is collected.
        Return OpenFileWpPart(grdData, bOpen, False)
    End Function

    Private Function OpenFileExp(ByRef grdData As System.Windows.Forms.DataGrid, Optional ByVal bOpen As Boolean = True) As Boolean
        ' Passes bSingle True, so only the file named by the row's code is used.
        Return OpenFileWpPart(grdData, bOpen, True)
    End Function

    ''' <summary>
    ''' ワープロで雛形から新しい文書を作り、大問の各ファイルの解答 (【解答】から【解説】の前まで)、
    ''' または単問ファイルの解答・解説 (【解答】から最後まで) を貼り付ける
    ''' </summary>
    Private Function OpenFileWpPart(ByRef grdData As System.Windows.Forms.DataGrid, ByVal bOpen As Boolean, ByVal bSingle As Boolean) As Boolean

        '--- 定数定義 ---
        Const pc_sTempFileName As String = "B5縦-無地"

        Dim sFileName As String         '対象ファイルパス
        Dim sTempFileName As String     '雛形ファイル名
        Dim sTargetColFileName As String
        Dim sFiles As New List(Of String)
        Dim nLngCnt As Integer
        ' Compares without case. Any value other than "word" selects the ICHITARO folder and the
        ' ".jtd" extension.
        Dim bWord As Boolean = pb_typSubject.sWpApp.ToLower = "Word".ToLower
        Dim bRet As Boolean = True
        Dim nRow As Integer
        Dim oCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            nRow = grdData.CurrentCell.RowNumber
            sTargetColFileName = GetStringFromDataGrid(grdData, nRow, 12)

            '単問はそのファイル、大問は 1～F の続き番号のファイル
            If bSingle Then
                sFileName = GetDataFileName(IIf(bWord, "WORD", "ICHITARO"), sTargetColFileName, IIf(bWord, ".doc", ".jtd"))
                If System.IO.File.Exists(sFileName) Then sFiles.Add(sFileName)
            Else
                ' Keeps the first 6 characters of the code and appends "?", which the loop
                ' replaces. A code shorter than 6 characters throws and ends in the outer Catch.
                sFileName = GetDataFileName(IIf(bWord, "WORD", "ICHITARO"), sTargetColFileName.Substring(0, 6) & "?", IIf(bWord, ".doc", ".jtd"))
                ' Tries the digits "1" to "F" only, and never "0". Example: with suffixes 1, 2 and
                ' 4 on disk, the loop stops at the missing 3 and collects only 1 and 2.
                For nLngCnt = 1 To "0123456789ABCDEF".Length - 1
                    If Not System.IO.File.Exists(sFileName.Replace("?", ("0123456789ABCDEF").Substring(nLngCnt, 1))) Then Exit For
                    sFiles.Add(sFileName.Replace("?", ("0123456789ABCDEF").Substring(nLngCnt, 1)))
                Next
            End If

            ' In the multi-file case, the message shows the path still holding the "?"
            ' placeholder.
            If sFiles.Count = 0 Then
                bRet = False
                If bOpen Then
                    System.Windows.Forms.Cursor.Current = oCursor
                    MsgBox( _
                        "指定されたファイルは存在しません" & vbCrLf _
                        & "ファイル名：" & sFileName, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "エラー")
                End If
                ' Jumps past both Catch blocks to the shared cursor restore, returning False.
                GoTo EndProc
            End If

            ' With bOpen False, the result is True as soon as a file is found, and the template is
            ' not checked.
            If bOpen Then
                ' The template lives under sTempDir in a WORD or ICHITARO subfolder, with ".dot"
                ' or ".jtt" to match.
                sTempFileName = pb_typSubject.sTempDir & IIf(bWord, "\WORD\" & pc_sTempFileName & ".dot", "\ICHITARO\" & pc_sTempFileName & ".jtt")
                If Not System.IO.File.Exists(sTempFileName) Then
                    bRet = False
                    System.Windows.Forms.Cursor.Current = oCursor
                    MsgBox( _
                        "指定されたファイルは存在しません" & vbCrLf _
                        & "ファイル名：" & sTempFileName, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "エラー")
                    GoTo EndProc
                End If

                ' Any exception from MakeWpDocument is caught here and reported as the word
                ' processor not being installed, so the outer generic message is not shown for it.
                Try
                    '「【解答】」から「【解説】」の前 (単問は最後) まで
                    MakeWpDocument(bWord, sTempFileName, sTargetColFileName & vbCrLf & GetStringFromDataGrid(grdData, nRow, 1) & vbCrLf & vbCrLf, sFiles, "【解答】", IIf(bSingle, "", "【解説】"))
                Catch ex As System.Exception
                    'J-Word/J-Taro起動に失敗
                    bRet = False
                    System.Windows.Forms.Cursor.Current = oCursor
                    MsgBox("指定されたワープロソフトがインストールされていません", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "エラー")
                End Try
            End If

        Catch ex As System.Exception
            bRet = False
            System.Windows.Forms.Cursor.Current = oCursor
            System.Windows.Forms.MessageBox.Show("frmMain:OpenFileWpPart：" & Err.Number & vbCrLf & Err.Description, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

' Shared exit for the GoTo jumps and the normal path, so the cursor is restored exactly once
' before the return.
EndProc:
        System.Windows.Forms.Cursor.Current = oCursor
        Return bRet
    End Function

#End Region

End Class
