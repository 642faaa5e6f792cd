Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' Holds the state shared by the forms: the settings in pb_typSubject, the current search SQL with
''' its values and history, and the tray rows handed to test creation. Every database call opens its
''' own connection through CreateDBConnStr.
''' </summary>
Public Module mdlCommon

#Region "型定義"
    '科目の設定 (設定ファイル CT2007Z1.ini)
    Public Structure typSubjectInfo
        Dim sDataDir As String          '問題データフォルダ (未インストールは "")
        Dim sTempDir As String          '雛形フォルダ
        Dim sWpApp As String            'ワープロ ("Word" 以外は一太郎)
        Dim sSubjectCodeSub As String   '科目コード
    End Structure

    'テスト履歴の 1 問
    Public Structure HistoryIndex
        Dim dateDate As Date
        Dim iTestID As Integer
        Dim sSetName As String
        Dim sNyushiInfo As String
        Dim sMondai As String
        ''' <summary>
        ''' RowToHistory fills both this and sDaimonNo from the DaimonNo column. GetHistoryETC_Info
        ''' looks a row up by this field, while AddTestLogIndex writes sDaimonNo, so a structure
        ''' built only for insertion leaves this one empty.
        ''' </summary>
        Dim sFileNo As String
        Dim sMondaiID As String
        Dim sFileID As String
        Dim sTestMemo As String
        Dim sMondaiThema As String
        Dim sBunrui() As String         '分類１～５
        Dim sDaimonNo As String
        Dim sNendoCode As String
        Dim sFindItems As String
    End Structure
#End Region

#Region "変数"
    Public pb_typSubject As typSubjectInfo

    Public pb_sSQLstring As String          '現在の検索SQL
    Public pb_sSQLstringWhere As String     '現在の検索条件
    Public pb_sSQLHistory() As String       '検索SQLの履歴 (0 は全レコード)
    Public pb_sSQLHistoryBak() As String    '直前の履歴 (該当なしで戻すため)
    ''' <summary>
    ''' Index of the newest entry in pb_sSQLHistory. InitSQL sets it to -1 so that the next
    ''' CreateSQLstring stores the all-records SQL at index 0.
    ''' </summary>
    Public pb_iSQLHistoryCount As Integer
    Public pb_iSearchTreeIndex As Integer
    Public pb_sSQLParam As New List(Of String)  '検索条件の ? に順に渡す値

    ''' <summary>
    ''' Grid column names in grid order. Index 0 is the check column that GetRecords adds, and 1 to
    ''' 14 follow the aliases of SQL_SELECT, so FileID, MondaiID and DaimonNo sit at 10, 11 and 12.
    ''' </summary>
    Public pb_sMappingNameTbl1() As String = {"選択", "出題概要", "問文", "メモ", "問題内容", "分類１", "分類２", "分類３", "分類４", "分類５", "FileID", "MondaiID", "DaimonNo", "NendoCode", "FindItems"}
    ''' <summary>
    ''' Arrays are reference types, so this names the same array as pb_sMappingNameTbl1, and an
    ''' element changed through either name changes both.
    ''' </summary>
    Public pb_sMappingNameTbl2() As String = pb_sMappingNameTbl1

    ''' <summary>
    ''' frmMakeTestWiz reads one question per row, using the grid's columns minus the check column:
    ''' 0 NyushiInfo, 1 Mondai, 2 memo, 3 theme, 4 to 8 classification names, 9 FileID, 10 MondaiID,
    ''' 11 DaimonNo, 12 NendoCode, 13 FindItems.
    ''' </summary>
    Public pb_sMakeTestData(,) As String    'テスト作成に渡すトレイのデータ

    ''' <summary>
    ''' Each classification column is a subquery that turns a code into its name, giving NULL when
    ''' no BunruiIndex row matches. FindItems is always an empty string. GetFileID and the tray data
    ''' rely on this column order by index.
    ''' </summary>
    Private Const SQL_SELECT As String = "SELECT NyushiInfo AS [出題概要], Mondai AS [問文], MainMemo AS [メモ], MondaiThema AS [問題内容], " _
        & "(SELECT BunruiName FROM BunruiIndex WHERE BunruiCode=MainIndex.BunruiCode1) AS [分類１], " _
        & "(SELECT BunruiName FROM BunruiIndex WHERE BunruiCode=MainIndex.BunruiCode2) AS [分類２], " _
        & "(SELECT BunruiName FROM BunruiIndex WHERE BunruiCode=MainIndex.BunruiCode3) AS [分類３], " _
        & "(SELECT BunruiName FROM BunruiIndex WHERE BunruiCode=MainIndex.BunruiCode4) AS [分類４], " _
        & "(SELECT BunruiName FROM BunruiIndex WHERE BunruiCode=MainIndex.BunruiCode5) AS [分類５], " _
        & "FileID, MondaiID, DaimonNo, NendoCode, '' AS FindItems"
    Private Const SQL_FROM As String = " FROM MainIndex"
    ''' <summary>
    ''' SetWhereHistory finds the WHERE clause by searching for SQL_FROM and SQL_ORDER, so both must
    ''' appear exactly as CreateSQLstring writes them.
    ''' </summary>
    Private Const SQL_ORDER As String = " ORDER BY FileID, MondaiID"
#End Region

    Public Sub Main()
        Application.Run(New frmMain)
    End Sub

#Region "設定"
    'プログラムのフォルダ
    Public Function AppPath() As String
        Return IO.Path.GetDirectoryName(GetType(mdlCommon).Assembly.Location)
    End Function

    Private Function SettingFile() As String
        Return IO.Path.Combine(AppPath, "CT2007Z1.ini")
    End Function

    '設定ファイルを pb_typSubject に読む (相対パスはプログラムのフォルダから)
    Public Sub ReadSettings()
        Dim dicSet As New Dictionary(Of String, String)
        ' Each line is split at its first '='. Lines with no '=', or that start with '=', are
        ' skipped, and a later key overwrites an earlier one. For example, " sWpApp = Word " gives
        ' key sWpApp and value Word. A missing key throws KeyNotFoundException.
        For Each sLine As String In IO.File.ReadAllLines(SettingFile)
            If sLine.IndexOf("="c) > 0 Then dicSet(Trim(sLine.Substring(0, sLine.IndexOf("="c)))) = Trim(sLine.Substring(sLine.IndexOf("="c) + 1))
        Next
        With pb_typSubject
            .sDataDir = dicSet("sDataDir")
            ' An empty sDataDir stays empty. Path.Combine returns an absolute path unchanged, so
            ' only relative paths are taken from the program folder. sTempDir is always combined.
            If .sDataDir <> "" Then .sDataDir = IO.Path.Combine(AppPath, .sDataDir)
            .sTempDir = IO.Path.Combine(AppPath, dicSet("sTempDir"))
            .sWpApp = dicSet("sWpApp")
            .sSubjectCodeSub = dicSet("sSubjectCodeSub")
        End With
    End Sub

    Public Sub WriteSettings()
        With pb_typSubject
            ' The paths written are the combined ones, so after a save the file holds absolute
            ' folders, which ReadSettings then keeps as they are.
            IO.File.WriteAllLines(SettingFile, New String() {"sDataDir=" & .sDataDir, "sTempDir=" & .sTempDir, "sWpApp=" & .sWpApp, "sSubjectCodeSub=" & .sSubjectCodeSub})
        End With
    End Sub

    '効果音 (プログラムの Sound フォルダ) を aplay で鳴らす。待たず、鳴らなくても処理は続ける
    Public Sub PlaySound(ByVal sName As String)
        Try
            Dim sFile As String = IO.Path.Combine(AppPath, "Sound", sName)
            ' UseShellExecute must be False for the redirect, and redirecting standard error keeps
            ' aplay's messages off the console. The process is not waited for, and any exception,
            ' such as aplay being absent, is dropped.
            If IO.File.Exists(sFile) Then Process.Start(New ProcessStartInfo("aplay", "-q """ & sFile & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        Catch ex As Exception
        End Try
    End Sub

    '問題のファイルのパス (データフォルダ\種類\科目またはN\INDEX\ファイルNO.拡張子)
    Public Function GetDataFileName(ByVal sKind As String, ByVal sFileNo As String, ByVal sExt As String) As String
        ' sFileNo needs at least five characters. A fifth character of "N" selects the N folder,
        ' and anything else selects the subject code; the first four characters name the next
        ' folder. For example, WORD, 1234N001 and .doc give DataDir\WORD\N\1234\1234N001.doc.
        ' Every backslash, including any in sDataDir, becomes the platform separator.
        Return (pb_typSubject.sDataDir & "\" & sKind & "\" & IIf(sFileNo.Substring(4, 1) <> "N", pb_typSubject.sSubjectCodeSub, "N") _
            & "\" & sFileNo.Substring(0, 4) & "\" & sFileNo & sExt).Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    'ファイルを開くコマンド (既定は xdg-open、音は aplay) に渡す。待たずに戻る
    '(Mono の Process.Start(ファイル) は xdg-open まで届かないので、コマンドを直に起動する)
    Public Sub OpenFile(ByVal sFile As String, Optional ByVal sCommand As String = "xdg-open")
        Try
            ' The path is wrapped in double quotes so that spaces stay within one argument. A
            ' failure to start the command is shown, not thrown.
            Process.Start(New ProcessStartInfo(sCommand, """" & sFile & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        Catch ex As Exception
            MessageBox.Show("mdlCommon:OpenFile：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "ワープロ"
    ''' <summary>
    ''' ワープロ (bWord が True なら Word、それ以外は一太郎) で雛形から新しい文書を作り、先頭に sHead を書いて、
    ''' 各ファイルの sFrom から sTo の前まで (sTo が "" なら最後まで) を順に貼り付けて表示する
    ''' </summary>
    Public Sub MakeWpDocument(ByVal bWord As Boolean, ByVal sTempFileName As String, ByVal sHead As String, ByVal sFiles As IEnumerable(Of String), ByVal sFrom As String, ByVal sTo As String)
        Dim objWord As Object
        Dim nStart As Integer
        If bWord Then
            ' These are late-bound COM calls, which need Option Strict Off. Documents.Add makes a
            ' new document from the template, and that document becomes the one the Selection
            ' works in.
            objWord = CreateObject("Word.Application")
            With objWord
                .Documents.Add(sTempFileName)
                If sHead <> "" Then .Selection.InsertAfter(sHead)
                For Each sFile As String In sFiles
                    .Documents.Open(sFile)
                    ' -1 is wdGoToBookmark, so sFrom and sTo are bookmark names in each question
                    ' file. The range runs from the start of sFrom to the start of sTo, or to the
                    ' document end when sTo is empty (EndKey 6 is wdStory).
                    .Selection.GoTo(-1, , , sFrom)
                    nStart = CInt(.Selection.Start)
                    If sTo = "" Then
                        .Selection.EndKey(6)
                    Else
                        .Selection.GoTo(-1, , , sTo)
                    End If
                    .Selection.SetRange(nStart, CInt(.Selection.Start))
                    .Selection.Copy()
                    ' Copy must come first, because closing the question file's window returns the
                    ' Selection to the new document. There, EndKey and Collapse(0) (wdCollapseEnd)
                    ' move it to the end, so each question is appended after the previous one and
                    ' followed by a line break.
                    .ActiveWindow.Close()

                    .Selection.EndKey(6)
                    .Selection.Collapse(0)
                    .Selection.Paste()
                    .Selection.InsertAfter(vbCrLf)
                Next
                .Selection.HomeKey(6)
            End With
        Else
            objWord = CreateObject("JXW.Application")
            With objWord
                ' Here the template file itself is opened rather than a new document made from it,
                ' and the application stays hidden while questions are added.
                .Documents.Open(sTempFileName)
                .Visible = False
                If sHead <> "" Then .TaroLibrary.Insert(sHead, 0)
                For Each sFile As String In sFiles
                    .Documents.Open(sFile, , , , , , , 3)
                    ' For each file the range starts at the sFrom bookmark and ends at the
                    ' document end, or at the start of the line above the sTo bookmark. It is
                    ' clipped and Quit is called, then the clip is pasted at the end with a return
                    ' after it.
                    .TaroLibrary.JumpBookmark(sFrom)
                    .TaroLibrary.RangeMode = 2
                    .TaroLibrary.RangeStart()
                    If sTo = "" Then
                        .TaroLibrary.JumpEnd()
                    Else
                        .TaroLibrary.JumpBookmark(sTo)
                        .TaroLibrary.CursorUp()
                        .TaroLibrary.StartOfLine(1)
                    End If
                    .TaroLibrary.RangeEnd()
                    .TaroLibrary.Clip()
                    .TaroLibrary.Quit()

                    .TaroLibrary.JumpEnd()
                    .TaroLibrary.Paste()
                    .TaroLibrary.InsertReturn()
                Next
                .TaroLibrary.JumpStart()
            End With
        End If
        ' Both branches end here, showing the application and bringing it to the front. The new
        ' document is not saved.
        objWord.Visible = True
        objWord.Activate()
    End Sub
#End Region

#Region "データベース"
    'データベースが無ければ同梱のスクリプトから作る
    Public Function CreateDBConnStr() As String
        Dim sDB As String = IO.Path.Combine(AppPath, "CT2007Z1.db")
        ' Assigning the function name first lets the block below reuse the string. Every database
        ' call passes through here, so the existence check runs each time. A missing file is built
        ' by running the whole CT2007Z1.sql script as one command.
        CreateDBConnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDB
        If Not IO.File.Exists(sDB) Then
            Dim oDBConn As New OleDbConnection
            oDBConn.ConnectionString = CreateDBConnStr
            oDBConn.Open()
            Call New OleDbCommand(IO.File.ReadAllText(IO.Path.Combine(AppPath, "CT2007Z1.sql")), oDBConn).ExecuteNonQuery()
            oDBConn.Close()
        End If
    End Function

    'SQL の結果 (? には oValue を順に渡す)
    Public Function GetDataTable(ByVal sSql As String, ByVal ParamArray oValue() As Object) As DataTable
        ' The connection is never opened here, because Fill opens and closes it. Values are bound
        ' by position in the order given, all named p, and errors propagate to the caller.
        Dim oDS As New DataSet("DS_RESULT")
        Dim oDBConn As New OleDbConnection
        Dim oDA As OleDbDataAdapter

        oDBConn.ConnectionString = CreateDBConnStr()
        oDA = New OleDbDataAdapter(sSql, oDBConn)
        For Each oVal As Object In oValue
            oDA.SelectCommand.Parameters.Add(New OleDbParameter("p", oVal))
        Next
        oDA.Fill(oDS, "t_DataSet")
        Return oDS.Tables("t_DataSet")
    End Function

    '更新 SQL の実行。成功で ""、失敗でメッセージ
    Private Function ExecuteSQL(ByVal sSql As String, ByVal ParamArray oValue() As Object) As String
        ' Returns "" or the exception message and closes the connection on both paths; callers
        ' treat any non-empty result as a failure.
        Dim oDBConn As New OleDbConnection
        Dim oDBComm As OleDbCommand
        Try
            oDBConn.ConnectionString = CreateDBConnStr()
            oDBConn.Open()
            oDBComm = New OleDbCommand(sSql, oDBConn)
            For Each oVal As Object In oValue
                oDBComm.Parameters.Add(New OleDbParameter("p", oVal))
            Next
            oDBComm.ExecuteNonQuery()
            oDBConn.Close()
            Return ""
        Catch ex As Exception
            oDBConn.Close()
            Return ex.Message
        End Try
    End Function
#End Region

#Region "グリッド"
    '現在の検索SQLを実行してグリッドに表示し、件数を返す
    Public Function GetRecords(ByRef grdData As DataGrid) As Integer
        Dim oDS As New DataSet("ds_Result")
        Dim oDBConn As New OleDbConnection
        Dim oDA As OleDbDataAdapter
        Dim oCol As DataColumn
        Dim i As Integer

        Try
            oDBConn.ConnectionString = CreateDBConnStr()
            oDA = New OleDbDataAdapter(pb_sSQLstring, oDBConn)
            'SQL にある ? の数だけ値を渡す
            For i = 0 To pb_sSQLstring.Split("?"c).Length - 2
                oDA.SelectCommand.Parameters.Add(New OleDbParameter("p" & i, pb_sSQLParam(i)))
            Next
            oDA.Fill(oDS, "t_MainIndex")

            'チェック列
            oCol = New DataColumn(pb_sMappingNameTbl1(0), GetType(Boolean))
            oCol.DefaultValue = False
            oDS.Tables("t_MainIndex").Columns.Add(oCol)
            oCol.SetOrdinal(0)

            grdData.SetDataBinding(oDS, "t_MainIndex")
            Return oDS.Tables("t_MainIndex").Rows.Count
        Catch ex As Exception
            ' On error the grid keeps its previous binding and 0 is returned.
            MessageBox.Show("mdlCommon:GetRecords：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try
    End Function

    Public Function GetRecordsCount(ByRef grdData As DataGrid) As Integer
        If grdData.DataSource Is Nothing Then Return 0
        Return CType(grdData.DataSource, DataSet).Tables(grdData.DataMember).Rows.Count
    End Function

    'グリッドが表示に使うビュー (並べ替えはこのビューに掛かる)
    Public Function GetGridView(ByRef grdData As DataGrid) As DataView
        ' A DataGrid bound to a DataSet table gets a DataView as its CurrencyManager list, so
        ' sorting by column header reorders this view but not the table.
        Return CType(CType(grdData.BindingContext(grdData.DataSource, grdData.DataMember), CurrencyManager).List, DataView)
    End Function

    ''' <summary>
    ''' iRow and iCol index the view, so row numbers follow the grid's displayed order. A NULL cell
    ''' becomes "".
    ''' </summary>
    Public Function GetStringFromDataGrid(ByRef grdData As DataGrid, ByVal iRow As Integer, ByVal iCol As Integer) As String
        'グリッドが並べ替えた表示の順 (グリッドのビュー) で読む
        Return GetGridView(grdData)(iRow)(iCol) & ""
    End Function

    '2 行の 0～iLastCol 列を入れ替える
    Public Sub SwapRecord(ByVal iRow1 As Integer, ByVal iRow2 As Integer, ByRef grdData As DataGrid, ByVal iLastCol As Integer)
        ' Rows come from the table, not the view, so iRow1 and iRow2 are table positions. These
        ' match the displayed rows only while the grid is unsorted. Columns after iLastCol stay
        ' with their rows.
        Dim oTbl As DataTable = CType(grdData.DataSource, DataSet).Tables(grdData.DataMember)
        Dim oWork As Object
        For iCol As Integer = 0 To iLastCol
            oWork = oTbl.Rows(iRow1)(iCol)
            oTbl.Rows(iRow1)(iCol) = oTbl.Rows(iRow2)(iCol)
            oTbl.Rows(iRow2)(iCol) = oWork
        Next
        'Mono の DataGrid は入れ替えた行の一部のセルを描き直さないので、全体を描き直す
        grdData.Invalidate()
    End Sub

    Public Sub GetFileID(ByRef grdData As DataGrid, ByVal iRow As Integer, ByRef sFileID As String, ByRef sMondaiID As String, ByRef sDaimonNo As String)
        sFileID = GetStringFromDataGrid(grdData, iRow, 10)
        sMondaiID = GetStringFromDataGrid(grdData, iRow, 11)
        sDaimonNo = GetStringFromDataGrid(grdData, iRow, 12)
    End Sub
#End Region

#Region "検索条件の履歴"
    Public Sub InitSQL()
        ' With the count at -1, CreateSQLstring makes no backup and stores the all-records SQL as
        ' history entry 0.
        pb_sSQLstringWhere = ""
        pb_sSQLParam.Clear()
        pb_iSQLHistoryCount = -1
        Call CreateSQLstring()
    End Sub

    '検索条件から SQL を作り、履歴の次に積む (その先の履歴は捨てる)
    Public Sub CreateSQLstring()
        pb_sSQLstring = SQL_SELECT & SQL_FROM
        If pb_sSQLstringWhere <> "" Then pb_sSQLstring = pb_sSQLstring & " WHERE " & pb_sSQLstringWhere
        pb_sSQLstring = pb_sSQLstring & SQL_ORDER

        ' The backup is copied before the push, so it holds the history as it was before this
        ' search.
        If pb_iSQLHistoryCount >= 0 Then pb_sSQLHistoryBak = CType(pb_sSQLHistory.Clone(), String())
        pb_iSQLHistoryCount = pb_iSQLHistoryCount + 1
        ' ReDim Preserve sizes the array to count + 1, which drops any entries past the count. For
        ' example, with entries 0 to 4 and the count moved back to 2, the push writes entry 3 and
        ' removes the old 3 and 4.
        ReDim Preserve pb_sSQLHistory(pb_iSQLHistoryCount)
        pb_sSQLHistory(pb_iSQLHistoryCount) = pb_sSQLstring
    End Sub

    '履歴の SQL から検索条件を取り出す
    Public Sub SetWhereHistory(ByVal sSql As String)
        ' The condition is the text between " FROM MainIndex WHERE " and the last " ORDER BY
        ' FileID, MondaiID", or empty when there is no WHERE. pb_sSQLParam is left untouched.
        Dim iStart As Integer = sSql.IndexOf(SQL_FROM & " WHERE ")
        If iStart < 0 Then
            pb_sSQLstringWhere = ""
        Else
            iStart = iStart + Len(SQL_FROM & " WHERE ")
            pb_sSQLstringWhere = sSql.Substring(iStart, sSql.LastIndexOf(SQL_ORDER) - iStart)
        End If
    End Sub

    '検索条件に sJoken を AND で足す (sValue は条件の ? に渡す値)
    Public Sub AddJoken(ByVal sJoken As String, ByVal ParamArray sValue() As String)
        ' Keeps only as many values as there are ? already in the condition, dropping values left
        ' from later history steps, so each ? keeps the value added with it. For example, 2 ? with
        ' 4 values keeps the first 2 before the new values are appended.
        Dim iCnt As Integer = pb_sSQLstringWhere.Split("?"c).Length - 1
        pb_sSQLParam.RemoveRange(iCnt, pb_sSQLParam.Count - iCnt)
        pb_sSQLParam.AddRange(sValue)
        If pb_sSQLstringWhere <> "" Then pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "
        pb_sSQLstringWhere = pb_sSQLstringWhere & sJoken
    End Sub

    '分類コードの条件: 5 つの分類のどれかが指定の大(1)/中(2)/小(3)分類に入る問題。bNot で反転
    Public Sub MakeJokenBunrui(ByRef sBunruiCode() As String, ByVal iCase As Integer, ByVal bNot As Boolean)
        Dim sJoken As String
        ' Choose is 1-based, so iCase 1 picks DaiBunruiCode, 2 ChuBunruiCode and 3 BunruiCode.
        ' There is one ? per code, so two codes give IN (?,?). The subquery matches when any of
        ' the question's five codes lies in the chosen group; NOT keeps questions with none.
        sJoken = "EXISTS (SELECT * FROM BunruiIndex WHERE " & Choose(iCase, "DaiBunruiCode", "ChuBunruiCode", "BunruiCode") _
            & " IN (" & String.Join(",", Enumerable.Repeat("?", sBunruiCode.Length)) & ")" _
            & " AND BunruiCode IN (BunruiCode1,BunruiCode2,BunruiCode3,BunruiCode4,BunruiCode5))"
        If bNot Then sJoken = "NOT " & sJoken
        Call AddJoken(sJoken, sBunruiCode)
        Call CreateSQLstring()
    End Sub
#End Region

#Region "テスト履歴"
    Private Const SQL_TESTLOG As String = "SELECT TestDate, TestID, SetName, NyushiInfo, Mondai, DaimonNo, MondaiID, FileID, TestMemo, MondaiThema, Bunrui1, Bunrui2, Bunrui3, Bunrui4, Bunrui5, NendoCode, FindItems FROM TestLogIndex"

    Private Function RowToHistory(ByVal oDR As DataRow) As HistoryIndex
        Dim stHis As HistoryIndex
        ' CDate and CInt fail on a NULL TestDate or TestID, and the callers' Catch reports this;
        ' text columns turn NULL into "".
        stHis.dateDate = CDate(oDR("TestDate"))
        stHis.iTestID = CInt(oDR("TestID"))
        stHis.sSetName = oDR("SetName") & ""
        stHis.sNyushiInfo = oDR("NyushiInfo") & ""
        stHis.sMondai = oDR("Mondai") & ""
        stHis.sFileNo = oDR("DaimonNo") & ""
        stHis.sDaimonNo = stHis.sFileNo
        stHis.sMondaiID = oDR("MondaiID") & ""
        stHis.sFileID = oDR("FileID") & ""
        stHis.sTestMemo = oDR("TestMemo") & ""
        stHis.sMondaiThema = oDR("MondaiThema") & ""
        stHis.sBunrui = New String() {oDR("Bunrui1") & "", oDR("Bunrui2") & "", oDR("Bunrui3") & "", oDR("Bunrui4") & "", oDR("Bunrui5") & ""}
        stHis.sNendoCode = oDR("NendoCode") & ""
        stHis.sFindItems = oDR("FindItems") & ""
        Return stHis
    End Function

    '全履歴 (日付、テストID の順)
    Public Function GetAllHistory(ByRef stHistoryIndex() As HistoryIndex, ByRef sErrMsg As String) As String
        Try
            ' LogID keeps the rows of one test in a fixed order. An empty log makes ReDim to -1,
            ' which gives a zero-length array. sErrMsg is set only on failure.
            Dim oDT As DataTable = GetDataTable(SQL_TESTLOG & " ORDER BY TestDate, TestID, LogID")
            ReDim stHistoryIndex(oDT.Rows.Count - 1)
            For i As Integer = 0 To oDT.Rows.Count - 1
                stHistoryIndex(i) = RowToHistory(oDT.Rows(i))
            Next
            Return ""
        Catch ex As Exception
            sErrMsg = ex.Message
            Return "履歴を読み込めません"
        End Try
    End Function

    '日付・セット名 (またはテストID)・ファイルNO・問題ID で見つけた履歴の残りの項目を埋める
    Public Function GetHistoryETC_Info(ByRef stHistoryIndex As HistoryIndex) As String
        Try
            With stHistoryIndex
                ' The date is formatted the same way AddTestLogIndex stores it. SetName=? OR
                ' TestID=? finds a test by its set name or by its ID given as the name, and Val of
                ' a non-numeric name is 0. The first matching row replaces the whole structure
                ' passed in.
                Dim oDT As DataTable = GetDataTable(SQL_TESTLOG & " WHERE TestDate=? AND (SetName=? OR TestID=?) AND DaimonNo=? AND MondaiID=?", _
                    .dateDate.ToString("yyyy/MM/dd"), .sSetName, CInt(Val(.sSetName)), .sFileNo, .sMondaiID)
                If oDT.Rows.Count = 0 Then Return "履歴が見つかりません"
                stHistoryIndex = RowToHistory(oDT.Rows(0))
            End With
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    'テスト履歴に 1 問追加する
    Public Function AddTestLogIndex(ByRef stHis As HistoryIndex) As String
        With stHis
            ' Values are bound by position, so their order must match the column list, and sBunrui
            ' needs five entries.
            Return ExecuteSQL("INSERT INTO TestLogIndex (TestDate, TestID, SetName, NyushiInfo, Mondai, DaimonNo, MondaiID, FileID, TestMemo, MondaiThema, Bunrui1, Bunrui2, Bunrui3, Bunrui4, Bunrui5, NendoCode, FindItems) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)", _
                .dateDate.ToString("yyyy/MM/dd"), .iTestID, .sSetName, .sNyushiInfo, .sMondai, .sDaimonNo, .sMondaiID, .sFileID, .sTestMemo, .sMondaiThema, _
                .sBunrui(0), .sBunrui(1), .sBunrui(2), .sBunrui(3), .sBunrui(4), .sNendoCode, .sFindItems)
        End With
    End Function

    '同じ日付のセット名を変更する
    Public Function UpdateTestLogIndex(ByRef stHistoryIndex As HistoryIndex, ByVal sOldName As String, ByRef sErrMsg As String) As String
        ' Renames every row on that date whose set name is sOldName or whose TestID equals
        ' Val(sOldName). The message is both returned and stored in sErrMsg.
        sErrMsg = ExecuteSQL("UPDATE TestLogIndex SET SetName=? WHERE TestDate=? AND (SetName=? OR TestID=?)", _
            stHistoryIndex.sSetName, stHistoryIndex.dateDate.ToString("yyyy/MM/dd"), sOldName, CInt(Val(sOldName)))
        Return sErrMsg
    End Function

    Public Function DeleteTestLogIndex(ByVal sDay As String, ByVal sFileNo As String, ByVal sSetName As String, ByRef sErrMsg As String) As String
        ' Removes one question, matched by DaimonNo, from the test named sSetName (or with that
        ' ID) on day sDay. sDay must be text in the stored yyyy/MM/dd form.
        sErrMsg = ExecuteSQL("DELETE FROM TestLogIndex WHERE TestDate=? AND DaimonNo=? AND (SetName=? OR TestID=?)", _
            sDay, sFileNo, sSetName, CInt(Val(sSetName)))
        Return sErrMsg
    End Function
#End Region

End Module
