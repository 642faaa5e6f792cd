' Opens word-processor files for the record in the grid's current row, using COM automation with
' either Word or the application reached as "JXW.Application". The choice depends on
' pb_typSubject.sWpApp. Both functions take the code from column 12 of that row and build a path
' under pb_typSubject.sDataDir. OpenFileDOCAll looks for numbered variants of the file and
' assembles a new document from a template: a header line, then the span between the 【問題】 and 【解答】
' bookmarks from each variant in turn. OpenFileDOC opens one file as it is. Each function shows a
' wait cursor and puts the saved one back at EndProc on every exit, returning False on any
' failure; with bOpen False it only checks that the file exists.
Option Strict Off
Option Explicit On

Imports SearchTreeLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " OpenFile Module "

    '    「ユニハG1」で登録したデータをワープロソフトにて編集を行なうための処理です
    '    編集を行なうためには、編集を行なう問題と解答を予め登録しておいてください


    ''' <summary>
    ''' ワープロソフトを起動し、画面から選択して
    ''' 押されたコマンドボタンに該当するDOCファイルを開く(指定DOC)
    ''' </summary>
    ''' <param name="grdData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function OpenFileDOCAll(ByRef grdData As System.Windows.Forms.DataGrid, _
            Optional ByVal bOpen As Boolean = True) As Boolean

        '--- 定数定義 ---
        Const pc_sTempFileName As String = "B5縦-無地"

        '--- 変数定義 ---
        Dim sFolderName As String       '対象フォルダパス
        Dim sFileName As String         '対象ファイルパス
        Dim sTempFileName As String     '雛形ファイル名
        Dim sAddText As String          '挿入文字
        Dim sTargetColFileName As String

        Dim nLngAnsEnd As Integer
        Dim nLngQueStart As Integer
        Dim nLngCnt As Integer
        Dim vstrWordTemp As String
        Dim objWord As Object
        Dim sIndex As String
        Dim bRet As Boolean = True

        Dim nRow As Integer
        ' The cursor is saved so that each exit path, and each message box, can restore it instead
        ' of leaving the wait cursor showing.
        Dim oCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try

            ' If the column-12 text is shorter than 6 characters, the Substring below throws, and
            ' the outer Catch reports it and returns False.
            nRow = grdData.CurrentCell.RowNumber

            'コード(G1仕様)取得
            sTargetColFileName = GetStringFromDataGrid(grdData, nRow, 12).Substring(0, 6)

            'INDEX
            sIndex = sTargetColFileName.Substring(0, 4)

            ' The comparison ignores case, so any value other than "word", including an empty one,
            ' takes the ICHITARO branch.
            If pb_typSubject.sWpApp.ToLower = "Word".ToLower Then

                ' A fifth code character of "N" selects the shared N folder instead of the subject
                ' sub-folder; for code "1234N5" the pattern is sDataDir\WORD\N\1234\1234N5?.doc.
                If sTargetColFileName.Substring(4, 1) <> "N" Then
                    'フォルダパス
                    sFolderName = pb_typSubject.sDataDir & "\WORD\" & pb_typSubject.sSubjectCodeSub
                Else
                    sFolderName = pb_typSubject.sDataDir & "\WORD\N"
                End If

                'ファイルパス
                sFileName = sFolderName & "\" & sIndex & "\" & sTargetColFileName & "?.doc"

            Else

                ' Same N rule as the Word branch, but with the .jtd extension.
                If sTargetColFileName.Substring(4, 1) <> "N" Then
                    'フォルダパス
                    sFolderName = pb_typSubject.sDataDir & "\ICHITARO\" & pb_typSubject.sSubjectCodeSub
                Else
                    sFolderName = pb_typSubject.sDataDir & "\ICHITARO\N"
                End If

                'ファイルパス
                sFileName = sFolderName & "\" & sIndex & "\" & sTargetColFileName & "?.jtd"

            End If


            'ファイルチェック
            For nLngCnt = 1 To "0123456789ABCDEF".Length - 1
                ' The loop index starts at 1, so "?" is replaced with 1 through F and never with
                ' 0; for example it tries 1234AB1.doc, then 1234AB2.doc, and stops at the first
                ' one that exists.
                vstrWordTemp = sFileName.Replace("?", ("0123456789ABCDEF").Substring(nLngCnt, 1))
                If System.IO.File.Exists(vstrWordTemp) Then
                    Exit For
                End If
            Next

            ' When no variant is found, the For loop ends with nLngCnt at 16, so this test means
            ' none of variants 1–F exist.
            If nLngCnt >= "0123456789ABCDEF".Length Then
                bRet = False
                ' In check-only mode, Exit Try leads straight to EndProc, so the caller gets False
                ' with no message.
                If Not bOpen Then
                    Exit Try
                End If

                ' The cursor is restored before MsgBox so the user is not shown a wait cursor
                ' while the dialog is open.
                System.Windows.Forms.Cursor.Current = oCursor

                MsgBox( _
                    "指定されたファイルは存在しません" & vbCrLf _
                    & "ファイル名：" & sFileName, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "エラー")
                GoTo EndProc
            End If

            If bOpen Then

                If pb_typSubject.sWpApp.ToLower = "Word".ToLower Then
                    ' The new document is based on the fixed "B5縦-無地" template; if it is missing,
                    ' the function returns False before any application is started.
                    sTempFileName = pb_typSubject.sTempDir & "\WORD\" & pc_sTempFileName & ".dot"
                Else
                    sTempFileName = pb_typSubject.sTempDir & "\ICHITARO\" & pc_sTempFileName & ".jtt"
                End If

                If Not System.IO.File.Exists(sTempFileName) Then
                    'ファイルがない場合はエラー終了
                    bRet = False

                    System.Windows.Forms.Cursor.Current = oCursor

                    MsgBox( _
                        "指定されたファイルは存在しません" & vbCrLf _
                        & "ファイル名：" & sTempFileName, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "エラー")
                    GoTo EndProc

                End If

                ''文字指示
                sAddText = sTargetColFileName & "0" & vbCrLf

                ' Header text: the 6-character code plus "0", a line break, the column-1 text,
                ' then a blank line; for code "1234AB" it starts "1234AB0".
                sAddText = sAddText & GetStringFromDataGrid(grdData, nRow, 1)
                sAddText = sAddText & vbCrLf & vbCrLf

                'ワープロソフトの起動
                'WQNWINDOW Arg2に文字指示を渡した場合、末尾に"0"を付加する
                Try
                    If pb_typSubject.sWpApp.ToLower = "Word".ToLower Then
                        'J-Wordの場合
                        objWord = CreateObject("Word.Application")

                        With objWord
                            ' A new document is built on the template and takes the header text;
                            ' the variants are then appended to it.
                            .Documents.Add(sTempFileName)

                            '文字指示挿入
                            .Selection.InsertAfter(sAddText)

                            '必要な値を取得
                            For nLngCnt = 1 To "0123456789ABCDEF".Length - 1
                                ' Variants are appended in order from 1 and the loop stops at the
                                ' first missing number; if variant 1 is absent, nothing is
                                ' appended even when the check above found a later variant.
                                vstrWordTemp = sFileName.Replace("?", ("0123456789ABCDEF").Substring(nLngCnt, 1))
                                If Not System.IO.File.Exists(vstrWordTemp) Then
                                    Exit For
                                End If

                                '対象ファイルを開く
                                .Documents.Open(vstrWordTemp)

                                '「【問題】」を検索
                                .Selection.GoTo(-1, , , "【問題】")
                                ' GoTo with -1 (wdGoToBookmark) jumps to the bookmark named 【問題】,
                                ' and Start gives its character position.
                                nLngQueStart = CInt(.Selection.Start)

                                '「【解答】」を検索
                                .Selection.GoTo(-1, , , "【解答】")
                                nLngAnsEnd = CInt(.Selection.Start)

                                ' The range ends where 【解答】 starts, so the answer bookmark and the
                                ' text after it are not copied. The copy goes through the system
                                ' clipboard and replaces its contents.
                                .Selection.SetRange(nLngQueStart, nLngAnsEnd)
                                .Selection.Copy()
                                ' Closing the variant's window leaves the template-based document
                                ' as the target of the following Selection calls.
                                .ActiveWindow.Close()

                                'DOCファイルへ移動
                                .Selection.EndKey(6)
                                ' EndKey(6) moves to the end of the document and Collapse(0)
                                ' collapses to the end, so each paste is added after all earlier
                                ' content.
                                .Selection.Collapse(0)
                                .Selection.InsertAfter(vbCrLf)
                                .Selection.Paste()
                                ' The pasted span is framed by line breaks; the cursor is then
                                ' moved back to the top, and the next iteration moves it to the
                                ' end again.
                                .Selection.InsertAfter(vbCrLf)

                                Rem 縮小レイアウト改行を入れるため貼り付け処理を変更
                                .Selection.GoTo(3)

                                '作成した位置の先頭行へ移動
                                .Selection.HomeKey(6)
                            Next

                        End With

                    Else
                        'J-Taroの場合
                        objWord = CreateObject("JXW.Application")

                        With objWord
                            '雛形ファイルを開く
                            .Documents.Open(sTempFileName)
                            ' The template document stays hidden while it is assembled; it is
                            ' shown only after the loop succeeds.
                            .Visible = False

                            '文字指示挿入
                            .TaroLibrary.Insert(sAddText, 0)
                            .TaroLibrary.Delete()

                            '必要な値を取得
                            For nLngCnt = 1 To "0123456789ABCDEF".Length - 1
                                ' Same sequential rule as the Word branch: stop at the first
                                ' missing variant number.
                                vstrWordTemp = sFileName.Replace("?", ("0123456789ABCDEF").Substring(nLngCnt, 1))
                                If Not System.IO.File.Exists(vstrWordTemp) Then
                                    Exit For
                                End If

                                '対象ファイルを開く
                                .Documents.Open(vstrWordTemp, , , , , , , 3)

                                '「【問題】」から「【解答】」の前行までを範囲指定
                                .TaroLibrary.JumpBookmark("【問題】")
                                .TaroLibrary.RangeMode = 2
                                .TaroLibrary.RangeStart()
                                .TaroLibrary.JumpBookmark("【解答】")
                                .TaroLibrary.CursorUp()
                                .TaroLibrary.StartOfLine(1)
                                .TaroLibrary.RangeEnd()
                                .TaroLibrary.Clip()
                                ' After the variant is closed, JumpEnd and Paste add the clipped
                                ' span to the end of the template-based document.
                                .TaroLibrary.Quit()

                                '代入した文字指示の後ろに貼付
                                .TaroLibrary.JumpEnd()
                                .TaroLibrary.Paste()

                                '改行
                                .TaroLibrary.InsertReturn()
                            Next

                            ' The cursor returns to the top so the user sees the header first.
                            .TaroLibrary.JumpStart()
                        End With
                    End If

                    ' Visible and Activate are reached only when every step succeeded; releasing
                    ' the reference leaves the application running for the user to edit.
                    objWord.Visible = True
                    objWord.Activate
                    objWord = Nothing

                Catch ex As System.Exception
                    'J-Word/J-Taro起動に失敗
                    bRet = False
                    '途中まで作った文書は隠したままにせず見せる
                    If Not objWord Is Nothing Then objWord.Visible = True

                    ' Any exception in the automation block comes here, not only a failed
                    ' CreateObject, for example a missing bookmark or file error.
                    System.Windows.Forms.Cursor.Current = oCursor

                    MsgBox("指定されたワープロソフトがインストールされていません", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "エラー")
                    GoTo EndProc

                End Try

            End If

        Catch ex As System.Exception
            'エラー処理
            bRet = False

            System.Windows.Forms.Cursor.Current = oCursor

            ' Err.Number and Err.Description reflect the exception caught here.
            System.Windows.Forms.MessageBox.Show("frmMain:OpenFileDOCAll：" & Err.Number & vbCrLf & Err.Description, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            GoTo EndProc

        End Try

' Every path, including Exit Try and each GoTo, ends here, so the cursor is always restored and
' bRet is returned.
EndProc:

        System.Windows.Forms.Cursor.Current = oCursor

        Return bRet

    End Function

    ''' <summary>
    ''' ワープロソフトを起動し、画面から選択して
    ''' 押されたコマンドボタンに該当するDOCファイルを開く
    ''' </summary>
    ''' <param name="grdData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function OpenFileDOC(ByRef grdData As System.Windows.Forms.DataGrid, _
            Optional ByVal bOpen As Boolean = True) As Boolean

        '--- 変数定義 ---
        Dim sFolderName As String       '対象フォルダパス
        Dim sFileName As String         '対象ファイルパス
        Dim sTargetColFileName As String
        Dim sCode As String             'コード

        Dim sIndex As String

        Dim bRet As Boolean = True

        Dim nRow As Integer

        Dim oCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try

            ' Unlike OpenFileDOCAll, the full column-12 text is used as the file name, with no
            ' truncation and no numbered variant.
            nRow = grdData.CurrentCell.RowNumber

            'コード(G1仕様)取得
            sTargetColFileName = GetStringFromDataGrid(grdData, nRow, 12)

            'INDEX
            sIndex = sTargetColFileName.Substring(0, 4)

            'コード取得
            sCode = GetStringFromDataGrid(grdData, nRow, 11)


            If pb_typSubject.sWpApp.ToLower = "Word".ToLower Then
                ' The same "N" folder rule applies; for code "1234N5" the path is
                ' sDataDir\WORD\N\1234\1234N5.doc.
                If sTargetColFileName.Substring(4, 1) <> "N" Then
                    sFolderName = pb_typSubject.sDataDir & "\WORD\" & pb_typSubject.sSubjectCodeSub
                Else
                    'N教材
                    sFolderName = pb_typSubject.sDataDir & "\WORD\N"
                End If

                'ファイルパス
                sFileName = sFolderName & "\" & sIndex & "\" & sTargetColFileName & ".doc"

            Else
                '一太郎の場合
                If sTargetColFileName.Substring(4, 1) <> "N" Then
                    sFolderName = pb_typSubject.sDataDir & "\ICHITARO\" & pb_typSubject.sSubjectCodeSub
                Else
                    'N教材
                    sFolderName = pb_typSubject.sDataDir & "\ICHITARO\N"
                End If
                'ファイルパス
                sFileName = sFolderName & "\" & sIndex & "\" & sTargetColFileName & ".jtd"
            End If

            'ファイルチェック
            If Not System.IO.File.Exists(sFileName) Then
                bRet = False
                ' Check-only mode returns False silently, matching OpenFileDOCAll.
                If Not bOpen Then
                    Exit Try
                End If
                System.Windows.Forms.Cursor.Current = oCursor

                MsgBox( _
                "指定されたファイルは存在しません" & vbCrLf _
                & "ファイル名：" & sFileName, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "エラー")
                GoTo EndProc
            End If

            If bOpen Then
                'ワープロソフトの起動
                Dim vWord As Object
                'WQNWINDOW Arg2に文字指示を渡した場合、末尾に"0"を付加する
                Try
                    If pb_typSubject.sWpApp.ToLower = "Word".ToLower Then
                        vWord = CreateObject("Word.Application")
                        ' The third argument of Word's Documents.Open is ReadOnly, so the document
                        ' opens read-only.
                        vWord.Documents.Open(sFileName, , True)
                    Else
                        vWord = CreateObject("JXW.Application")
                        ' The same eighth argument, 3, is passed as when OpenFileDOCAll opens
                        ' variants.
                        vWord.Documents.Open(sFileName, , , , , , , 3)
                    End If

                    ' The application is made visible only after the open succeeds; the reference
                    ' is then dropped and the application keeps running.
                    vWord.Visible = True
                    vWord.Activate()
                    vWord = Nothing

                Catch ex As System.Exception
                    'J-Word/J-Taro起動に失敗
                    bRet = False
                    System.Windows.Forms.Cursor.Current = oCursor
                    ' Any exception in this block, including a failed open, shows this
                    ' installation message and returns False.
                    MsgBox("指定されたワープロソフトがインストールされていません", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "エラー")
                    GoTo EndProc
                End Try
            End If

        Catch ex As System.Exception
            'エラー処理
            bRet = False
            System.Windows.Forms.Cursor.Current = oCursor

            ' Errors from reading the grid or building the path arrive here, including a short
            ' code that makes Substring throw.
            System.Windows.Forms.MessageBox.Show("frmMain:OpenFileDOC：" & Err.Number & vbCrLf & Err.Description, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            GoTo EndProc
        End Try

' The common exit restores the saved cursor before returning.
EndProc:

        System.Windows.Forms.Cursor.Current = oCursor

        Return bRet

    End Function
#End Region

End Class
