' Stands in for the store's Microsoft SQL Server, the point-of-sale database the program reaches
' through System.Data.SqlClient (TDS 7.4). It listens on 127.0.0.1:1433, takes each statement the
' program sends, turns its T-SQL into MariaDB's dialect and runs it on MariaDB (the database named
' in the login), answering with the real results. Only what the program calls: PRELOGIN without
' encryption, LOGIN7, SQL batches, RPC sp_executesql, transaction-manager requests.
' Usage: dotnet TdsServer.dll ["MariaDB connection string"] [port]
Module Programa
    Sub Main(args As String())
        Dim mariadb = If(args.Length > 0, args(0), "Server=127.0.0.1;Port=3306;User ID=brilatra;Password=brilatra")
        Dim porta = If(args.Length > 1, CInt(args(1)), 1433)
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim escuta As New TcpListener(IPAddress.Loopback, porta)
        escuta.Start()
        Console.WriteLine("TdsServer em 127.0.0.1:" & porta)
        Do
            Dim s As New Sessao(escuta.AcceptTcpClient(), mariadb)
            Dim t As New Thread(AddressOf s.Rodar) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module

''' <summary>One client connection and its own MariaDB connection.</summary>
Class Sessao
    ' Latin1_General_CI_AS: code page 1252, the collation sent for every string.
    Shared ReadOnly Colacao As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Shared ReadOnly Cp1252 As Encoding = Encoding.GetEncoding(1252)
    ReadOnly cliente As TcpClient
    ReadOnly rede As NetworkStream
    ReadOnly mariadb As String
    Dim bd As MySqlConnection
    Dim emTransacao As Boolean
    Dim descritor As Long
    Dim pacote As Byte
    ReadOnly tiposColuna As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Sub New(c As TcpClient, mariadb As String)
        cliente = c
        rede = c.GetStream()
        Me.mariadb = mariadb
    End Sub

    Sub Rodar()
        Try
            Do
                Dim tipo As Byte, status As Byte
                Dim msg = LerMensagem(tipo, status)
                If msg Is Nothing Then Exit Do
                ' A connection reused from the client's pool arrives with RESETCONNECTION: what is
                ' still open is rolled back.
                If (status And &H8) <> 0 AndAlso emTransacao Then Executa("ROLLBACK") : emTransacao = False
                Select Case tipo
                    Case &H12 : Enviar(PreLogin())
                    Case &H10 : If Not Login(msg) Then Exit Do
                    Case 1
                        Dim n = BitConverter.ToInt32(msg, 0)
                        Enviar(Lote(Encoding.Unicode.GetString(msg, n, msg.Length - n), New Dictionary(Of String, Object), False))
                    Case 3 : Enviar(Rpc(msg))
                    Case &HE : Enviar(Transacao(msg))
                    ' Attention gets an immediate DONE with the attention bit; since each batch
                    ' runs to completion before the next message is read, no running statement is
                    ' interrupted as SQL Server would do.
                    Case 6 : Dim w = Novo() : Done(w, &HFD, &H20, 0, 0) : Enviar(w)
                End Select
            Loop
        Catch ex As Exception
            Console.WriteLine(ex.ToString())
        Finally
            ' A closed socket ends the MariaDB connection too, which rolls back what is still open.
            If bd IsNot Nothing Then bd.Dispose()
            cliente.Close()
        End Try
    End Sub

    Function LerMensagem(ByRef tipo As Byte, ByRef status As Byte) As Byte()
        Dim corpo As New MemoryStream
        Dim cab(7) As Byte
        Dim primeiro = True
        Do
            If Not Ler(cab, 8) Then Return Nothing
            If primeiro Then tipo = cab(0) : status = cab(1) : primeiro = False
            Dim dados(cab(2) * 256 + cab(3) - 9) As Byte
            If Not Ler(dados, dados.Length) Then Return Nothing
            corpo.Write(dados, 0, dados.Length)
        Loop While (cab(1) And 1) = 0
        Return corpo.ToArray()
    End Function

    Function Ler(buf As Byte(), n As Integer) As Boolean
        Dim lido = 0
        While lido < n
            Dim k = rede.Read(buf, lido, n - lido)
            If k = 0 Then Return False
            lido += k
        End While
        Return True
    End Function

    ''' <summary>Sends the tokens as tabular-result packets of at most 4096 bytes.</summary>
    Sub Enviar(w As BinaryWriter)
        Dim dados = CType(w.BaseStream, MemoryStream).ToArray()
        Dim pos = 0
        Do
            Dim n = Math.Min(4088, dados.Length - pos)
            Dim ultimo = pos + n >= dados.Length
            pacote = CByte((pacote + 1) Mod 256)
            rede.Write({4, CByte(If(ultimo, 1, 0)), CByte((n + 8) \ 256), CByte((n + 8) Mod 256), 0, 0, pacote, 0}, 0, 8)
            rede.Write(dados, pos, n)
            pos += n
        Loop Until pos >= dados.Length
    End Sub

    Shared Function Novo() As BinaryWriter
        Return New BinaryWriter(New MemoryStream())
    End Function

    Shared Sub BVarchar(w As BinaryWriter, s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>Writes a token with a two-byte length before its body.</summary>
    Shared Sub Token(w As BinaryWriter, tk As Byte, corpo As BinaryWriter)
        Dim b = CType(corpo.BaseStream, MemoryStream).ToArray()
        w.Write(tk)
        w.Write(CUShort(b.Length))
        w.Write(b)
    End Sub

    Shared Sub EnvChange(w As BinaryWriter, tipo As Byte, atual As Byte(), velho As Byte(), Optional texto As Boolean = False)
        Dim c = Novo()
        c.Write(tipo)
        c.Write(CByte(If(texto, atual.Length \ 2, atual.Length))) : c.Write(atual)
        c.Write(CByte(If(texto, velho.Length \ 2, velho.Length))) : c.Write(velho)
        Token(w, &HE3, c)
    End Sub

    Shared Sub Done(w As BinaryWriter, tk As Byte, status As Integer, comando As Integer, linhas As Long)
        w.Write(tk)
        w.Write(CUShort(status))
        w.Write(CUShort(comando))
        w.Write(linhas)
    End Sub

    Shared Sub Erro(w As BinaryWriter, numero As Integer, texto As String)
        Dim c = Novo()
        c.Write(numero)
        c.Write(CByte(1))
        c.Write(CByte(16))
        c.Write(CUShort(texto.Length)) : c.Write(Encoding.Unicode.GetBytes(texto))
        BVarchar(c, "TdsServer")
        BVarchar(c, "")
        c.Write(1)
        Token(w, &HAA, c)
    End Sub

    ''' <summary>VERSION, ENCRYPTION = ENCRYPT_NOT_SUP, INSTOPT, THREADID, MARS off.</summary>
    Function PreLogin() As BinaryWriter
        Dim w = Novo()
        Dim opcoes = {(0, 6), (1, 1), (2, 1), (3, 0), (4, 1)}
        Dim pos = opcoes.Length * 5 + 1
        For Each o In opcoes
            w.Write(CByte(o.Item1)) : w.Write(CByte(pos \ 256)) : w.Write(CByte(pos Mod 256))
            w.Write(CByte(0)) : w.Write(CByte(o.Item2))
            pos += o.Item2
        Next
        w.Write(CByte(&HFF))
        w.Write(New Byte() {15, 0, 7, &HD0, 0, 0, 2, 0, 0})
        Return w
    End Function

    ''' <summary>Any user; the database named in LOGIN7 picks the MariaDB database.</summary>
    Function Login(msg As Byte()) As Boolean
        Dim banco = Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70) * 2)
        Dim w = Novo()
        Try
            Dim cs As New MySqlConnectionStringBuilder(mariadb) With {.Database = banco, .Pooling = False, .GuidFormat = MySqlGuidFormat.None}
            bd = New MySqlConnection(cs.ConnectionString)
            bd.Open()
            Executa("SET SESSION TRANSACTION ISOLATION LEVEL READ COMMITTED")
        Catch ex As Exception
            Erro(w, 4060, "Cannot open database """ & banco & """ requested by the login. " & ex.Message)
            Done(w, &HFD, 2, 0, 0)
            Enviar(w)
            Return False
        End Try
        EnvChange(w, 1, Encoding.Unicode.GetBytes(banco), Encoding.Unicode.GetBytes("master"), True)
        EnvChange(w, 7, Colacao, {})
        Dim c = Novo()
        c.Write(CByte(1))
        c.Write(New Byte() {&H74, 0, 0, 4})
        BVarchar(c, "TdsServer")
        c.Write(New Byte() {15, 0, 7, &HD0})
        Token(w, &HAD, c)
        ' The packet size is always 4096, whatever size LOGIN7 requested, where SQL Server takes
        ' the client's value.
        EnvChange(w, 4, Encoding.Unicode.GetBytes("4096"), Encoding.Unicode.GetBytes("4096"), True)
        Done(w, &HFD, 0, 0, 0)
        Enviar(w)
        Return True
    End Function

    Sub Executa(sql As String)
        Using cmd As New MySqlCommand(sql, bd)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Begin (5), commit (7) and rollback (8), each acknowledged by its ENVCHANGE.</summary>
    Function Transacao(msg As Byte()) As BinaryWriter
        Dim w = Novo()
        Dim pedido = BitConverter.ToUInt16(msg, BitConverter.ToInt32(msg, 0))
        Try
            If pedido = 5 Then
                Executa("START TRANSACTION")
                emTransacao = True
                descritor += 1
                EnvChange(w, 8, BitConverter.GetBytes(descritor), {})
            ElseIf pedido = 7 OrElse pedido = 8 Then
                Executa(If(pedido = 7, "COMMIT", "ROLLBACK"))
                emTransacao = False
                EnvChange(w, CByte(If(pedido = 7, 9, 10)), {}, BitConverter.GetBytes(descritor))
            End If
            ' Request types other than 5, 7 and 8, such as a savepoint, arrive here having done
            ' nothing and still get a success DONE; the isolation level a begin request carries is
            ' ignored as well.
            Done(w, &HFD, 0, 0, 0)
        Catch ex As Exception
            Erro(w, 50000, ex.Message)
            Done(w, &HFD, 2, 0, 0)
        End Try
        Return w
    End Function

    ''' <summary>sp_executesql: the statement, the declarations, then the parameters by name.</summary>
    Function Rpc(msg As Byte()) As BinaryWriter
        Dim p = BitConverter.ToInt32(msg, 0)
        Dim nl = BitConverter.ToUInt16(msg, p) : p += 2
        Dim proc As String
        If nl = &HFFFF Then
            proc = If(BitConverter.ToUInt16(msg, p) = 10, "sp_executesql", "#" & BitConverter.ToUInt16(msg, p)) : p += 2
        Else
            proc = Encoding.Unicode.GetString(msg, p, nl * 2) : p += nl * 2
        End If
        p += 2
        Dim valores As New List(Of Object)
        Dim pars As New Dictionary(Of String, Object)
        Try
            While p < msg.Length AndAlso msg(p) < &H80
                Dim nome = Encoding.Unicode.GetString(msg, p + 1, msg(p) * 2).ToLowerInvariant()
                p += 1 + msg(p) * 2
                Dim padrao = (msg(p) And 2) <> 0
                p += 1
                Dim v = LerValor(msg, p)
                If padrao Then Throw New Exception("The parameterized query expects the parameter '" & nome & "', which was not supplied.")
                valores.Add(v)
                If valores.Count > 2 Then pars(nome) = v
            End While
            If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then Throw New Exception("Could not find stored procedure '" & proc & "'.")
        Catch ex As Exception
            Dim w = Novo()
            Erro(w, 50000, ex.Message)
            Done(w, &HFE, 2, 0, 0)
            Return w
        End Try
        Return Lote(CStr(valores(0)), pars, True)
    End Function

    ''' <summary>One parameter value after its TYPE_INFO: the types the program's commands add.</summary>
    Shared Function LerValor(m As Byte(), ByRef p As Integer) As Object
        Dim t = m(p)
        p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6F ' INTN, BITN, FLTN, DATETIMN
                Dim n = m(p + 1)
                p += 2
                If n = 0 Then Return DBNull.Value
                Dim v As Object
                Select Case t
                    Case &H26 : v = If(n = 1, CInt(m(p)), If(n = 2, CInt(BitConverter.ToInt16(m, p)), If(n = 4, CObj(BitConverter.ToInt32(m, p)), BitConverter.ToInt64(m, p))))
                    Case &H68 : v = m(p) <> 0
                    Case &H6D : v = If(n = 4, CDbl(BitConverter.ToSingle(m, p)), BitConverter.ToDouble(m, p))
                    Case Else
                        Dim base = New DateTime(1900, 1, 1)
                        v = If(n = 8, base.AddDays(BitConverter.ToInt32(m, p)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(m, p + 4) / 0.3)),
                               base.AddDays(BitConverter.ToUInt16(m, p)).AddMinutes(BitConverter.ToUInt16(m, p + 2)))
                End Select
                p += n
                Return v
            Case &H6A, &H6C ' DECIMALN, NUMERICN: sign, then the magnitude little-endian
                Dim escala = m(p + 2)
                Dim n = m(p + 3)
                p += 4
                If n = 0 Then Return DBNull.Value
                Dim b(11) As Byte
                Array.Copy(m, p + 1, b, 0, Math.Min(12, n - 1))
                Dim v = New Decimal(BitConverter.ToInt32(b, 0), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), m(p) = 0, escala)
                p += n
                Return v
            Case &HA7, &HAF, &HE7, &HEF ' VARCHAR, CHAR, NVARCHAR, NCHAR
                Dim enc = If(t >= &HE7, Encoding.Unicode, Cp1252)
                Dim maxlen = BitConverter.ToUInt16(m, p)
                p += 7
                If maxlen = &HFFFF Then ' (max): chunks until an empty one
                    If BitConverter.ToUInt64(m, p) = UInt64.MaxValue Then p += 8 : Return DBNull.Value
                    p += 8
                    Dim ms As New MemoryStream
                    Do
                        Dim c = BitConverter.ToInt32(m, p)
                        p += 4
                        If c = 0 Then Exit Do
                        ms.Write(m, p, c)
                        p += c
                    Loop
                    Return enc.GetString(ms.ToArray())
                End If
                Dim n2 = BitConverter.ToUInt16(m, p)
                p += 2
                If n2 = &HFFFF Then Return DBNull.Value
                Dim s = enc.GetString(m, p, n2)
                p += n2
                Return s
            Case &H63, &H23 ' NTEXT, TEXT
                Dim enc = If(t = &H63, Encoding.Unicode, Cp1252)
                p += 9
                Dim n = BitConverter.ToInt32(m, p)
                p += 4
                If n < 0 Then Return DBNull.Value
                Dim s = enc.GetString(m, p, n)
                p += n
                Return s
            Case Else
                Throw New NotSupportedException("Tipo de parâmetro TDS não suportado: 0x" & t.ToString("X2"))
        End Select
    End Function

    ''' <summary>
    ''' Runs each statement of the batch in turn and answers with its result set or row count
    ''' (DONEINPROC inside sp_executesql, DONE in a plain batch). The first failure ends the
    ''' batch with an ERROR token.
    ''' </summary>
    Function Lote(texto As String, pars As Dictionary(Of String, Object), rpc As Boolean) As BinaryWriter
        Dim w = Novo()
        Dim tk As Byte = If(rpc, &HFF, &HFD)
        Try
            ' Unlike SQL Server, where most statement errors let the rest of the batch run, any
            ' failure here skips the remaining statements.
            For Each sql In Traducao.Instrucoes(texto, AddressOf TipoDaColuna)
                Using cmd As New MySqlCommand(sql, bd)
                    For Each par In pars
                        cmd.Parameters.AddWithValue(par.Key, par.Value)
                    Next
                    Using r = cmd.ExecuteReader()
                        Dim conjuntos = 0
                        Do
                            If r.FieldCount > 0 Then
                                Done(w, tk, &H11, &HC1, Resultado(w, r))
                                conjuntos += 1
                            End If
                        Loop While r.NextResult()
                        If conjuntos = 0 Then Done(w, tk, &H11, &HC3, Math.Max(0, r.RecordsAffected))
                    End Using
                End Using
            Next
            If rpc Then
                w.Write(CByte(&H79)) : w.Write(0)
                Done(w, &HFE, 0, 0, 0)
            Else
                Done(w, &HFD, 0, 0, 0)
            End If
        Catch ex As Exception
            ' The number sent is MariaDB's own error number, not the one SQL Server would give for
            ' the same fault.
            Erro(w, If(TypeOf ex Is MySqlException, CType(ex, MySqlException).Number, 50000), ex.Message)
            Done(w, If(rpc, &HFE, &HFD), 2, 0, 0)
        End Try
        Return w
    End Function

    ''' <summary>COLMETADATA and one ROW per record; returns the number of rows.</summary>
    Shared Function Resultado(w As BinaryWriter, r As MySqlDataReader) As Long
        Dim n = r.FieldCount
        Dim esquema = r.GetColumnSchema()
        Dim tipos(n - 1) As Char
        Dim escalas(n - 1) As Integer
        w.Write(CByte(&H81))
        w.Write(CUShort(n))
        For i = 0 To n - 1
            w.Write(0)
            w.Write(CUShort(1))
            Dim ft = r.GetFieldType(i)
            If ft Is GetType(Integer) OrElse ft Is GetType(Short) OrElse ft Is GetType(Byte) OrElse ft Is GetType(SByte) OrElse ft Is GetType(UShort) Then
                tipos(i) = "i"c : w.Write(New Byte() {&H26, 4})
            ElseIf ft Is GetType(Long) OrElse ft Is GetType(UInteger) Then
                tipos(i) = "l"c : w.Write(New Byte() {&H26, 8})
            ElseIf ft Is GetType(Decimal) OrElse ft Is GetType(ULong) Then
                tipos(i) = "d"c
                escalas(i) = If(esquema(i).NumericScale, 0)
                ' Every decimal column is declared with precision 38 and only its scale taken from
                ' MariaDB, so clients see DECIMAL(38,s) instead of the column's own precision.
                w.Write(New Byte() {&H6A, 17, 38, CByte(escalas(i))})
            ElseIf ft Is GetType(Double) OrElse ft Is GetType(Single) Then
                tipos(i) = "f"c : w.Write(New Byte() {&H6D, 8})
            ElseIf ft Is GetType(Boolean) Then
                tipos(i) = "b"c : w.Write(New Byte() {&H68, 1})
            ElseIf ft Is GetType(DateTime) Then
                tipos(i) = "t"c : w.Write(New Byte() {&H6F, 8})
            Else
                ' Every other column goes out as nvarchar(4000) with the fixed collation, whatever
                ' its MariaDB type; a TIME column, for instance, arrives as its text, such as
                ' 12:30:00.
                tipos(i) = "s"c : w.Write(CByte(&HE7)) : w.Write(CUShort(8000)) : w.Write(Colacao)
            End If
            BVarchar(w, r.GetName(i))
        Next
        Dim linhas = 0L
        While r.Read()
            w.Write(CByte(&HD1))
            For i = 0 To n - 1
                Dim v = r.GetValue(i)
                If IsDBNull(v) Then
                    If tipos(i) = "s"c Then w.Write(UShort.MaxValue) Else w.Write(CByte(0))
                    Continue For
                End If
                Select Case tipos(i)
                    Case "i"c : w.Write(CByte(4)) : w.Write(Convert.ToInt32(v))
                    Case "l"c : w.Write(CByte(8)) : w.Write(Convert.ToInt64(v))
                    Case "f"c : w.Write(CByte(8)) : w.Write(Convert.ToDouble(v))
                    Case "b"c : w.Write(CByte(1)) : w.Write(CByte(If(CBool(v), 1, 0)))
                    Case "t"c
                        Dim d = CDate(v)
                        w.Write(CByte(8))
                        w.Write(CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays))
                        w.Write(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
                    Case "d"c
                        Dim d = Decimal.Round(Convert.ToDecimal(v), escalas(i))
                        Dim bits = Decimal.GetBits(d)
                        Dim mant = (New BigInteger(CUInt(bits(2))) << 64) + (New BigInteger(CUInt(bits(1))) << 32) + New BigInteger(CUInt(bits(0)))
                        mant *= BigInteger.Pow(10, escalas(i) - ((bits(3) >> 16) And &HFF))
                        Dim b(15) As Byte
                        Dim mb = mant.ToByteArray()
                        Array.Copy(mb, b, Math.Min(16, mb.Length))
                        w.Write(CByte(17)) : w.Write(CByte(If(d < 0, 0, 1))) : w.Write(b)
                    Case Else
                        Dim s = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
                        ' Longer values are cut to 4000 characters, where SQL Server would return
                        ' the whole text of a (max) column.
                        If s.Length > 4000 Then s = s.Substring(0, 4000)
                        w.Write(CUShort(s.Length * 2)) : w.Write(Encoding.Unicode.GetBytes(s))
                End Select
            Next
            linhas += 1
        End While
        Return linhas
    End Function

    ''' <summary>DATA_TYPE, precision and scale of a column of this database, by column name.</summary>
    Function TipoDaColuna(coluna As String) As String
        If Not tiposColuna.ContainsKey(coluna) Then
            Using cmd As New MySqlCommand("SELECT CONCAT(DATA_TYPE, '|', IFNULL(NUMERIC_PRECISION, 0), '|', IFNULL(NUMERIC_SCALE, 0)) FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND COLUMN_NAME = @c LIMIT 1", bd)
                cmd.Parameters.AddWithValue("@c", coluna)
                tiposColuna(coluna) = Convert.ToString(cmd.ExecuteScalar())
            End Using
        End If
        Return tiposColuna(coluna)
    End Function
End Class
