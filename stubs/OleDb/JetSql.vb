' 代替: Jet OLE DB 4.0 の SQL 方言 — System.Data.OleDb の置き換え(SQLite)が送る前に SQLite の SQL へ直す。
' 直すのはこのプログラムが送る分だけ(outside_api.md 4 節):
'   ?            → @p0,@p1,…(位置で結び付ける)
'   True/False   → -1/0(Jet の Yes/No と同じ値。並び順も Jet と同じになる)
'   MOD          → %
'   /            → *1.0/(Jet の / は常に小数の割り算)
'   LIKE'…'      → [[]、[_]、[%] の待避を ESCAPE '\' に直す
'   CREATE TABLE → nchar(n)/ntext 列に COLLATE NOCASE(Jet の文字比較は大文字小文字を区別しない)
' 'リテラル' と [名前] の中はそのまま。[x]DESC、LIKE'…'(空白なし)、BETWEEN、NULL は SQLite でもそのまま通る。
' 読み出した値は列の宣言型で Jet と同じ型に戻す(bit→Boolean、int→Integer、double→Double、nchar/ntext→String)。
Option Strict Off
Option Explicit On

Imports System.Text

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetSql

        ''' <summary>
        ''' 接続文字列から Data Source のファイル名を取り出す(\ はこの OS の区切りに直す)
        ''' </summary>
        Friend Shared Function qDataSource(ByVal qConStr As String) As String
            Dim qRet As String = ""
            For Each qPrt As String In If(qConStr, "").Split(";"c)
                Dim nEqu As Integer = qPrt.IndexOf("="c)
                If nEqu > 0 AndAlso String.Equals(qPrt.Substring(0, nEqu).Trim, "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    qRet = qPrt.Substring(nEqu + 1).Trim
                End If
            Next
            If IO.Path.DirectorySeparatorChar <> "\"c Then qRet = qRet.Replace("\"c, IO.Path.DirectorySeparatorChar)
            Return qRet
        End Function

        ''' <summary>
        ''' Jet SQL → SQLite SQL
        ''' </summary>
        ''' <param name="qJet">Jet SQL</param>
        ''' <param name="nRetPrmS">? の数</param>
        Friend Shared Function qTranslate(ByVal qJet As String, ByRef nRetPrmS As Integer) As String
            Dim oSb As New StringBuilder
            Dim bCre As Boolean = qJet.TrimStart.StartsWith("CREATE TABLE", StringComparison.OrdinalIgnoreCase)
            Dim qWrdLst As String = ""          '直前の語(空白だけを挟んだもの)
            Dim n As Integer = 0
            Dim nLen As Integer = qJet.Length

            nRetPrmS = 0
            Do While n < nLen
                Dim c As Char = qJet(n)
                If c = "'"c Then
                    '** 'リテラル'('' は中の ')
                    Dim nEnd As Integer = n + 1
                    Do While nEnd < nLen
                        If qJet(nEnd) = "'"c Then
                            If nEnd + 1 < nLen AndAlso qJet(nEnd + 1) = "'"c Then
                                nEnd += 2
                                Continue Do
                            End If
                            Exit Do
                        End If
                        nEnd += 1
                    Loop
                    Dim qLit As String = qJet.Substring(n + 1, Math.Min(nEnd, nLen) - n - 1)
                    If qWrdLst = "LIKE" Then
                        oSb.Append(qLikePattern(qLit))
                    Else
                        oSb.Append("'").Append(qLit).Append("'")
                    End If
                    n = nEnd + 1
                    qWrdLst = ""
                ElseIf c = "["c Then
                    '** [名前]
                    Dim nEnd As Integer = qJet.IndexOf("]"c, n)
                    If nEnd < 0 Then nEnd = nLen - 1
                    oSb.Append(qJet, n, nEnd - n + 1)
                    n = nEnd + 1
                    qWrdLst = ""
                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c Then
                    '** 語
                    Dim nEnd As Integer = n
                    Do While nEnd < nLen AndAlso (Char.IsLetterOrDigit(qJet(nEnd)) OrElse qJet(nEnd) = "_"c)
                        nEnd += 1
                    Loop
                    Dim qWrd As String = qJet.Substring(n, nEnd - n)
                    n = nEnd
                    qWrdLst = qWrd.ToUpperInvariant
                    Select Case qWrdLst
                        Case "TRUE" : oSb.Append("-1")
                        Case "FALSE" : oSb.Append("0")
                        ' SQLite's % turns both operands into integers by dropping the fraction,
                        ' while Jet's MOD rounds them, so 5.7 MOD 2 is 0 in Jet (6 mod 2) but 5.7
                        ' % 2 is 1 here.
                        Case "MOD" : oSb.Append("%")
                        Case "NTEXT"
                            oSb.Append(qWrd)
                            ' SQLite's NOCASE folds only the ASCII letters A to Z, so other
                            ' letters, such as accented ones, still compare by case here, unlike
                            ' in Jet.
                            If bCre Then oSb.Append(" COLLATE NOCASE")
                        Case "NCHAR"
                            oSb.Append(qWrd)
                            If bCre Then
                                '(n) まで写してから
                                Dim nPar As Integer = qJet.IndexOf(")"c, n)
                                If nPar >= 0 AndAlso qJet.Substring(n, nPar - n).Trim.StartsWith("(") Then
                                    oSb.Append(qJet, n, nPar - n + 1)
                                    n = nPar + 1
                                End If
                                oSb.Append(" COLLATE NOCASE")
                            End If
                        Case Else : oSb.Append(qWrd)
                    End Select
                ElseIf c = "?"c Then
                    oSb.Append("@p").Append(nRetPrmS)
                    nRetPrmS += 1
                    n += 1
                    qWrdLst = ""
                ElseIf c = "/"c Then
                    oSb.Append("*1.0/")
                    n += 1
                    qWrdLst = ""
                Else
                    oSb.Append(c)
                    n += 1
                    If Not Char.IsWhiteSpace(c) Then qWrdLst = ""
                End If
            Loop

            Return oSb.ToString
        End Function

        ''' <summary>
        ''' LIKE の 'パターン':Jet の [x](1文字の待避)を ESCAPE '\' の形に直す
        ''' </summary>
        Private Shared Function qLikePattern(ByVal qLit As String) As String
            Dim oSb As New StringBuilder
            Dim bEsc As Boolean = False
            Dim n As Integer = 0
            Do While n < qLit.Length
                Dim c As Char = qLit(n)
                ' Only a three-character [x] is rewritten; a longer bracket such as [a-c] is
                ' copied as it is, and SQLite's LIKE matches it as literal characters, where Jet
                ' reads it as a character list.
                If c = "["c AndAlso n + 2 < qLit.Length AndAlso qLit(n + 2) = "]"c Then
                    Dim x As Char = qLit(n + 1)
                    If x = "%"c OrElse x = "_"c OrElse x = "\"c Then oSb.Append("\"c) : bEsc = True
                    oSb.Append(x)
                    n += 3
                ElseIf c = "\"c Then
                    oSb.Append("\\")
                    bEsc = True
                    n += 1
                Else
                    oSb.Append(c)
                    n += 1
                End If
            Loop
            If bEsc Then Return "'" & oSb.ToString & "' ESCAPE '\'"
            Return "'" & oSb.ToString & "'"
        End Function

        ''' <summary>
        ''' SQLite から読んだ値を、列の宣言型で Jet が返す型に直す
        ''' </summary>
        ''' <param name="oVal">SQLite の値</param>
        ''' <param name="qTyp">列の宣言型(小文字。式の列は "")</param>
        Friend Shared Function oJetValue(ByVal oVal As Object, ByVal qTyp As String) As Object
            If oVal Is Nothing OrElse TypeOf oVal Is DBNull Then Return DBNull.Value
            If qTyp.StartsWith("bit", StringComparison.Ordinal) Then
                If TypeOf oVal Is Boolean Then Return oVal
                Return (Convert.ToDouble(oVal) <> 0)
            ElseIf qTyp.StartsWith("int", StringComparison.Ordinal) Then
                Return CInt(oVal)
            ElseIf qTyp.StartsWith("double", StringComparison.Ordinal) Then
                Return CDbl(oVal)
            ElseIf qTyp.StartsWith("nchar", StringComparison.Ordinal) OrElse qTyp.StartsWith("ntext", StringComparison.Ordinal) Then
                Return oVal.ToString
            ElseIf TypeOf oVal Is Long AndAlso CLng(oVal) >= Integer.MinValue AndAlso CLng(oVal) <= Integer.MaxValue Then
                '** COUNT(*) など(Jet は Long = Integer)
                Return CInt(oVal)
            End If
            Return oVal
        End Function

    End Class

End Namespace
