' 代替: System.Data.OleDb.OleDbConnection / OleDbTransaction(Jet OLE DB 4.0 の .mdb)
' Jet はここでは動かないので、Data Source の .mdb パスにある SQLite ファイル(Mono.Data.Sqlite)を開く。
' 接続文字列の Provider とパスワードは使わない。Jet と同じく、無いファイルは開かない(作るのは ADOX.Catalog.Create)。
Option Strict Off
Option Explicit On

Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private qConStr As String = ""
        Friend oSqlCon As SqliteConnection = Nothing

        Public Property ConnectionString As String
            Get
                Return qConStr
            End Get
            Set(ByVal value As String)
                ' The string can be changed while the connection is open, and the open file is
                ' kept; OleDbConnection throws InvalidOperationException in that case.
                qConStr = If(value, "")
            End Set
        End Property

        Public Sub Open()
            If oSqlCon IsNot Nothing Then Throw New InvalidOperationException("接続は既に開いています。")
            Dim qFil As String = JetSql.qDataSource(qConStr)
            ' A missing file gives FileNotFoundException here; Jet through OleDbConnection gives
            ' OleDbException instead.
            If Not IO.File.Exists(qFil) Then Throw New IO.FileNotFoundException("ファイル '" & qFil & "' が見つかりません。", qFil)
            Dim oCon As New SqliteConnection("Data Source=" & qFil)
            oCon.Open()
            oSqlCon = oCon
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            If oSqlCon Is Nothing Then Throw New InvalidOperationException("接続が開いていません。")
            Return New OleDbTransaction(oSqlCon.BeginTransaction())
        End Function

        Public Sub Close()
            If oSqlCon Is Nothing Then Exit Sub
            oSqlCon.Close()
            oSqlCon.Dispose()
            oSqlCon = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

    Public Class OleDbTransaction
        Implements IDisposable

        Private oSqlTra As SqliteTransaction

        Friend Sub New(ByVal oTra As SqliteTransaction)
            oSqlTra = oTra
        End Sub

        Public Sub Commit()
            If oSqlTra Is Nothing Then Throw New InvalidOperationException("トランザクションは既に終了しています。")
            oSqlTra.Commit()
            oSqlTra.Dispose()
            oSqlTra = Nothing
        End Sub

        Public Sub Rollback()
            If oSqlTra Is Nothing Then Throw New InvalidOperationException("トランザクションは既に終了しています。")
            oSqlTra.Rollback()
            oSqlTra.Dispose()
            oSqlTra = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            '終わっていなければロールバック(ADO.NET と同じ)
            If oSqlTra Is Nothing Then Exit Sub
            oSqlTra.Dispose()
            oSqlTra = Nothing
        End Sub

    End Class

End Namespace
