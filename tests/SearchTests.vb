Imports CT2007Z1

Public Class SearchTests
    ''' <summary>
    ''' This is the number of rows in the table bound to the result grid.
    ''' </summary>
    Private Shared Function Count(ByVal frm As frmMain) As Integer
        Return Table(frm.grdResult).Rows.Count
    End Function

    ''' <summary>
    ''' Each button filters the current result further and adds one step to the search path, taking
    ''' the rows from 12 to 8 to 4 after year, exam and subject.
    ''' </summary>
    <Fact>
    Public Sub BasicSearch_EachButtonNarrowsAndAddsAStep()
        Run(Sub(frm)
                frm.btnJKKatei1.PerformClick()
                Assert.Equal(12, Count(frm))
                ' This checks the year filter on NendoCode, in line with the 2006年度～ step label.
                Assert.True(Table(frm.grdResult).Rows.Cast(Of DataRow).All(Function(r) CInt(r("NendoCode")) >= 2006))
                frm.btnJKShiken1.PerformClick()
                Assert.Equal(8, Count(frm))
                frm.btnJKKamoku2.PerformClick()
                Assert.Equal(4, Count(frm))
                Assert.Equal("全レコード>2006年度～>本試験>日本史Ｂ", SearchPath(frm))
                ' Clearing the conditions goes back to all records. The two memo searches give 6
                ' and 30, which add up to the 36 rows of the full table seen in
                ' SearchPath_ClickBackForwardAndReplace.
                frm.btnClearJoken.PerformClick()
                frm.btnJKMemo1.PerformClick()
                Assert.Equal(6, Count(frm))
                frm.btnClearJoken2.PerformClick()
                frm.btnJKMemo2.PerformClick()
                Assert.Equal(30, Count(frm))
                Assert.Equal("全レコード>メモなし", SearchPath(frm))
            End Sub)
    End Sub

    ''' <summary>
    ''' A search with no hit shows one message and leaves the result, the path, the stored WHERE
    ''' text and the history count as they were after the first step.
    ''' </summary>
    <Fact>
    Public Sub NoHit_SaysSoAndKeepsThePreviousStep()
        Run(Sub(frm)
                frm.btnJKKatei1.PerformClick()
                frm.btnJKKatei3.PerformClick()
                Assert.Equal(New String() {"該当するデータが１件もありません"}, Messages.ToArray())
                Assert.Equal(12, Count(frm))
                Assert.Equal("全レコード>2006年度～", SearchPath(frm))
                Assert.Equal("NendoCode>=2006", pb_sSQLstringWhere)
                Assert.Equal(1, pb_iSQLHistoryCount)
                ' The next button still narrows from the kept step: out of its 12 rows, Shiken2
                ' gives 4, where Shiken1 gave 8.
                frm.btnJKShiken2.PerformClick()
                Assert.Equal(4, Count(frm))
            End Sub)
    End Sub

    <Fact>
    Public Sub CategorySearch_ListsFillEachOtherAndNotInverts()
        Run(Sub(frm)
                ' These category names are expected under 古代; a hit must carry one of them in
                ' columns 5 to 9, the five indexes that Enumerable.Range(5, 5) yields.
                Dim kodai As String() = {"縄文文化", "古墳文化", "大化改新", "平城京"}
                frm.TabCtrKensakuJoken.SelectedIndex = 1
                ' Selecting the first top category fills the middle list with just its two middle
                ' categories.
                frm.lboxJKDaibunrui.SetSelected(0, True)
                Assert.Equal(New String() {"原始・古墳", "律令国家"}, frm.lboxJKCyubunrui.Items.Cast(Of String).ToArray())
                frm.btnJKMondaiNaiyoExec.PerformClick()
                Dim iHit As Integer = Count(frm)
                Assert.True(iHit > 0)
                ' r(c) & "" turns DBNull into an empty string, so empty category columns can be
                ' compared.
                Assert.True(Table(frm.grdResult).Rows.Cast(Of DataRow).All(Function(r) Enumerable.Range(5, 5).Any(Function(c) kodai.Contains(r(c) & ""))))
                Assert.Equal("全レコード>古代", SearchPath(frm))
                frm.btnClearJoken.PerformClick()
                ' The NOT label's private click handler is invoked directly to switch the next
                ' search to negation.
                CallPrivate(frm, "lblJKMondaiNaiyouNot_Click", frm, EventArgs.Empty)
                frm.lboxJKDaibunrui.SetSelected(0, True)
                frm.btnJKMondaiNaiyoExec.PerformClick()
                ' The negated search must return every row the plain one did not: of 36 rows in
                ' all, iHit hits leave 36 - iHit.
                Assert.Equal(36 - iHit, Count(frm))
                Assert.Equal("全レコード>NOT(古代)", SearchPath(frm))
            End Sub)
    End Sub

    <Fact>
    Public Sub CategorySearch_MultiSelectIsOr_AndSmallLevel()
        Run(Sub(frm)
                frm.TabCtrKensakuJoken.SelectedIndex = 1
                frm.lboxJKDaibunrui.SetSelected(0, True)
                ' Two top categories are joined with " + " in the path, and each row must match a
                ' name from either list, which is an OR.
                frm.lboxJKDaibunrui.SetSelected(1, True)
                frm.btnJKMondaiNaiyoExec.PerformClick()
                Assert.Equal("全レコード>古代 + 中世", SearchPath(frm))
                Dim names As String() = {"縄文文化", "古墳文化", "大化改新", "平城京", "鎌倉幕府", "元寇", "室町幕府", "応仁の乱"}
                Assert.True(Table(frm.grdResult).Rows.Cast(Of DataRow).All(Function(r) Enumerable.Range(5, 5).Any(Function(c) names.Contains(r(c) & ""))), "OR")
                frm.btnClearJoken.PerformClick()
                ' With the top, middle and small levels all chosen, only the smallest selection,
                ' 元寇, names the step, and every row must carry 元寇; on failure the message lists
                ' column 5 of each row.
                frm.lboxJKDaibunrui.SetSelected(1, True)
                frm.lboxJKCyubunrui.SetSelected(0, True)
                frm.lboxJKSyoubunrui.SetSelected(1, True)
                frm.btnJKMondaiNaiyoExec.PerformClick()
                Assert.Equal("全レコード>元寇", SearchPath(frm))
                Assert.True(Table(frm.grdResult).Rows.Cast(Of DataRow).All(Function(r) Enumerable.Range(5, 5).Any(Function(c) r(c) & "" = "元寇")), String.Join(",", Table(frm.grdResult).Rows.Cast(Of DataRow).Select(Function(r) r(5))))
            End Sub)
    End Sub

    <Fact>
    Public Sub YearSearch_RunLabelAndAllOnOff()
        Run(Sub(frm)
                frm.TabCtrKensakuJoken.SelectedIndex = 2
                ' Years 1990 to 1992 are consecutive and become one range, while 1995 stands alone
                ' after "・", giving 90年～92年・95年.
                frm.chkJKNendo1990.Checked = True
                frm.chkJKNendo1991.Checked = True
                frm.chkJKNendo1992.Checked = True
                frm.chkJKNendo1995.Checked = True
                frm.btnJKNendoExec.PerformClick()
                Assert.Equal(8, Count(frm))
                Assert.Equal("全レコード>90年～92年・95年", SearchPath(frm))
                ' All on and all off must reach both the first and the last year check box.
                frm.btnJKNendoAllOn.PerformClick()
                Assert.True(frm.chkJKNendo2007.Checked And frm.chkJKNendo1990.Checked)
                frm.btnJKNendoAllOff.PerformClick()
                Assert.False(frm.chkJKNendo2007.Checked Or frm.chkJKNendo1995.Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub FreeWord_EachTargetAndKeywordHistory()
        Run(Sub(frm)
                ' With the default target, a hit must contain the word in 問文 or 問題内容, and the word
                ' goes to the top of the keyword list.
                frm.cboFreeWord.Text = "元寇"
                frm.btnGo.PerformClick()
                Assert.True(Count(frm) > 0)
                Assert.True(Table(frm.grdResult).Rows.Cast(Of DataRow).All(Function(r) (r("問文") & "").Contains("元寇") Or (r("問題内容") & "").Contains("元寇")))
                Assert.Equal("全レコード>問題文 [元寇]", SearchPath(frm))
                Assert.Equal("元寇", frm.cboFreeWord.Items(0))
                frm.btnClearJoken.PerformClick()
                frm.rdoMemo.Checked = True
                frm.cboFreeWord.Text = "頻出"
                frm.btnGo.PerformClick()
                Assert.Equal(2, Count(frm))
                frm.btnClearJoken.PerformClick()
                ' The category target matches inside columns 5 to 9 and labels the step 検索分類名.
                frm.rdoBunrui.Checked = True
                frm.cboFreeWord.Text = "鎌倉"
                frm.btnGo.PerformClick()
                Assert.True(Table(frm.grdResult).Rows.Cast(Of DataRow).All(Function(r) Enumerable.Range(5, 5).Any(Function(c) (r(c) & "").Contains("鎌倉"))))
                Assert.Equal("全レコード>検索分類名 [鎌倉]", SearchPath(frm))
                ' Choosing 50-on order must leave the keyword list sorted by ordinal comparison.
                frm.rdo50OnJun.Checked = True
                Dim sItems As String() = frm.cboFreeWord.Items.Cast(Of String).ToArray()
                Assert.Equal(sItems.OrderBy(Function(s) s, StringComparer.Ordinal).ToArray(), sItems)
                ' A keyword made only of spaces adds no step, so the path stays as it was.
                frm.cboFreeWord.Text = "   "
                frm.btnGo.PerformClick()
                Assert.Equal("全レコード>検索分類名 [鎌倉]", SearchPath(frm))
            End Sub)
    End Sub

    <Fact>
    Public Sub FreeWord_KeepsTheNewest20Keywords()
        Run(Sub(frm)
                For i As Integer = 1 To 21
                    ' The pause makes 語21 at least 1.1 s later than the other twenty, so it is the
                    ' single newest entry when the list is cut to 20.
                    If i = 21 Then Threading.Thread.Sleep(1100)
                    frm.cboFreeWord.Text = "語" & i
                    frm.btnGo.PerformClick()
                Next
                Assert.Equal(20, frm.cboFreeWord.Items.Count)
                Assert.Equal("語21", frm.cboFreeWord.Items(0))
                Assert.DoesNotContain("江戸", frm.cboFreeWord.Items.Cast(Of String))
            End Sub)
    End Sub

    <Fact>
    Public Sub SearchPath_ClickBackForwardAndReplace()
        Run(Sub(frm)
                frm.btnJKKatei1.PerformClick()
                frm.btnJKShiken1.PerformClick()
                ' Back returns to the year step with its 12 rows, and Forward then restores the
                ' exam step's 8.
                frm.btnJKBack.PerformClick()
                Assert.Equal(12, Count(frm))
                Assert.Equal("全レコード>2006年度～", SearchPath(frm))
                frm.btnJKForward.PerformClick()
                Assert.Equal(8, Count(frm))
                ' 見出し「全レコード」をクリック (本物のクリックと同じく、行の無いサーチツリーが先にフォーカスを受ける)
                frm.grdSearchTree.Select()
                ' The point (5, 5) lies in the first header cell, 全レコード, and clicking it goes back
                ' to the whole table of 36 rows.
                CallPrivate(frm, "grdSearchTree_MouseDown", frm.grdSearchTree, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                CallPrivate(frm, "grdSearchTree_MouseUp", frm.grdSearchTree, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                Assert.Equal(36, Count(frm))
                Assert.Equal("全レコード", SearchPath(frm))
                frm.btnJKForward.PerformClick()
                ' From the year step, a new condition replaces the later 本試験 step, so Forward has
                ' nothing left to reach and the count stays at 4.
                frm.btnJKShiken2.PerformClick()
                Assert.Equal("全レコード>2006年度～>追試験", SearchPath(frm))
                Assert.Equal(4, Count(frm))
                frm.btnJKForward.PerformClick()
                Assert.Equal(4, Count(frm))
                ' Back2 followed by Back leads back to the full table.
                frm.btnJKBack2.PerformClick()
                frm.btnJKBack.PerformClick()
                Assert.Equal(36, Count(frm))
            End Sub)
    End Sub
End Class
