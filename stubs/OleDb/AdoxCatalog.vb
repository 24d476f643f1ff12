' 代替: ADOX.Catalog(COM、Jet の .mdb を作る)— MdbHelper.CreateDatabase だけが使う。
' Create(接続文字列) は Data Source のパスに空の SQLite ファイルを作る(System.Data.OleDb の置き換えが開く形)。
' 既にあれば Jet と同じ文言の COMException を投げる。作ったファイルへの接続は、ADOX と同じく ActiveConnection に開いたまま残る。
Option Strict Off
Option Explicit On

Imports Mono.Data.Sqlite

Namespace Global.ADOX

    Public Class Catalog

        Public Property ActiveConnection As SqliteConnection

        Public Function Create(ByVal connectString As String) As Object
            Dim qFil As String = Global.System.Data.OleDb.JetSql.qDataSource(connectString)
            If Global.System.IO.File.Exists(qFil) Then
                Throw New Global.System.Runtime.InteropServices.COMException("データベースは既に存在しています。")
            End If
            '** 開くと空のデータベースファイルができる
            ActiveConnection = New SqliteConnection("Data Source=" & qFil)
            ActiveConnection.Open()
            Return ActiveConnection
        End Function

    End Class

End Namespace
