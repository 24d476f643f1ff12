' 代替: System.Data.OleDb.OleDbCommand / OleDbParameterCollection / OleDbParameter(Jet OLE DB 4.0)
' CommandText(Jet SQL)を JetSql で SQLite の SQL に直して、接続の SQLite ファイルに対して実行する。
' パラメーターは OLE DB と同じく名前を使わず、追加した順に ? へ結び付ける。
Option Strict Off
Option Explicit On

Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly oPrmS As New OleDbParameterCollection

        Public Property Connection As OleDbConnection
        Public Property CommandText As String = ""
        ''' <summary>
        ''' CommandType is stored but never read, so every command runs as SQL text, whereas
        ''' OleDbCommand handles StoredProcedure and TableDirect differently.
        ''' </summary>
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Transaction As OleDbTransaction    'SQLite のトランザクションは接続単位なので、接続の分がそのまま効く

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return oPrmS
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Using oCmd As SqliteCommand = oSqlCommand()
                Return oCmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Using oCmd As SqliteCommand = oSqlCommand()
                Using oRea As SqliteDataReader = oCmd.ExecuteReader()
                    Return New OleDbDataReader(oRea)
                End Using
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Dim oRea As OleDbDataReader = ExecuteReader()
            If Not oRea.Read() OrElse oRea.VisibleFieldCount = 0 Then Return Nothing
            Return oRea.Item(0)
        End Function

        ''' <summary>
        ''' OLE DB の Dispose はコマンドを使えなくしない(同じコマンドを続けて使う呼び出し元がある)
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Private Function oSqlCommand() As SqliteCommand
            ' Transaction is never checked against the connection, so a command without one runs
            ' inside the connection's open transaction, where OleDbCommand throws
            ' InvalidOperationException.
            If Connection Is Nothing OrElse Connection.oSqlCon Is Nothing Then
                Throw New InvalidOperationException("接続が開いていません。")
            End If
            Dim nPrmS As Integer = 0
            Dim oCmd As SqliteCommand = Connection.oSqlCon.CreateCommand()
            oCmd.CommandText = JetSql.qTranslate(If(CommandText, ""), nPrmS)
            If oPrmS.Count < nPrmS Then
                oCmd.Dispose()
                Throw New InvalidOperationException("1 つ以上の必要なパラメーターに値が設定されていません。")
            End If
            For n As Integer = 0 To nPrmS - 1
                Dim oPrm As New SqliteParameter
                oPrm.ParameterName = "@p" & n.ToString
                oPrm.Value = If(oPrmS(n).Value, DBNull.Value)
                oCmd.Parameters.Add(oPrm)
            Next
            Return oCmd
        End Function

    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly oLst As New Collections.Generic.List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim oPrm As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            oLst.Add(oPrm)
            Return oPrm
        End Function

        Public Sub Clear()
            oLst.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return oLst.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return oLst(index)
            End Get
        End Property
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String = ""
        Public Property Value As Object
    End Class

End Namespace
