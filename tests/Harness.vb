' テスト用: frmMain を 1 本の UI スレッドで動かし、メッセージボックスとダイアログを閉じて記録する
Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading
Imports CT2007Z1

Public Module Harness
    ''' <summary>
    ''' These are the work items for the UI thread; each Run adds one, and they execute one at a
    ''' time in arrival order.
    ''' </summary>
    Private ReadOnly pv_queue As New BlockingCollection(Of Action)
    ''' <summary>
    ''' The thread is created by the first Run and then reused, so every test shares one STA thread
    ''' and its message loop.
    ''' </summary>
    Private pv_thread As Thread
    ''' <summary>
    ''' CloseDialogs fills this list and each Run clears it; when a test fails, its contents are put
    ''' into the exception text.
    ''' </summary>
    Public Messages As New List(Of String)     '閉じたメッセージボックスの本文
    ''' <summary>
    ''' CloseDialogs uses this value for one box only and then sets it back to 0.
    ''' </summary>
    Public Answer As DialogResult               '次のメッセージボックスの答え (0 は既定)
    ''' <summary>
    ''' This value and WizardName stay set after use, so every later dialog in the same test gets
    ''' the same path or name until the next Run resets them.
    ''' </summary>
    Public DialogPath As String                 '次のファイル/フォルダ ダイアログで選ぶパス (Nothing はキャンセル)
    Public WizardName As String                 'テスト作成のセット名 (Nothing はキャンセル)
    Public OpenLog As String = IO.Path.Combine(IO.Path.GetTempPath(), "ct2007z1-open.log")
    Public Bin As String = IO.Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
    ''' <summary>
    ''' Sample is four folders above the build output folder.
    ''' </summary>
    Public Sample As String = IO.Path.GetFullPath(IO.Path.Combine(Bin, "..", "..", "..", "..", "sample"))

    ' 各テストの本体を UI スレッドで実行する (新しい DB と設定の frmMain を渡す)
    Public Sub Run(ByVal body As Action(Of frmMain), Optional ByVal sSettings As String = "sDataDir=" & vbLf & "sTempDir=Template" & vbLf & "sWpApp=Word" & vbLf & "sSubjectCodeSub=H")
        If pv_thread Is Nothing Then Start()
        Dim err As Exception = Nothing
        Dim done As New ManualResetEventSlim
        ' Setup, body and clean-up all run on the UI thread; an exception from the body is kept in
        ' err, so the forms are still disposed and done is still set.
        pv_queue.Add(Sub()
                         Dim frm As frmMain = Nothing
                         Try
                             Messages.Clear() : Answer = 0 : DialogPath = Nothing : WizardName = Nothing
                             ' Each test starts with no database file, no open log and an ini
                             ' holding exactly sSettings.
                             IO.File.Delete(IO.Path.Combine(Bin, "CT2007Z1.db"))
                             IO.File.Delete(OpenLog)
                             IO.File.WriteAllText(IO.Path.Combine(Bin, "CT2007Z1.ini"), sSettings)
                             frm = New frmMain
                             frm.Show()
                             ' One DoEvents pass lets the shown form handle its pending messages
                             ' before the body acts on it.
                             Application.DoEvents()
                             body(frm)
                         Catch ex As Exception
                             err = ex
                         End Try
                         ' ToArray takes a copy because disposing a form removes it from OpenForms
                         ' during the loop; this also closes any dialog that a failed test left
                         ' open.
                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                             f.Dispose()
                         Next
                         done.Set()
                     End Sub)
        ' The caller blocks until the UI thread finishes; a failure is rethrown here with the
        ' recorded message texts, joined by " | ", ahead of the original exception.
        done.Wait()
        If err IsNot Nothing Then Throw New Exception(String.Join(" | ", Messages) & vbLf & err.ToString())
    End Sub

    Private Sub Start()
        ' Mono のファイルダイアログは前回のフォルダを ~/.mono/mwf_config に覚え、そのフォルダ (消えた
        ' 複製の sample など) が無いと無い Desktop を開こうとしてエラー画面で止まるので、覚えを消しておく
        IO.File.Delete(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mono", "mwf_config"))
        ' 開くファイルは xdg-open に渡るので、記録するだけの xdg-open を PATH の先に置く
        Dim sDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ct2007z1-bin")
        IO.Directory.CreateDirectory(sDir)
        ' The script appends its first argument to OpenLog, so each opened file becomes one line
        ' for Opened to read.
        IO.File.WriteAllText(IO.Path.Combine(sDir, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & OpenLog & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(sDir, "xdg-open")).WaitForExit()
        ' The script's folder goes first in the colon-separated PATH, so it is found before any
        ' other xdg-open.
        Environment.SetEnvironmentVariable("PATH", sDir & ":" & Environment.GetEnvironmentVariable("PATH"))
        pv_thread = New Thread(Sub()
                                   ' A Windows Forms timer ticks on the thread that created it
                                   ' whenever a message loop runs there, the loop of a modal
                                   ' dialog included, so CloseDialogs can answer boxes shown while
                                   ' a test body waits in ShowDialog.
                                   Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
                                   AddHandler tmr.Tick, AddressOf CloseDialogs
                                   tmr.Start()
                                   ' This blocks until an action is queued and never finishes, so
                                   ' the thread is a background thread to let the process exit.
                                   For Each a As Action In pv_queue.GetConsumingEnumerable()
                                       a()
                                   Next
                               End Sub)
        pv_thread.IsBackground = True
        ' Windows Forms dialogs need an STA thread, and the apartment state must be set before
        ' Start.
        pv_thread.SetApartmentState(ApartmentState.STA)
        pv_thread.Start()
    End Sub

    Private Function Field(ByVal o As Object, ByVal sName As String) As Object
        Dim t As Type = o.GetType()
        ' GetField does not return private fields declared on base classes, so the search climbs
        ' BaseType until the declaring type is reached.
        While t.GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing
            t = t.BaseType
        End While
        Return t.GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    Private Sub CloseDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            Select Case f.GetType().Name
                Case "MessageBoxForm"
                    Messages.Add(CStr(Field(f, "msgbox_text")))
                    Dim buttons As MessageBoxButtons = Field(f, "msgbox_buttons")
                    ' Answer wins when set; otherwise YesNo and YesNoCancel boxes get Yes and all
                    ' others OK, so a YesNoCancel box with Answer 0 closes as Yes.
                    f.DialogResult = If(Answer <> 0, Answer, If(buttons = MessageBoxButtons.YesNo Or buttons = MessageBoxButtons.YesNoCancel, DialogResult.Yes, DialogResult.OK))
                    Answer = 0
                Case "DialogForm"
                    ' The dialog form's owner field holds the dialog component, which tells folder
                    ' dialogs from file dialogs.
                    Dim dlg As Object = Field(f, "owner")
                    If DialogPath Is Nothing Then
                        f.DialogResult = DialogResult.Cancel
                    Else
                        If TypeOf dlg Is FolderBrowserDialog Then
                            dlg.SelectedPath = DialogPath
                            f.DialogResult = DialogResult.OK
                        Else
                            ' For a file dialog, the path is typed into its name box and its own
                            ' open/save button is clicked, so the dialog handles the name as it
                            ' would a user's entry.
                            Field(dlg, "fileNameComboBox").Text = DialogPath
                            Field(dlg, "openSaveButton").PerformClick()
                        End If
                    End If
                Case "frmMakeTestWiz"
                    If WizardName Is Nothing Then
                        f.DialogResult = DialogResult.Cancel
                    Else
                        ' A name fills the wizard's set-name box, and OK confirms it.
                        CType(f, frmMakeTestWiz).txtSetName.Text = WizardName
                        CType(f, frmMakeTestWiz).btnOK.PerformClick()
                    End If
            End Select
        Next
    End Sub

    ' xdg-open に渡ったファイル (n 件になるまで待つ。順不同なので並べ替える)
    Public Function Opened(ByVal n As Integer) As String()
        ' The wait is at most 100 × 50 ms = 5 s, because the script runs in separate processes; if
        ' fewer than n lines arrive, the function returns what exists, so the test's comparison
        ' fails instead of hanging.
        For i As Integer = 1 To 100
            If IO.File.Exists(OpenLog) AndAlso IO.File.ReadAllLines(OpenLog).Length >= n Then Exit For
            Thread.Sleep(50)
        Next
        Return If(IO.File.Exists(OpenLog), IO.File.ReadAllLines(OpenLog), New String() {}).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    ' frmMain の Private なメンバーを呼ぶ
    Public Function CallPrivate(ByVal o As Object, ByVal sName As String, ParamArray args() As Object) As Object
        ' Only non-public instance methods reachable from the object's runtime type are searched,
        ' and args must match the method's parameters.
        Return o.GetType().GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
    End Function

    Public Function Table(ByVal grd As DataGrid) As DataTable
        ' DataSource must be a DataSet, and DataMember must name the table that is bound to the
        ' grid.
        Return CType(grd.DataSource, DataSet).Tables(grd.DataMember)
    End Function

    ' サーチツリーの見出し (表示されている段階)
    Public Function SearchPath(ByVal frm As frmMain) As String
        ' Zero-width columns are hidden steps; the visible header texts are joined with no
        ' separator, so the ">" in the expected paths belongs to the headers themselves.
        Return String.Join("", frm.grdSearchTree.TableStyles(0).GridColumnStyles.Cast(Of DataGridColumnStyle).Where(Function(c) c.Width > 0).Select(Function(c) c.HeaderText))
    End Function

    ' グリッドの行・列のセルでマウスを押して離す
    Public Sub ClickCell(ByVal frm As frmMain, ByVal grd As DataGrid, ByVal iRow As Integer, ByVal iCol As Integer, Optional ByVal btn As MouseButtons = MouseButtons.Left, Optional ByVal iUpRow As Integer = -1)
        ' The press is at iRow and the release at iUpRow, or at iRow when iUpRow is negative (the
        ' default -1); both points are 2 px in from the cell's left edge and halfway down.
        Dim r As Drawing.Rectangle = grd.GetCellBounds(iRow, iCol)
        Dim r2 As Drawing.Rectangle = grd.GetCellBounds(If(iUpRow < 0, iRow, iUpRow), iCol)
        ' The frmMain handlers are found as the grid's Name plus _MouseDown or _MouseUp, so the
        ' control name must match the handler names.
        CallPrivate(frm, grd.Name & "_MouseDown", grd, New MouseEventArgs(btn, 1, r.X + 2, r.Y + r.Height \ 2, 0))
        CallPrivate(frm, grd.Name & "_MouseUp", grd, New MouseEventArgs(btn, 1, r2.X + 2, r2.Y + r2.Height \ 2, 0))
    End Sub
End Module
