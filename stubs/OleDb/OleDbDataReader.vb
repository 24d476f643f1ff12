' 代替: System.Data.OleDb.OleDbDataReader(Jet OLE DB 4.0)
' 実行時に結果の全行を読み込んでおき(SQLite の文はすぐ閉じる)、Read で1行ずつ進める。
' 値は列の宣言型で Jet と同じ型にして返す(JetSql.oJetValue)。列名は大文字小文字を区別しない。
Option Strict Off
Option Explicit On

Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly oOrd As New Collections.Generic.Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly oRowS As New Collections.Generic.List(Of Object())
        Private ReadOnly nFldS As Integer
        Private nRow As Integer = -1
        Private bCls As Boolean = False

        Friend Sub New(ByVal oRea As SqliteDataReader)
            nFldS = oRea.FieldCount
            Dim qTyp(nFldS - 1) As String
            For n As Integer = 0 To nFldS - 1
                If Not oOrd.ContainsKey(oRea.GetName(n)) Then oOrd.Add(oRea.GetName(n), n)
                qTyp(n) = If(oRea.GetDataTypeName(n), "").Trim.ToLowerInvariant
            Next
            ' Reads every row into memory here, when the command runs, unlike the OleDb reader,
            ' which fetches rows from the provider only as Read advances.
            While oRea.Read()
                Dim oRow(nFldS - 1) As Object
                For n As Integer = 0 To nFldS - 1
                    oRow(n) = JetSql.oJetValue(oRea.GetValue(n), qTyp(n))
                Next
                oRowS.Add(oRow)
            End While
        End Sub

        Public Function Read() As Boolean
            If bCls Then Throw New InvalidOperationException("データリーダーは閉じられています。")
            If nRow < oRowS.Count Then nRow += 1
            Return (nRow < oRowS.Count)
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim n As Integer
                If Not oOrd.TryGetValue(name, n) Then Throw New IndexOutOfRangeException(name)
                Return Item(n)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                If bCls OrElse nRow < 0 OrElse nRow >= oRowS.Count Then
                    Throw New InvalidOperationException("行にデータがありません。")
                End If
                Return oRowS(nRow)(ordinal)
            End Get
        End Property

        Public ReadOnly Property VisibleFieldCount As Integer
            Get
                Return nFldS
            End Get
        End Property

        Public Sub Close()
            bCls = True
            oRowS.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

End Namespace
