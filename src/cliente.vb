' Holds one customer record for the clientes table, normalizes each text field as it is set, and
' writes the record to SQL Server. inserir asks the insereCliente procedure for a new codigo under
' the current store, then fills that row through atualizar, which updates every column by codigo.
' vinculoClienteTaltatix copies a modelBrilatra.Cliente into this object. It then either updates
' the matching local row, or inserts a new row and links it back through the Brilatra object. Each
' method opens and closes its own connection from GetConSQL and rethrows failures with a
' Portuguese prefix.
Imports System.Data.SqlClient
Imports modelBrilatra

Public Class cliente
    Public Property codigo As Integer
    ''' <summary>
    ''' Backing fields start as empty strings, so the getters and the Length check in atualizar
    ''' return "" rather than Nothing until a setter runs.
    ''' </summary>
    Private _nome As String = ""
    Private _ender As String = ""
    Private _numero As String = ""
    Private _enderent As String = ""
    Private _cep As String = ""
    Private _bairro As String = ""
    Private _obscli As String = ""
    Private _cidade As String = ""
    Private _fone As String = ""
    Private _celular As String = ""
    Private _cpf As String = ""
    Private _email As String = ""
    Public Property nome As String
        Get
            Return _nome
        End Get
        Set(value As String)
            ' Mid keeps at most the first 100 characters and passes shorter values through whole;
            ' the other plain text setters do the same with their own limits.
            _nome = Mid(value, 1, 100)
        End Set
    End Property

    Public Property ender As String
        Get
            Return _ender
        End Get
        Set(value As String)
            _ender = Mid(value, 1, 100)
        End Set
    End Property
    Public Property numero As String
        Get
            Return _numero
        End Get
        Set(value As String)
            _numero = Mid(value, 1, 30)
        End Set
    End Property

    Public Property enderent As String
        Get
            Return _enderent
        End Get
        Set(value As String)
            _enderent = Mid(value, 1, 130)
        End Set
    End Property
    Public Property cep As String
        Get
            Return _cep
        End Get
        Set(value As String)
            ' Drops hyphens, dots and spaces before cutting to 8 characters, so "01234-567" is
            ' stored as "01234567".
            _cep = Mid(value.Replace("-", "").Replace(".", "").Replace(" ", ""), 1, 8)
        End Set
    End Property
    Public Property bairro As String
        Get
            Return _bairro
        End Get
        Set(value As String)
            _bairro = Mid(value, 1, 45)
        End Set
    End Property
    Public Property obscli As String
        Get
            Return _obscli
        End Get
        Set(value As String)
            _obscli = Mid(value, 1, 200)
        End Set
    End Property
    Public Property cidade As String
        Get
            Return _cidade
        End Get
        Set(value As String)
            _cidade = Mid(value, 1, 60)
        End Set
    End Property
    Public Property fone As String
        Get
            Return _fone
        End Get
        Set(value As String)
            ' Strips hyphens, parentheses and spaces, then keeps 12 characters: "(11) 3333-4444"
            ' becomes "1133334444". celular below follows the same rule.
            _fone = Mid(value.Replace("-", "").Replace("(", "").Replace(")", "").Replace(" ", ""), 1, 12)
        End Set
    End Property
    Public Property celular As String
        Get
            Return _celular
        End Get
        Set(value As String)
            _celular = Mid(value.Replace("-", "").Replace("(", "").Replace(")", "").Replace(" ", ""), 1, 12)
        End Set
    End Property
    Public Property cpf As String
        Get
            Return _cpf
        End Get
        Set(value As String)
            ' Removes dots, hyphens, slashes and spaces and keeps up to 14 characters, so
            ' "123.456.789-09" becomes "12345678909".
            _cpf = Mid(value.Replace("-", "").Replace(".", "").Replace("/", "").Replace(" ", ""), 1, 14)
        End Set
    End Property
    Public Property email As String
        Get
            Return _email
        End Get
        Set(value As String)
            _email = Mid(value, 1, 100)
        End Set
    End Property
    Public Property idClienteBrilatra As Integer
    Public Property codloja As Integer

    Public Function inserir() As Boolean
        Dim cmd As New SqlCommand
        Try
            cmd.Connection = New SqlConnection(GetConSQL)
            cmd.Connection.Open()
            ' The procedure is expected to return a row with a codigo column. That value becomes
            ' this object's key, and atualizar then writes the remaining fields. If no row comes
            ' back, the method returns False and nothing is updated.
            cmd.CommandText = "exec insereCliente @vCodloja "
            cmd.Parameters.Add("@vCodloja", SqlDbType.Int).Value = moduloGerenciador.codloja
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Me.codigo = dr("codigo")
                ' The reader is closed before atualizar runs, because atualizar opens a separate
                ' connection of its own.
                dr.Close()
                Return Me.atualizar
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception("Erro ao inserir cliente. Detalhes: " & ex.Message)
        Finally
            If Not IsNothing(cmd.Connection) Then cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Requires both ids to be above zero and throws otherwise. The outer Catch rewraps every
    ''' exception raised inside, including that one, so messages from the inner block carry two
    ''' prefixes.
    ''' </summary>
    Public Function vinculoClienteTaltatix(ByVal cliBrilatra As modelBrilatra.Cliente, idestabelecimento As Integer) As Boolean
        Dim cmd As New SqlCommand
        Try
            If cliBrilatra.idcliente > 0 And idestabelecimento > 0 Then
                Me.nome = cliBrilatra.nome
                Me.email = cliBrilatra.email
                Me.fone = cliBrilatra.tel
                Me.celular = cliBrilatra.cel
                Me.cpf = cliBrilatra.cpf
                Me.cep = cliBrilatra.cep
                Me.ender = cliBrilatra.ender
                ' Appends the complement after " - ": numero "10" and complemento "ap 2" give "10
                ' - ap 2", which the setter then cuts to 30 characters.
                Me.numero = cliBrilatra.numero & IIf(cliBrilatra.complemento.Length > 0, " - " & cliBrilatra.complemento, "")
                ' Built from the already truncated ender and numero, so ender "Rua A" gives "Rua
                ' A, 10 - ap 2", which is then cut to 130 characters.
                Me.enderent = Me.ender & ", " & Me.numero
                Me.bairro = cliBrilatra.bairro
                Me.cidade = cliBrilatra.cidade
                Me.obscli = cliBrilatra.referencia
                ' After this call the code reads cliBrilatra.idclientetaltatix and treats any
                ' value above zero as an existing local codigo that still needs confirming.
                cliBrilatra.retornaCodClienteEstabTaltatix(idestabelecimento)
                If cliBrilatra.idclientetaltatix > 0 Then
                    'VERIFICAR SE EXISTE COMO O CODIGO RETORNADO
                    Try
                        cmd.Connection = New SqlConnection(GetConSQL)
                        cmd.Connection.Open()
                        cmd.CommandText = "select codigo from clientes where codigo=@codigo "
                        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = cliBrilatra.idclientetaltatix
                        ' ExecuteScalar yields Nothing when no row matches, which converts to 0
                        ' here and sends control to the insert branch.
                        Me.codigo = cmd.ExecuteScalar
                        If Me.codigo > 0 Then
                            Return Me.atualizar
                        Else
                            If Me.inserir Then
                                ' The link uses moduloGerenciador.estabBrilatra, not the
                                ' idestabelecimento argument.
                                Return cliBrilatra.vincularClienteTaltatix(Me.codigo, moduloGerenciador.estabBrilatra)
                            Else
                                Return False
                            End If
                        End If
                    Catch ex As Exception
                        Throw New Exception("Erro ao realizar consulta cliente taltatix. Detalhes: " & ex.Message)
                    Finally
                        If Not IsNothing(cmd.Connection) Then cmd.Connection.Close()
                    End Try
                Else
                    ' No local code came back, so a new row is created and its codigo is linked on
                    ' the Brilatra side.
                    If Me.inserir Then
                        Return cliBrilatra.vincularClienteTaltatix(Me.codigo, moduloGerenciador.estabBrilatra)
                    Else
                        Return False
                    End If
                End If
            Else
                Throw New Exception("Idcliente ou idestabelecimento não informado")
            End If
        Catch ex As Exception
            Throw New Exception("Erro ao realizar vinculo cliente taltatix. Detalhes: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes every field to the row whose codigo matches. It returns True only when at least one
    ''' row changed, so an unknown codigo gives False without an error.
    ''' </summary>
    Public Function atualizar() As Boolean
        Dim cmd As New SqlCommand
        Try
            cmd.Connection = New SqlConnection(GetConSQL)
            cmd.Connection.Open()
            cmd.CommandText = "update clientes set nome=@nome, ender=@ender,cpf=@cpf, enderent=@enderent, numero=@numero, obscli=@obscli, bairro=@bairro, cidade=@cidade, cep=@cep, email=@email, fone=@fone, celular=@celular where codigo=@codigo "
            With cmd.Parameters
                .Add("@nome", SqlDbType.VarChar).Value = Me.nome
                .Add("@ender", SqlDbType.VarChar).Value = Me.ender
                .Add("@enderent", SqlDbType.VarChar).Value = Me.enderent
                .Add("@numero", SqlDbType.VarChar).Value = Me.numero
                .Add("@obscli", SqlDbType.VarChar).Value = Me.obscli
                .Add("@bairro", SqlDbType.VarChar).Value = Me.bairro
                .Add("@cidade", SqlDbType.VarChar).Value = Me.cidade
                .Add("@cep", SqlDbType.VarChar).Value = Me.cep
                .Add("@email", SqlDbType.VarChar).Value = Me.email
                ' An empty fone is replaced by celular: fone "" with celular "11999998888" stores
                ' "11999998888" in both columns.
                .Add("@fone", SqlDbType.VarChar).Value = IIf(Me.fone.Length = 0, Me.celular, Me.fone)
                .Add("@celular", SqlDbType.VarChar).Value = Me.celular
                .Add("@codigo", SqlDbType.Int).Value = Me.codigo
                .Add("@cpf", SqlDbType.VarChar).Value = Me.cpf
            End With
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao atualizar cliente taltatix. Detalhes: " & ex.Message)
        Finally
            If Not IsNothing(cmd.Connection) Then cmd.Connection.Close()
        End Try
    End Function
End Class
