' Stand-in for SQL Server (part of the SQL Server stand-in in stubs/SqlServer):
' rewrites the few T-SQL forms that the project's SQL and schema use into SQLite's dialect.
Imports System.Text
Imports System.Text.RegularExpressions

Public Module TSql
    ''' <summary>Splits the text into code and 'string literal' pieces; literals keep their quotes.</summary>
    Private Function Pieces(ByVal sql As String) As List(Of String)
        Dim list As New List(Of String)
        Dim i As Integer = 0
        Dim start As Integer = 0
        While i < sql.Length
            If sql(i) = "'"c Then
                list.Add(sql.Substring(start, i - start))
                Dim j As Integer = i + 1
                While j < sql.Length
                    If sql(j) = "'"c Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then
                            j += 2
                            Continue While
                        End If
                        Exit While
                    End If
                    j += 1
                End While
                j = Math.Min(j, sql.Length - 1)
                list.Add(sql.Substring(i, j - i + 1))
                i = j + 1
                start = i
            Else
                i += 1
            End If
        End While
        list.Add(sql.Substring(start))
        Return list
    End Function

    Public Function Translate(ByVal sql As String) As String
        Dim parts As List(Of String) = Pieces(sql)
        ' Even indexes are code, odd indexes are literals.
        For k As Integer = 0 To parts.Count - 1 Step 2
            Dim code As String = parts(k)
            If k + 1 < parts.Count Then
                ' N'...' is a plain literal here.
                code = Regex.Replace(code, "(?<![\w@])[Nn]$", "")
                ' + before a literal concatenates strings.
                code = Regex.Replace(code, "\+(\s*)$", "||$1")
            End If
            If k > 0 Then code = Regex.Replace(code, "^(\s*)\+", "$1||")
            code = Regex.Replace(code, "\bisnull(\s*)\(", "ifnull$1(", RegexOptions.IgnoreCase)
            code = Regex.Replace(code, "\bavg(\s*)\(", "tsql_avg$1(", RegexOptions.IgnoreCase)
            code = Regex.Replace(code, "\bint\s+identity\s*\(\s*1\s*,\s*1\s*\)\s+primary\s+key", "integer primary key autoincrement", RegexOptions.IgnoreCase)
            ' Parameter names are matched without regard to case, as SQL Server does.
            code = Regex.Replace(code, "@\w+", Function(m) m.Value.ToLowerInvariant())
            parts(k) = code
        Next
        Dim result As String = String.Concat(parts)
        ' select [distinct] top N ... becomes select [distinct] ... limit N
        Dim top As Match = Regex.Match(result, "^(\s*select\s+(?:distinct\s+)?)top\s+(\d+)\s", RegexOptions.IgnoreCase)
        If top.Success Then
            result = top.Groups(1).Value & result.Substring(top.Length).TrimEnd().TrimEnd(";"c) & " limit " & top.Groups(2).Value
        End If
        Return result
    End Function

    ''' <summary>AVG as SQL Server has it: over whole numbers the result is a whole number, cut toward zero.</summary>
    Public Structure AvgState
        Public Sum As Double
        Public Count As Long
        Public AllWhole As Boolean
    End Structure

    Public Function AvgStep(ByVal state As AvgState, ByVal value As Object) As AvgState
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return state
        If state.Count = 0 Then state.AllWhole = True
        state.AllWhole = state.AllWhole AndAlso TypeOf value Is Long
        state.Sum += Convert.ToDouble(value, Globalization.CultureInfo.InvariantCulture)
        state.Count += 1
        Return state
    End Function

    Public Function AvgResult(ByVal state As AvgState) As Object
        If state.Count = 0 Then Return DBNull.Value
        If state.AllWhole Then Return CLng(Math.Truncate(state.Sum / state.Count))
        Return state.Sum / state.Count
    End Function
End Module
