Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "ファイルメニュー"

    'ダイアログで選んだファイル (データフォルダから開始)。キャンセルは ""
    Private Function SelectOpenFile(ByVal sFilter As String) As String
        OpenFileDialog.Filter = sFilter
        ' FileName is cleared so an earlier choice is never preselected. A start folder is set
        ' only when a data folder is known.
        OpenFileDialog.FileName = ""
        If pb_typSubject.sDataDir <> "" Then OpenFileDialog.InitialDirectory = pb_typSubject.sDataDir
        ' Cancel or close returns "", which every caller here tests with sFile <> "" before
        ' opening anything.
        If OpenFileDialog.ShowDialog(Me) <> DialogResult.OK Then Return ""
        Return OpenFileDialog.FileName
    End Function

    Private Sub MenuFOpenPDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFOpenPDF.Click
        Dim sFile As String = SelectOpenFile("PDF (*.pdf)|*.pdf")
        If sFile <> "" Then OpenFile(sFile)
    End Sub

    Private Sub MenuFOpenText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFOpenText.Click
        Dim sFile As String = SelectOpenFile("テキスト (*.txt)|*.txt")
        If sFile <> "" Then OpenFile(sFile)
    End Sub

    ''' <summary>
    ''' One handler serves both menu items; which sender raised the click decides the filter and the
    ''' automation class that CreateObject starts.
    ''' </summary>
    Private Sub MenuFOpenWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFOpenWord.Click, MenuFOpenIchitaro.Click
        Dim sFile As String
        Dim objWord As Object
        ' objWord is late-bound under Option Strict Off. Any failure in this block lands in the
        ' same Catch, including a failed Documents.Open, so every failure shows the not-installed
        ' message.
        Try
            If sender Is MenuFOpenWord Then
                sFile = SelectOpenFile("Word (*.doc)|*.doc")
                If sFile = "" Then Exit Sub
                objWord = CreateObject("Word.Application")
            Else
                sFile = SelectOpenFile("一太郎 (*.jtd)|*.jtd")
                If sFile = "" Then Exit Sub
                objWord = CreateObject("JXW.Application")
            End If
            objWord.Documents.Open(sFile)
            objWord.Visible = True
            objWord.Activate()
        Catch ex As Exception
            MsgBox("指定されたワープロソフトがインストールされていません", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    Private Sub MenuFOpenLib_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFOpenLib.Click
        ' An empty sDataDir is taken to mean no data is installed; MenuTInstData_Click sets it at
        ' 1007.
        If pb_typSubject.sDataDir = "" Then
            MsgBox("問題データがインストールされていません", MsgBoxStyle.Exclamation, "エラー")
        Else
            OpenFile(pb_typSubject.sDataDir)
        End If
    End Sub

    Private Sub MenuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuExit.Click
        Me.Close()
    End Sub

#End Region

#Region "表示/編集メニュー"

    '選択中のグリッド (0:結果一覧 1:テストトレイ)
    Private Function ActiveGrid() As DataGrid
        ' Only 0 selects grdResult; any other value of pv_iActiveGrid selects grdWel.
        If pv_iActiveGrid = 0 Then Return grdResult
        Return grdWel
    End Function

    Private Sub MenuEEditPDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEEditPDF.Click
        ' Each edit item acts on the grid that ActiveGrid picks from pv_iActiveGrid.
        OpenFilePDF(ActiveGrid, True)
    End Sub

    Private Sub MenuEEditText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEEditText.Click
        OpenFileTXT(ActiveGrid, True)
    End Sub

    Private Sub MenuEEditDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEEditDoc.Click
        OpenFileDOCAll(ActiveGrid, True)
    End Sub

    Private Sub MenuEEditDocTan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEEditDocTan.Click
        OpenFileDOC(ActiveGrid, True)
    End Sub

    Private Sub MenuEEditAns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEEditAns.Click
        OpenFileAns(ActiveGrid, True)
    End Sub

    Private Sub MenuEEditExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEEditExp.Click
        OpenFileExp(ActiveGrid, True)
    End Sub

    Private Sub MenuEEditInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEEditInfo.Click
        OpenFileInfo(ActiveGrid, True)
    End Sub

    Private Sub MenuEOpenSound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEOpenSound.Click
        OpenFileSound(ActiveGrid, True)
    End Sub

    Private Sub MenuEPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEPreview.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        Call ControlPreview()
    End Sub

    '簡易表示を広げる (下のタブを隠す) / 戻す
    Private Sub MenuEMaxMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEMaxMin.Click
        ' The menu check is flipped first and the tab visibility follows as its inverse, so
        ' checked means the tab is hidden. Image 1 and TIPS_KANIMAX go with the checked state, and
        ' image 0 and TIPS_KANIMIN with the unchecked one. ResizePreviewArea must come after the
        ' Visible change because it reads Visible.
        MenuEMaxMin.Checked = Not MenuEMaxMin.Checked
        TabCtrPreview.Visible = Not MenuEMaxMin.Checked
        If MenuEMaxMin.Checked Then
            btnSizeKaniHyouji.BackgroundImage = imgSizeKaniHyouji.Images(1)
            ToolTip.SetToolTip(btnSizeKaniHyouji, TIPS_KANIMAX)
        Else
            btnSizeKaniHyouji.BackgroundImage = imgSizeKaniHyouji.Images(0)
            ToolTip.SetToolTip(btnSizeKaniHyouji, TIPS_KANIMIN)
        End If
        Call ResizePreviewArea()
    End Sub

#End Region

#Region "ツールメニュー"

    Private Sub MenuTMakeTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTMakeTest.Click
        OpenMakeTest()
    End Sub

    '検索結果の表示列を見出しとともにテキストファイルに書き出す
    Private Sub MenuTResultExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTResultExp.Click
        Dim lstLine As New List(Of String)
        Dim lstItem As New List(Of String)
        Dim iCol As Integer
        Try
            SaveFileDialog.Filter = "テキスト (*.txt)|*.txt"
            SaveFileDialog.FileName = "検索結果.txt"
            If SaveFileDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            ' Column 0 is never exported, and columns of width 0 are skipped. The header and row
            ' loops use the same test so the fields line up. With widths 10, 50, 0, 40 and 30,
            ' columns 1, 3 and 4 are written.
            With grdResult.TableStyles(0).GridColumnStyles
                For iCol = 1 To .Count - 1
                    If .Item(iCol).Width > 0 Then lstItem.Add(.Item(iCol).HeaderText)
                Next
                lstLine.Add(String.Join(vbTab, lstItem))
                ' Each row becomes one tab-separated line, read cell by cell from the grid.
                For iRow As Integer = 0 To GetRecordsCount(grdResult) - 1
                    lstItem.Clear()
                    For iCol = 1 To .Count - 1
                        If .Item(iCol).Width > 0 Then lstItem.Add(GetStringFromDataGrid(grdResult, iRow, iCol))
                    Next
                    lstLine.Add(String.Join(vbTab, lstItem))
                Next
            End With
            ' WriteAllLines replaces any existing file at the chosen path.
            IO.File.WriteAllLines(SaveFileDialog.FileName, lstLine)
        Catch ex As Exception
            MessageBox.Show("frmMain:MenuTResultExp_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'テスト履歴を XML に書き出す
    Private Sub MenuTHistoryExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTHistoryExp.Click
        Dim stHistoryIndex() As HistoryIndex
        Dim sErrMsg As String
        Try
            SaveFileDialog.Filter = "XML (*.xml)|*.xml"
            SaveFileDialog.FileName = "履歴.xml"
            If SaveFileDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' Any non-empty return from GetAllHistory counts as failure, and the message from
            ' sErrMsg is thrown to reach the Catch. This happens before the FileStream is opened,
            ' so no file is created on failure.
            If GetAllHistory(stHistoryIndex, sErrMsg) <> "" Then Throw New Exception(sErrMsg)
            ' FileMode.Create overwrites an existing file. Using closes the stream even if
            ' serialization throws.
            Using oStream As New IO.FileStream(SaveFileDialog.FileName, IO.FileMode.Create)
                Call New XmlSerializer(GetType(HistoryIndex())).Serialize(oStream, stHistoryIndex)
            End Using
        Catch ex As Exception
            MessageBox.Show("frmMain:MenuTHistoryExp_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '書き出した履歴を読み、まだない項目を追加する
    Private Sub MenuTHistoryImp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTHistoryImp.Click
        Dim stHistoryIndex() As HistoryIndex
        Try
            OpenFileDialog.Filter = "XML (*.xml)|*.xml"
            OpenFileDialog.FileName = ""
            If OpenFileDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Using oStream As New IO.FileStream(OpenFileDialog.FileName, IO.FileMode.Open)
                ' Deserialize returns Object; the assignment to the array relies on the late
                ' conversion that Option Strict Off allows.
                stHistoryIndex = New XmlSerializer(GetType(HistoryIndex())).Deserialize(oStream)
            End Using
            ' An entry is added only when no TestLogIndex row has the same day, test ID, DaimonNo
            ' and MondaiID. The time of day is dropped by the yyyy/MM/dd format, and importing the
            ' same file twice adds nothing the second time. The ? placeholders are positional, so
            ' the four values must stay in this order.
            For Each stHis As HistoryIndex In stHistoryIndex
                If GetDataTable("SELECT LogID FROM TestLogIndex WHERE TestDate=? AND TestID=? AND DaimonNo=? AND MondaiID=?", _
                    stHis.dateDate.ToString("yyyy/MM/dd"), stHis.iTestID, stHis.sDaimonNo, stHis.sMondaiID).Rows.Count = 0 Then
                    Call AddTestLogIndex(stHis)
                End If
            Next
            ' The history tree is rebuilt once, after all entries are added.
            SetHistoryTree()
        Catch ex As Exception
            MessageBox.Show("frmMain:MenuTHistoryImp_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '問題データ (WORD / ICHITARO フォルダのあるフォルダ) をプログラムの Data フォルダにコピーする
    Private Sub MenuTInstData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTInstData.Click
        Dim dlgFolder As New FolderBrowserDialog
        Dim sData As String = IO.Path.Combine(AppPath, "Data")
        Try
            dlgFolder.Description = "問題データのフォルダを選んでください"
            If dlgFolder.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' The folder is accepted when at least one of the WORD and ICHITARO subfolders exists.
            If Not IO.Directory.Exists(IO.Path.Combine(dlgFolder.SelectedPath, "WORD")) And Not IO.Directory.Exists(IO.Path.Combine(dlgFolder.SelectedPath, "ICHITARO")) Then
                MsgBox("選択したフォルダに問題データがありません", MsgBoxStyle.Exclamation, "エラー")
                Exit Sub
            End If
            For Each sFile As String In IO.Directory.GetFiles(dlgFolder.SelectedPath, "*", IO.SearchOption.AllDirectories)
                ' The selected folder and one separator are cut off the front of each file path.
                ' For a selected D:\ the trimmed text is D: (length 2), so D:\WORD\a.doc becomes
                ' WORD\a.doc under the program's Data folder.
                Dim sDest As String = IO.Path.Combine(sData, sFile.Substring(dlgFolder.SelectedPath.TrimEnd(IO.Path.DirectorySeparatorChar).Length + 1))
                ' CreateDirectory also makes missing parent folders and does nothing when the
                ' folder already exists.
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(sDest))
                ' Overwrite is on, so installing again replaces files of the same name.
                IO.File.Copy(sFile, sDest, True)
            Next
            ' sDataDir changes and is saved only after every file is copied; a copy failure jumps
            ' to the Catch and keeps the previous setting.
            pb_typSubject.sDataDir = sData
            Call WriteSettings()
            pv_grdPrevDataBef = Nothing
            Call ShowCurrentPreview(grdResult)
            MsgBox("問題データをインストールしました", MsgBoxStyle.Information, "メッセージ")
        Catch ex As Exception
            MessageBox.Show("frmMain:MenuTInstData_Click：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ワープロの選択
    Private Sub MenuTOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTOption.Click
        ' Yes stores Word and No stores Ichitaro. Cancel exits before WriteSettings, so nothing is
        ' saved. The current-value label shows Word only when sWpApp is word in any letter case;
        ' every other value is shown as the other choice.
        Select Case MsgBox("使用するワープロを選んでください" & vbCrLf & "はい：Word　いいえ：一太郎" & vbCrLf & "（現在：" & IIf(pb_typSubject.sWpApp.ToLower = "word", "Word", "一太郎") & "）", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "オプション")
            Case MsgBoxResult.Yes
                pb_typSubject.sWpApp = "Word"
            Case MsgBoxResult.No
                pb_typSubject.sWpApp = "Ichitaro"
            Case Else
                Exit Sub
        End Select
        Call WriteSettings()
        pv_grdPrevDataBef = Nothing
        ' Unlike the install at 1010, this refreshes the preview of the active grid, not always
        ' grdResult.
        Call ShowCurrentPreview(ActiveGrid)
    End Sub

#End Region

#Region "ヘルプメニュー"

    Private Sub MenuHAtFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHAtFirst.Click, MenuHTut.Click, MenuHPDFManual.Click
        ' One handler serves all three help items; any sender other than the first two opens the
        ' PDF manual.
        If sender Is MenuHAtFirst Then
            OpenFile(IO.Path.Combine(AppPath, "Help", "はじめに.txt"))
        ElseIf sender Is MenuHTut Then
            OpenFile(IO.Path.Combine(AppPath, "Help", "操作方法.txt"))
        Else
            OpenFile(IO.Path.Combine(AppPath, "Help", "manual.pdf"))
        End If
    End Sub

    Private Sub MenuHVersion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHVersion.Click
        With GetType(frmMain).Assembly
            ' The assembly must carry an AssemblyProductAttribute, since element 0 is read without
            ' a check; the version comes from the assembly name.
            MsgBox(CType(.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False)(0), Reflection.AssemblyProductAttribute).Product & vbCrLf _
                & "バージョン " & .GetName().Version.ToString(), MsgBoxStyle.Information, "バージョン情報")
        End With
    End Sub

#End Region

End Class
