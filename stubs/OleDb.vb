' スタブ: OLE DB (Jet エンジン) の代わり。Mono の System.Data.OleDb は動かないため、
' frmMain と mdlCommon が呼ぶメンバーだけを持ち、実際の処理は SQLite (Mono.Data.Sqlite) に渡す。
' Jet の SQL を SQLite で動くように書き換える: 位置指定の ? パラメータ、RIGHT(x,n)、
' 引数 1 つの ISNULL(x)、保存クエリ (ビュー) は Jet と同じくその結合に展開する。
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer] = 3
        VarWChar = 202
    End Enum

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
        Public Sub New(ByVal sName As String, ByVal oValue As Object)
            ParameterName = sName
            Value = oValue
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits Collections.ObjectModel.Collection(Of OleDbParameter)
        ''' <summary>
        ''' The OleDbType argument is ignored and the new parameter gets no type, unlike OleDb,
        ''' where it sets the parameter's OleDbType.
        ''' </summary>
        Public Overloads Function Add(ByVal sName As String, ByVal iType As OleDbType) As OleDbParameter
            Dim p As New OleDbParameter(sName, Nothing)
            Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbConnection
        Implements IDisposable
        Public Property ConnectionString As String
        Friend Inner As SqliteConnection

        Public Sub Open()
            Dim sFile As String = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            ' Only Data Source is read and the Provider is ignored. SQLite creates a missing file
            ' on open, unlike Jet, which fails on a file that does not exist; CreateDBConnStr
            ' depends on this to build a new database.
            Inner = New SqliteConnection("Data Source=" & sFile & ";Version=3")
            Inner.Open()
        End Sub

        Public Sub Close()
            If Inner IsNot Nothing Then Inner.Dispose()
            Inner = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal sSql As String, ByVal oConn As OleDbConnection)
            CommandText = sSql
            Connection = oConn
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = MakeCommand()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ' Jet の SQL を SQLite のコマンドにする (接続は開いていること)
        Friend Function MakeCommand() As SqliteCommand
            ' A command whose connection was never opened fails here with a
            ' NullReferenceException, unlike OleDb, which throws InvalidOperationException for a
            ' closed connection.
            Dim cmd As SqliteCommand = Connection.Inner.CreateCommand()
            cmd.CommandText = ToSqlite(CommandText)
            For Each p As OleDbParameter In Parameters
                cmd.Parameters.Add(New SqliteParameter With {.Value = If(p.Value, DBNull.Value)})
            Next
            Return cmd
        End Function

        Private Function ToSqlite(ByVal s As String) As String
            '保存クエリ (ビュー) は結合をその場に展開する
            For Each m As Match In Regex.Matches(s, "\bFROM\s+(\w+)", RegexOptions.IgnoreCase)
                Using q As SqliteCommand = Connection.Inner.CreateCommand()
                    q.CommandText = "SELECT sql FROM sqlite_master WHERE type='view' AND name=?"
                    q.Parameters.Add(New SqliteParameter With {.Value = m.Groups(1).Value})
                    Dim sView As String = TryCast(q.ExecuteScalar(), String)
                    If sView IsNot Nothing Then
                        Dim iFrom As Integer = Regex.Match(sView, "\bFROM\s", RegexOptions.IgnoreCase).Index
                        s = s.Replace(m.Value, sView.Substring(iFrom))
                    End If
                End Using
            Next
            s = JetFunction(s, "RIGHT", Function(a) "CAST(substr(" & a(0) & ",-(" & a(1) & ")) AS TEXT)")
            Return JetFunction(s, "ISNULL", Function(a) "((" & a(0) & ") IS NULL)")
        End Function

        ' 関数呼び出し sName(引数, ...) を括弧の対応を見て探し、f の結果に置き換える
        Private Shared Function JetFunction(ByVal s As String, ByVal sName As String, ByVal f As Func(Of List(Of String), String)) As String
            Dim m As Match = Regex.Match(s, "\b" & sName & "\s*\(", RegexOptions.IgnoreCase)
            While m.Success
                Dim args As New List(Of String)
                Dim i As Integer = m.Index + m.Length
                Dim iStart As Integer = i
                Dim iDepth As Integer = 1
                Do
                    Select Case s(i)
                        Case "("c : iDepth += 1
                        Case ")"c : iDepth -= 1
                        Case "'"c : i = s.IndexOf("'"c, i + 1)
                        Case ","c
                            If iDepth = 1 Then args.Add(s.Substring(iStart, i - iStart)) : iStart = i + 1
                    End Select
                    i += 1
                Loop While iDepth > 0
                args.Add(s.Substring(iStart, i - 1 - iStart))
                s = s.Substring(0, m.Index) & f(args) & s.Substring(i)
                m = Regex.Match(s, "\b" & sName & "\s*\(", RegexOptions.IgnoreCase)
            End While
            Return s
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New(ByVal sSql As String, ByVal oConn As OleDbConnection)
            SelectCommand = New OleDbCommand(sSql, oConn)
        End Sub

        ' 接続が閉じていれば開いて、終わったら閉じる (ADO.NET と同じ)
        Public Function Fill(ByVal ds As DataSet, ByVal sTable As String) As Integer
            Dim oConn As OleDbConnection = SelectCommand.Connection
            Dim bOpened As Boolean = oConn.Inner Is Nothing
            If bOpened Then oConn.Open()
            Try
                Using cmd As SqliteCommand = SelectCommand.MakeCommand()
                    Using da As New SqliteDataAdapter(cmd)
                        Return da.Fill(ds, sTable)
                    End Using
                End Using
            Finally
                If bOpened Then oConn.Close()
            End Try
        End Function
    End Class

End Namespace
