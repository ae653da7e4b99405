' Part of the SQL Server stand-in (see Program.vb): the T-SQL in the pages' statements that
' PostgreSQL lacks, and the result names as the query spells them.
Friend Module SqlText
    ' TOP (100) PERCENT is all rows; [name] becomes "name"; @name becomes $1, $2 ... in the order
    ' of first use, matched without regard to case. String literals stay as they are.
    Function ToPostgres(sql As String, order As List(Of String)) As String
        sql = Regex.Replace(sql, "\bTOP\s*\(\s*100\s*\)\s*PERCENT\b", "", RegexOptions.IgnoreCase)
        Return Regex.Replace(sql, "'(?:[^']|'')*'|""[^""]*""|\[((?:[^\]]|\]\])*)\]|@(\w+)",
            Function(m)
                If m.Groups(1).Success Then Return """" & m.Groups(1).Value.Replace("]]", "]").Replace("""", """""") & """"
                If Not m.Groups(2).Success Then Return m.Value
                Dim i = order.FindIndex(Function(n) n.Equals(m.Groups(2).Value, StringComparison.OrdinalIgnoreCase))
                If i < 0 Then
                    order.Add(m.Groups(2).Value)
                    i = order.Count - 1
                End If
                Return "$" & (i + 1)
            End Function)
    End Function

    ' PostgreSQL folds unquoted names to lower case; SQL Server answers with the query's spelling.
    Function Spelling(sql As String, name As String) As String
        For Each m As Match In Regex.Matches(sql, "\[([^\]]*)\]|[A-Za-z_]\w*")
            Dim word = If(m.Groups(1).Success, m.Groups(1).Value, m.Value)
            If word.Equals(name, StringComparison.OrdinalIgnoreCase) Then Return word
        Next
        Return name
    End Function
End Module
