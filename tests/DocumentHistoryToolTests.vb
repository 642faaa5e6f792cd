Imports CT2007Z1

Public Class DocumentHistoryToolTests
    ''' <summary>
    ''' Each edit menu shows its document, after which the shared WpApplication.LastText holds that
    ''' text, so every check reads it straight after its click, before the next menu overwrites it.
    ''' </summary>
    <Fact>
    Public Sub Documents_WordAllSingleAnswersExplanationAndFiles()
        Run(Sub(frm)
                Assert.True(frm.btnShowPDF.Enabled And frm.btnShowWpAppAll.Enabled And frm.MenuEEditExp.Enabled)
                frm.MenuEEditDoc.PerformClick()
                Dim s As String = WpStubs.WpApplication.LastText
                ' IndexOf compares positions, so 問1 must come earlier in the text than 問2; a
                ' document with the questions in another order fails here.
                Assert.True(s.IndexOf("第1問 問1") < s.IndexOf("第1問 問2") And s.Contains("【問題】"))
                Assert.DoesNotContain("【解答】", s)
                frm.MenuEEditAns.PerformClick()
                s = WpStubs.WpApplication.LastText
                Assert.True(s.Contains("正解 2") And s.Contains("正解 3"))
                Assert.DoesNotContain("【解説】", s)
                frm.MenuEEditExp.PerformClick()
                Assert.Contains("【解説】", WpStubs.WpApplication.LastText)
                Assert.DoesNotContain("正解 3", WpStubs.WpApplication.LastText)
                frm.MenuEEditDocTan.PerformClick()
                ' The single-question document must equal the sample file's text exactly, so
                ' nothing is added to it or reordered on the way.
                Assert.Equal(IO.File.ReadAllText(IO.Path.Combine(Sample, "WORD", "H", "0711", "0711H11.doc")), WpStubs.WpApplication.LastText)
                ' These three menus pass files to xdg-open, which the harness replaces with a
                ' script that only logs each path.
                frm.MenuEEditPDF.PerformClick()
                frm.MenuEEditText.PerformClick()
                frm.MenuEEditInfo.PerformClick()
                Dim sData As String = IO.Path.Combine(Sample, "{0}", "H", "0711", "0711H11{1}")
                ' Opened sorts ordinally, so the expected order is INFO, PDF, TEXT, not the order
                ' of the clicks (PDF, TEXT, INFO).
                Assert.Equal({String.Format(sData, "INFO", ".txt"), String.Format(sData, "PDF", ".pdf"), String.Format(sData, "TEXT", ".txt")}, Opened(3))
                ' Moving to the row at index 2 must switch all three file buttons off; the Or in
                ' the next assertion fails if any one of them is still enabled.
                frm.grdResult.CurrentRowIndex = 2
                Assert.False(frm.btnShowPDF.Enabled Or frm.btnShowText.Enabled Or frm.btnShowWpAppAll.Enabled)
                ' With the buttons off, the private OpenFileTXT is called by reflection on the
                ' same grid to reach the branch that reports a missing file.
                CallPrivate(frm, "OpenFileTXT", frm.grdResult, True)
                Assert.StartsWith("指定されたファイルは存在しません", Messages.Last())
            End Sub, TrayPreviewTests.Data)
    End Sub

    ''' <summary>
    ''' DialogPath is set before each menu so the harness timer picks that file in the open dialog;
    ''' the Word file goes to the word processor and is compared with its text, while the PDF and
    ''' the library folder go to xdg-open.
    ''' </summary>
    <Fact>
    Public Sub FileMenu_OpensTheChosenFileAndTheLibrary()
        Run(Sub(frm)
                DialogPath = IO.Path.Combine(Sample, "PDF", "H", "0711", "0711H11.pdf")
                frm.MenuFOpenPDF.PerformClick()
                DialogPath = IO.Path.Combine(Sample, "WORD", "H", "0711", "0711H12.doc")
                frm.MenuFOpenWord.PerformClick()
                Assert.Equal(IO.File.ReadAllText(DialogPath), WpStubs.WpApplication.LastText)
                frm.MenuFOpenLib.PerformClick()
                ' Ordinal sorting puts Sample first because it is a prefix of the PDF path,
                ' although the PDF was opened earlier.
                Assert.Equal({Sample, IO.Path.Combine(Sample, "PDF", "H", "0711", "0711H11.pdf")}, Opened(2))
            End Sub, TrayPreviewTests.Data)
    End Sub

    ''' <summary>
    ''' The same tray data is used with sWpApp switched to Ichitaro by replacing the setting text,
    ''' so the JxwApplication class builds the document, which must still hold the problems in
    ''' order, start with 0711H10 and carry no answers.
    ''' </summary>
    <Fact>
    Public Sub Documents_IchitaroAllProblems()
        Run(Sub(frm)
                frm.MenuEEditDoc.PerformClick()
                Dim s As String = WpStubs.WpApplication.LastText
                Assert.True(s.IndexOf("第1問 問1") < s.IndexOf("第1問 問2") And s.StartsWith("0711H10"))
                Assert.DoesNotContain("【解答】", s)
            End Sub, TrayPreviewTests.Data.Replace("sWpApp=Word", "sWpApp=Ichitaro"))
    End Sub

    ''' <summary>
    ''' The test walks the test-making paths in turn: an empty tray is refused, the wizard is
    ''' cancelled, a named run is logged, and an oversized tray is refused.
    ''' </summary>
    <Fact>
    Public Sub MakeTest_RefusalsCancelAndNewEntry()
        Run(Sub(frm)
                frm.btnMakeTest.PerformClick()
                Assert.Equal("作成する問題をテストトレイに追加してください", Messages.Last())
                ' Clicking column 0 ticks a row's check box (the Tools test sees row 1 column 0
                ' become True), so rows 0 and 1 go into the tray.
                ClickCell(frm, frm.grdResult, 0, 0)
                ClickCell(frm, frm.grdResult, 1, 0)
                frm.btnPutTray.PerformClick()
                ' WizardName is still Nothing, so the harness cancels the wizard; the log table
                ' must hold four rows after the cancel.
                frm.btnMakeTest.PerformClick()
                Assert.Equal(4, GetDataTable("SELECT * FROM TestLogIndex").Rows.Count)
                WizardName = "小テスト"
                ' With a set name the wizard is confirmed; both tray entries are logged under
                ' TestID 4 with that name, and the set appears as the first child of the third top
                ' node.
                frm.MenuTMakeTest.PerformClick()
                Assert.Equal(2, GetDataTable("SELECT * FROM TestLogIndex WHERE SetName='小テスト' AND TestID=4").Rows.Count)
                Assert.Equal("小テスト", frm.tvHistory.Nodes(2).Nodes(0).Text)
                Assert.True(WpStubs.WpApplication.LastText.IndexOf("第1問 問1") < WpStubs.WpApplication.LastText.IndexOf("第1問 問2"))
                ' Ticking every row and putting all of them into the tray goes past twenty, so
                ' making a test is refused with the limit message.
                frm.btnAllChecked.PerformClick()
                frm.btnPutTray.PerformClick()
                frm.btnMakeTest.PerformClick()
                Assert.Equal("１度にテスト作成できるのは２０までです", Messages.Last())
            End Sub, TrayPreviewTests.Data)
    End Sub

    ''' <summary>
    ''' The export comes first, so the file holds the full history that the deletions below take
    ''' away and the import later brings back.
    ''' </summary>
    <Fact>
    Public Sub History_DeleteTrayExportImport()
        Run(Sub(frm)
                Dim sFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "ct2007z1-history.xml")
                ' File.Delete does not throw for a missing file; this only makes sure the export
                ' writes a fresh file.
                IO.File.Delete(sFile)
                ' DialogPath stays set, so the export's save dialog and both later import dialogs
                ' all receive this same file.
                DialogPath = sFile
                frm.btnExpHistry.PerformClick()
                Dim nodeSet As TreeNode = frm.tvHistory.Nodes(0).Nodes(0)
                ' Bounds is read after ExpandAll, so the click point falls on the displayed set
                ' node; the private MouseDown handler selects it for the context menu.
                frm.tvHistory.ExpandAll()
                CallPrivate(frm, "tvHistory_MouseDown", frm.tvHistory, New MouseEventArgs(MouseButtons.Right, 1, nodeSet.Bounds.X + 2, nodeSet.Bounds.Y + 2, 0))
                frm.conMenuTrVw_Kakunou.PerformClick()
                Assert.Equal(2, Table(frm.grdWel).Rows.Count)
                Assert.Equal("元寇", Table(frm.grdWel).Rows(0)(5))
                ' A second store after selecting a grdWel row still gives two rows, so storing the
                ' same set again adds no duplicates.
                ClickCell(frm, frm.grdWel, 1, 1)
                Assert.Equal(1, frm.grdWel.CurrentRowIndex)
                frm.conMenuTrVw_Kakunou.PerformClick()
                Assert.Equal(2, Table(frm.grdWel).Rows.Count)
                ' Deleting the set node removes its log rows, leaving two, and the set named 2
                ' moves up to first place.
                frm.conMenuTrVw_DeleteNode.PerformClick()
                Assert.Equal(2, GetDataTable("SELECT * FROM TestLogIndex").Rows.Count)
                Assert.Equal("2", frm.tvHistory.Nodes(0).Nodes(0).Text)
                ' Deleting at the date level removes further log rows, leaving one.
                Dim nodeDate As TreeNode = frm.tvHistory.Nodes(0)
                CallPrivate(frm, "tvHistory_MouseDown", frm.tvHistory, New MouseEventArgs(MouseButtons.Right, 1, nodeDate.Bounds.X + 2, nodeDate.Bounds.Y + 2, 0))
                frm.conMenuTrVw_DeleteNode.PerformClick()
                Assert.Equal(1, GetDataTable("SELECT * FROM TestLogIndex").Rows.Count)
                frm.btnInpHistry.PerformClick()
                Assert.Equal(4, GetDataTable("SELECT * FROM TestLogIndex").Rows.Count)
                ' Importing the same file a second time leaves four rows and two date nodes, so
                ' the repeat adds nothing.
                frm.MenuTHistoryImp.PerformClick()
                Assert.Equal(4, GetDataTable("SELECT * FROM TestLogIndex").Rows.Count)
                Assert.Equal(2, frm.tvHistory.Nodes.Count)
            End Sub, TrayPreviewTests.Data)
    End Sub

    ' セット名の変更: 入力欄に書いて確定する (Enter と同じ)
    Private Shared Sub Rename(ByVal frm As frmMain, ByVal node As TreeNode, ByVal sName As String)
        ' The helper starts label editing from the context menu and writes the text into the
        ' private edit_text_box field, found by reflection on TreeView. EndEdit(False) then
        ' commits the edit instead of cancelling it.
        CallPrivate(frm, "tvHistory_MouseDown", frm.tvHistory, New MouseEventArgs(MouseButtons.Right, 1, node.Bounds.X + 2, node.Bounds.Y + 2, 0))
        frm.conMenuTrVw_NameChg.PerformClick()
        Dim fi As Reflection.FieldInfo = GetType(TreeView).GetField("edit_text_box", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        CType(fi.GetValue(frm.tvHistory), TextBox).Text = sName
        node.EndEdit(False)
    End Sub

    <Fact>
    Public Sub History_RenameOnlySetsAndRefusesSameAndBlankNames()
        Run(Sub(frm)
                frm.tvHistory.ExpandAll()
                ' The node is taken before the rename so the test can later confirm that the tree
                ' was rebuilt with new node objects.
                Dim node As TreeNode = frm.tvHistory.Nodes(0).Nodes(0)
                Rename(frm, node, "期末テスト")
                Assert.Equal(2, GetDataTable("SELECT * FROM TestLogIndex WHERE SetName='期末テスト'").Rows.Count)
                ' Messages are pumped for at most 60 × 50 ms = 3 s, stopping once the first set
                ' node is a different object, which shows that the tree has been rebuilt.
                For i As Integer = 1 To 60
                    If frm.tvHistory.Nodes(0).Nodes(0) IsNot node Then Exit For
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Next
                Assert.Equal("期末テスト", frm.tvHistory.Nodes(0).Nodes(0).Text)
                Assert.NotSame(node, frm.tvHistory.Nodes(0).Nodes(0))
                frm.tvHistory.ExpandAll()
                ' Another set on the same day is already named 2, so this rename is refused with
                ' exactly one message and the old name stays.
                Rename(frm, frm.tvHistory.Nodes(0).Nodes(0), "2")
                Assert.Equal("同日、同名の名前がすでに登録されています", Messages.Single())
                Assert.Equal("期末テスト", frm.tvHistory.Nodes(0).Nodes(0).Text)
                ' A blank name is refused without a message: Messages still holds one entry, and
                ' the database still has two 期末テスト rows.
                Rename(frm, frm.tvHistory.Nodes(0).Nodes(0), " ")
                Assert.Single(Messages)
                Assert.Equal("期末テスト", frm.tvHistory.Nodes(0).Nodes(0).Text)
                Assert.Equal(2, GetDataTable("SELECT * FROM TestLogIndex WHERE SetName='期末テスト'").Rows.Count)
                ' セット 2 をクリックして削除し、その位置に来た日付を 1 回クリックしても編集は始まらない
                Dim pt As Drawing.Point = frm.tvHistory.Nodes(0).Nodes(1).Bounds.Location + New Drawing.Size(2, 2)
                ' Presses and releases go to the TreeView's own protected OnMouseDown/OnMouseUp,
                ' so its built-in click handling, label editing included, runs. The first pass
                ' selects set 2 and deletes it, and the second clicks the same point again.
                For i As Integer = 1 To 2
                    CallPrivate(frm.tvHistory, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0))
                    CallPrivate(frm.tvHistory, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0))
                    If i = 1 Then frm.conMenuTrVw_DeleteNode.PerformClick()
                Next
                Assert.False(frm.tvHistory.GetNodeAt(pt).IsEditing)
            End Sub, TrayPreviewTests.Data)
    End Sub

    ''' <summary>
    ''' The test runs with Run's default settings, so Word is the word processor until the option
    ''' dialog changes it.
    ''' </summary>
    <Fact>
    Public Sub Tools_InstallOptionHelpVersionExit()
        Run(Sub(frm)
                ' The Help folder next to the binaries has no question data and is refused before
                ' the sample folder is installed.
                DialogPath = IO.Path.Combine(Bin, "Help")
                frm.MenuTInstData.PerformClick()
                Assert.Equal("選択したフォルダに問題データがありません", Messages.Last())
                DialogPath = Sample
                frm.MenuTInstData.PerformClick()
                Assert.True(IO.File.Exists(IO.Path.Combine(Bin, "Data", "WORD", "H", "0711", "0711H11.doc")))
                Assert.Contains("sDataDir=" & IO.Path.Combine(Bin, "Data"), IO.File.ReadAllText(IO.Path.Combine(Bin, "CT2007Z1.ini")))
                ClickCell(frm, frm.grdResult, 1, 0)
                Assert.True(CBool(Table(frm.grdResult).Rows(1)(0)))
                ' The option dialog's yes/no question is answered No, which must switch sWpApp to
                ' Ichitaro; the problems document then opens in a window titled JxwApplication,
                ' the type name WpApplication puts on its form.
                Answer = DialogResult.No
                frm.MenuTOption.PerformClick()
                Assert.Contains("sWpApp=Ichitaro", IO.File.ReadAllText(IO.Path.Combine(Bin, "CT2007Z1.ini")))
                frm.MenuEEditDoc.PerformClick()
                Assert.Contains(Application.OpenForms.Cast(Of Form), Function(f) f.Text = "JxwApplication")
                ' The log is cleared so that Opened(3) sees only the three help files.
                IO.File.Delete(OpenLog)
                frm.MenuHAtFirst.PerformClick()
                frm.MenuHTut.PerformClick()
                frm.MenuHPDFManual.PerformClick()
                ' Ordinal order puts the ASCII name first and はじめに before 操作方法, since は has the
                ' lower code point.
                Assert.Equal({"manual.pdf", "はじめに.txt", "操作方法.txt"}, Opened(3).Select(Function(f) IO.Path.GetFileName(f)))
                Assert.True(Opened(3).All(Function(f) IO.File.Exists(f)))
                frm.MenuHVersion.PerformClick()
                Assert.Equal("センターTen2007科目" & vbCrLf & "バージョン 1.0.0.0", Messages.Last())
                frm.MenuExit.PerformClick()
                ' Exit may dispose the form or only hide it, and either passes.
                Assert.True(frm.IsDisposed Or Not frm.Visible)
            End Sub)
    End Sub
End Class
