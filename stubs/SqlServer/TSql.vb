' Part of the SQL Server stand-in: the T-SQL that SqlClient sends, as PostgreSQL reads it. @names
' become $n in the order of the parameters, names matched without regard to case, and SELECT TOP n
' becomes LIMIT n at the end of the same query level. Text in quotes is left alone.
Imports System.Text
Imports System.Text.RegularExpressions

Friend Module TSql
    ''' <summary>
    ''' Only TOP followed by a bare number is rewritten. TOP (n), TOP n PERCENT and WITH TIES pass
    ''' through unchanged for PostgreSQL to read as they stand.
    ''' </summary>
    Private ReadOnly TopClause As New Regex("\G\s+TOP\s+(\d+)\b", RegexOptions.IgnoreCase)

    Friend Function Translate(sql As String, names As IList(Of String)) As String
        Dim out As New StringBuilder()
        Dim depth As Integer = 0
        Dim limits As New Stack(Of KeyValuePair(Of Integer, String))
        Dim i As Integer = 0
        While i < sql.Length
            Dim c As Char = sql(i)
            Dim j As Integer = i + 1
            If c = "'"c Then
                While j < sql.Length AndAlso Not (sql(j) = "'"c AndAlso (j + 1 = sql.Length OrElse sql(j + 1) <> "'"c))
                    j += If(sql(j) = "'"c, 2, 1)
                End While
                j = Math.Min(j + 1, sql.Length)
                out.Append(sql, i, j - i)
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c Then
                While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                    j += 1
                End While
                Dim word As String = sql.Substring(i, j - i)
                If c = "@"c Then
                    Dim index As Integer = -1
                    For n As Integer = 0 To names.Count - 1
                        If String.Equals(names(n), word.Substring(1), StringComparison.OrdinalIgnoreCase) Then index = n
                    Next
                    If index < 0 Then Throw New InvalidOperationException("Must declare the scalar variable """ & word & """.")
                    out.Append("$").Append(index + 1)
                Else
                    out.Append(word)
                    Dim top As Match = TopClause.Match(sql, j)
                    If word.Equals("SELECT", StringComparison.OrdinalIgnoreCase) AndAlso top.Success Then
                        limits.Push(New KeyValuePair(Of Integer, String)(depth, top.Groups(1).Value))
                        j += top.Length
                    End If
                End If
            Else
                If c = "("c Then depth += 1
                If c = ")"c Then
                    CloseLevel(out, limits, depth)
                    depth -= 1
                End If
                out.Append(c)
            End If
            i = j
        End While
        CloseLevel(out, limits, 0)
        Return out.ToString()
    End Function

    Private Sub CloseLevel(out As StringBuilder, limits As Stack(Of KeyValuePair(Of Integer, String)), depth As Integer)
        While limits.Count > 0 AndAlso limits.Peek().Key = depth
            out.Append(" LIMIT ").Append(limits.Pop().Value)
        End While
    End Sub
End Module
