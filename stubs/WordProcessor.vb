' スタブ: ワープロ (Word の Word.Application、一太郎の JXW.Application) の代わり。
' ワープロ本体は作り直さない。文書をプレーンテキストとして持ち、frmMain と frmMakeTestWiz が
' 呼ぶ操作だけを行う。Documents / Selection / ActiveWindow / TaroLibrary はアプリ自身を返す。
' Visible にすると作業中の文書を簡単な画面に表示し、その文字列を LastText に残す。
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Global.WpStubs

    Public Class WpApplication
        Public Shared LastText As String        '最後に表示した文書

        Private ReadOnly pv_lstDocs As New List(Of Text.StringBuilder)
        Private pv_sClip As String = ""
        Private pv_iStart, pv_iEnd, pv_iAnchor As Integer
        Public Property RangeMode As Integer

        Private ReadOnly Property Doc As Text.StringBuilder
            Get
                Return pv_lstDocs(pv_lstDocs.Count - 1)
            End Get
        End Property

        Public ReadOnly Property Documents As WpApplication
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Selection As WpApplication
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property ActiveWindow As WpApplication
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property TaroLibrary As WpApplication
            Get
                Return Me
            End Get
        End Property

        ' 文書 (雛形からの新規、既存ファイル)。開いた文書が作業中になり、カーソルは先頭
        Public Sub Add(ByVal Template As Object)
            Open(Template)
        End Sub
        Public Sub Open(ByVal FileName As Object, Optional ByVal a2 As Object = Nothing, Optional ByVal a3 As Object = Nothing, Optional ByVal a4 As Object = Nothing, _
                        Optional ByVal a5 As Object = Nothing, Optional ByVal a6 As Object = Nothing, Optional ByVal a7 As Object = Nothing, Optional ByVal a8 As Object = Nothing)
            ' The file is read as plain text and kept as a string, with every optional argument
            ' ignored; Word's Documents.Open parses the document format instead.
            pv_lstDocs.Add(New Text.StringBuilder(IO.File.ReadAllText(CStr(FileName).Replace("\"c, IO.Path.DirectorySeparatorChar))))
            SetRange(0, 0)
        End Sub
        ' 作業中の文書を閉じる (ActiveWindow.Close / TaroLibrary.Quit)
        Public Sub Close()
            pv_lstDocs.RemoveAt(pv_lstDocs.Count - 1)
        End Sub
        Public Sub Quit()
            Close()
        End Sub

        Public Property Visible As Boolean
            Get
                ' This reads True once any instance has set Visible, because LastText is shared;
                ' Word's Visible reports whether that application's own window is shown.
                Return LastText IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                ' Setting False does nothing here, while Word hides its window.
                If Not value Then Exit Property
                LastText = Doc.ToString()
                Dim frm As New Form With {.Text = Me.GetType().Name, .Size = New Drawing.Size(600, 500)}
                frm.Controls.Add(New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Text = LastText})
                frm.Show()
            End Set
        End Property
        ''' <summary>
        ''' The body is empty, so no window is brought to the front, unlike Word's Activate.
        ''' </summary>
        Public Sub Activate()
        End Sub

        ' 選択範囲とカーソル
        Public ReadOnly Property Start As Integer
            Get
                Return pv_iStart
            End Get
        End Property
        Public Sub SetRange(ByVal iStart As Integer, ByVal iEnd As Integer)
            pv_iStart = iStart
            pv_iEnd = iEnd
        End Sub
        ' 見出しの文字列があるところへ (Word の GoTo は名前があるときだけ)
        Public Sub [GoTo](Optional ByVal What As Object = Nothing, Optional ByVal Which As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Name As Object = Nothing)
            If Name IsNot Nothing AndAlso Doc.ToString().IndexOf(CStr(Name)) >= 0 Then SetRange(Doc.ToString().IndexOf(CStr(Name)), Doc.ToString().IndexOf(CStr(Name)))
        End Sub
        Public Sub JumpBookmark(ByVal sName As String)
            [GoTo](, , , sName)
        End Sub
        Public Sub EndKey(Optional ByVal iUnit As Object = Nothing)
            SetRange(Doc.Length, Doc.Length)
        End Sub
        Public Sub JumpEnd()
            EndKey()
        End Sub
        Public Sub HomeKey(Optional ByVal iUnit As Object = Nothing)
            SetRange(0, 0)
        End Sub
        Public Sub JumpStart()
            HomeKey()
        End Sub
        Public Sub Collapse(Optional ByVal iDirection As Integer = 1)
            If iDirection = 0 Then SetRange(pv_iEnd, pv_iEnd) Else SetRange(pv_iStart, pv_iStart)
        End Sub
        ' 前の行の先頭へ
        Public Sub CursorUp()
            StartOfLine()
            Dim iPrev As Integer = If(pv_iStart < 2, 0, Doc.ToString().LastIndexOf(vbLf, pv_iStart - 2) + 1)
            SetRange(iPrev, iPrev)
        End Sub
        Public Sub StartOfLine(Optional ByVal iMode As Object = Nothing)
            Dim iLine As Integer = If(pv_iStart = 0, 0, Doc.ToString().LastIndexOf(vbLf, pv_iStart - 1) + 1)
            SetRange(iLine, iLine)
        End Sub
        Public Sub RangeStart()
            pv_iAnchor = pv_iStart
        End Sub
        Public Sub RangeEnd()
            SetRange(pv_iAnchor, pv_iStart)
        End Sub

        ' 編集
        Public Sub Copy()
            pv_sClip = Doc.ToString(pv_iStart, pv_iEnd - pv_iStart)
        End Sub
        Public Sub Clip()
            Copy()
        End Sub
        Public Sub Paste()
            Doc.Remove(pv_iStart, pv_iEnd - pv_iStart).Insert(pv_iStart, pv_sClip)
            SetRange(pv_iStart + pv_sClip.Length, pv_iStart + pv_sClip.Length)
        End Sub
        ' 選択範囲の後ろに挿入し、選択範囲を広げる
        Public Sub InsertAfter(ByVal sText As String)
            Doc.Insert(pv_iEnd, sText)
            pv_iEnd = pv_iEnd + sText.Length
        End Sub
        ' カーソル位置に挿入し、カーソルはその後ろへ
        Public Sub Insert(ByVal sText As String, Optional ByVal iMode As Object = Nothing)
            Doc.Insert(pv_iStart, sText)
            SetRange(pv_iStart + sText.Length, pv_iStart + sText.Length)
        End Sub
        Public Sub InsertReturn()
            Insert(vbCrLf)
        End Sub
        ' 選択範囲、なければカーソルの後ろの 1 文字を消す
        Public Sub Delete()
            Doc.Remove(pv_iStart, Math.Min(Math.Max(pv_iEnd - pv_iStart, 1), Doc.Length - pv_iStart))
            SetRange(pv_iStart, pv_iStart)
        End Sub
    End Class

    <ProgId("Word.Application")> Public Class WordApplication
        Inherits WpApplication
    End Class

    <ProgId("JXW.Application")> Public Class JxwApplication
        Inherits WpApplication
    End Class

End Namespace
