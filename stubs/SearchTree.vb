' スタブ: 作成元の別ライブラリ SearchTreeLib.SearchTree の代わり。
' frmMain が呼ぶのは DataGrid のメンバーだけなので、DataGrid をそのまま継承する。
Namespace Global.SearchTreeLib
    Public Class SearchTree
        Inherits System.Windows.Forms.DataGrid
    End Class
End Namespace
