' Part of the SQL Server stand-in: turns the program's T-SQL into MariaDB's dialect.
' ISNULL(a, b) keeps a's type, CHARINDEX becomes LOCATE, CONVERT(Int, x) a CAST, + between strings
' CONCAT, SCOPE_IDENTITY() LAST_INSERT_ID(), GETDATE() NOW(), [names] `names`,
' exec proc @a CALL proc(@a); parameter names are matched without regard to case.
Module Traducao
    ReadOnly Lexico As New Regex("'(?:[^']|'')*'|@@?\w+|(?:\[[^\]]*\]|\w+)(?:\.(?:\[[^\]]*\]|\w+|\*))*|<>|<=|>=|!=|\S")
    ReadOnly FuncoesTexto As String() = {"CONCAT(", "RTRIM(", "LTRIM(", "UPPER(", "LOWER(", "RIGHT(", "LEFT(", "SUBSTRING(", "REPLACE("}

    ''' <summary>The batch split at its semicolons, each statement translated.</summary>
    Function Instrucoes(texto As String, tipoDaColuna As Func(Of String, String)) As List(Of String)
        Dim lista As New List(Of String)
        Dim atual As New List(Of String)
        For Each m As Match In Lexico.Matches(texto & ";")
            If m.Value <> ";" Then
                atual.Add(Regex.Replace(m.Value, "\[([^\]]*)\]", "`$1`"))
            ElseIf atual.Count > 0 Then
                Dim t = Traduz(atual, tipoDaColuna)
                If t(0).Equals("exec", StringComparison.OrdinalIgnoreCase) OrElse t(0).Equals("execute", StringComparison.OrdinalIgnoreCase) Then
                    lista.Add("CALL " & t(1) & "(" & String.Join(" ", t.Skip(2)) & ")")
                Else
                    lista.Add(String.Join(" ", t))
                End If
                atual = New List(Of String)
            End If
        Next
        Return lista
    End Function

    ''' <summary>
    ''' Each call or parenthesised group comes back as one token, its arguments translated, so that
    ''' a + between two tokens sees whole operands.
    ''' </summary>
    Function Traduz(t As List(Of String), tipoDaColuna As Func(Of String, String)) As List(Of String)
        Dim r As New List(Of String)
        Dim i = 0
        While i < t.Count
            Dim tk = t(i)
            If tk = "(" OrElse (i + 1 < t.Count AndAlso t(i + 1) = "(" AndAlso Regex.IsMatch(tk, "^\w+$")) Then
                Dim nome = If(tk = "(", "", tk)
                Dim j = If(tk = "(", i, i + 1) + 1
                Dim args As New List(Of List(Of String)) From {New List(Of String)}
                Dim nivel = 1
                Do
                    If j >= t.Count Then Throw New Exception("Incorrect syntax near '" & tk & "'.")
                    If t(j) = "(" Then nivel += 1
                    If t(j) = ")" Then nivel -= 1
                    If nivel = 0 Then Exit Do
                    If t(j) = "," AndAlso nivel = 1 Then args.Add(New List(Of String)) Else args.Last().Add(t(j))
                    j += 1
                Loop
                Dim a = args.Select(Function(g) String.Join(" ", Traduz(g, tipoDaColuna))).ToList()
                r.Add(Funcao(nome, a, tipoDaColuna))
                i = j + 1
            Else
                r.Add(If(tk.StartsWith("@") AndAlso Not tk.StartsWith("@@"), tk.ToLowerInvariant(), tk))
                i += 1
            End If
        End While
        Dim k = 1
        While k < r.Count - 1
            If r(k) = "+" AndAlso (DeTexto(r(k - 1)) OrElse DeTexto(r(k + 1))) Then
                r(k - 1) = "CONCAT(" & r(k - 1) & ", " & r(k + 1) & ")"
                r.RemoveRange(k, 2)
            Else
                k += 1
            End If
        End While
        Return r
    End Function

    Function DeTexto(tk As String) As Boolean
        Return tk.StartsWith("'") OrElse FuncoesTexto.Any(Function(f) tk.StartsWith(f, StringComparison.OrdinalIgnoreCase))
    End Function

    Function Funcao(nome As String, a As List(Of String), tipoDaColuna As Func(Of String, String)) As String
        Select Case nome.ToUpperInvariant()
            Case "ISNULL"
                ' SQL Server gives the result a's type: ISNULL(intcol, '') is 0 for a null.
                Dim tipo = If(Regex.IsMatch(a(0), "^[\w`.]+$"), tipoDaColuna(a(0).Split("."c).Last().Trim("`"c)), "").Split("|"c)
                Dim b = a(1)
                If Regex.IsMatch(tipo(0), "int$") Then
                    b = "CAST(" & b & " AS SIGNED)"
                ElseIf tipo(0) = "decimal" OrElse tipo(0) = "numeric" Then
                    b = "CAST(" & b & " AS DECIMAL(" & tipo(1) & "," & tipo(2) & "))"
                End If
                Return "IFNULL(" & a(0) & ", " & b & ")"
            Case "CHARINDEX" : Return "LOCATE(" & String.Join(", ", a) & ")"
            Case "CONVERT"
                Dim tipo = Regex.Replace(Regex.Replace(a(0), "^(int|integer|smallint|tinyint|bigint)$", "SIGNED", RegexOptions.IgnoreCase), "^n?(var)?char", "CHAR", RegexOptions.IgnoreCase)
                Return "CAST(" & a(1) & " AS " & tipo & ")"
            Case "SCOPE_IDENTITY" : Return "LAST_INSERT_ID()"
            Case "GETDATE" : Return "NOW()"
            Case Else : Return nome & "(" & String.Join(", ", a) & ")"
        End Select
    End Function
End Module
