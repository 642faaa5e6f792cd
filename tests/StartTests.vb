Imports CT2007Z1

Public Class StartTests
    <Fact>
    Public Sub Start_ShowsQuestionsCategoriesAndHistory()
        ' With no settings text, the form starts with 36 result rows and the record label shows
        ' that count. It also lists three categories and two history dates with child nodes, fills
        ' two free-word entries, and shows no message.
        Run(Sub(frm)
                Assert.Equal(36, Table(frm.grdResult).Rows.Count)
                Assert.Equal("36", frm.lblRecords.Text)
                Assert.Equal(New String() {"古代", "中世", "近世"}, frm.lboxJKDaibunrui.Items.Cast(Of String).ToArray())
                Assert.Equal(New String() {"2007/04/10", "2007/05/01"}, frm.tvHistory.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
                Assert.Equal("一学期小テスト", frm.tvHistory.Nodes(0).Nodes(0).Text)
                Assert.Equal("2", frm.tvHistory.Nodes(0).Nodes(1).Text)
                Assert.Equal(New String() {"江戸", "鎌倉"}, frm.cboFreeWord.Items.Cast(Of String).ToArray())
                Assert.Empty(Messages)
            End Sub)
    End Sub
End Class
