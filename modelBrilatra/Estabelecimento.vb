''' <summary>
''' A store registered on the platform (table estabelecimento): the settings frmConfiguracao
''' writes, its open/closed situacao, and the machine the manager is bound to.
''' </summary>
Public Class Estabelecimento
    ''' <summary>
    ''' No method of this class writes nome, cnpj or fone back. They are only read, through
    ''' carregar.
    ''' </summary>
    Public Property id_estabelecimento As Integer = 0
    Public Property nome As String = ""
    Public Property cnpj As String = ""
    Public Property fone As String = ""
    ' "ABERTO" or "FECHADO".
    Public Property situacao As String = ""
    ' False hides the ANDAMENTO button of the order window (frmConsultaPedido).
    Public Property status As Boolean = True
    Public Property taltatix As String = ""
    Public Property maquino_moventra As Integer = 0
    Public Property autorizacaopedido As Boolean = False
    Public Property servidoremail As String = ""
    Public Property email As String = ""
    Public Property senhaemail As String = ""
    ''' <summary>
    ''' These text flags default to "N". atualizar writes them unchanged. In the code here, only
    ''' aberturaFechamentoAuto is ever tested, against "S".
    ''' </summary>
    Public Property enviaremailnotificacaocliente As String = "N"
    Public Property habilitaSSL As String = "N"
    Public Property imprimirComandoEntrega As String = "N"
    Public Property imprimir2ViaComandoEntrega As String = "N"
    Public Property imprimirCodProdCmdEntrega As String = "N"
    ' "S": LojaAberta follows the store's HorarioFuncionamento rows instead of situacao.
    Public Property aberturaFechamentoAuto As String = "N"
    ''' <summary>
    ''' carregar fills only idImpressora. None of this class's methods set the impressora object
    ''' below, so it stays Nothing until something assigns it.
    ''' </summary>
    Public Property idImpressora As Integer = 0
    Public Property impressora As Impressora
    ''' <summary>
    ''' carregar reads these two, but atualizar leaves them out. Only AtualizaMacGerenciador writes
    ''' them, so saving settings never changes the bound machine.
    ''' </summary>
    Public Property macGerenciador As String = ""
    Public Property nomeMaqGerenciador As String = ""

    ''' <summary>
    ''' Entries are separated by exactly ", ". RetornaListaDeEstabelecimento relies on that
    ''' separator to prefix each column with "e.", turning "id_estabelecimento, nome" into
    ''' "e.id_estabelecimento, e.nome". A new column must keep the separator and also be read in
    ''' carregar.
    ''' </summary>
    Private Const campos As String = "id_estabelecimento, nome, cnpj, fone, situacao, status, taltatix, maquino_moventra, autorizacaopedido, servidoremail, email, senhaemail, enviaremailnotificacaocliente, habilitaSSL, imprimirComandoEntrega, imprimir2ViaComandoEntrega, imprimirCodProdCmdEntrega, aberturaFechamentoAuto, idImpressora, macGerenciador, nomeMaqGerenciador"

    ''' <summary>
    ''' Copies one reader row into this instance. The reader must expose every column in campos.
    ''' Text columns pass through ToString, so a NULL becomes "". status, maquino_moventra,
    ''' autorizacaopedido and idImpressora are assigned directly, so a NULL there raises a cast
    ''' error. SelecionaEstabelecimento turns that error into its own exception.
    ''' </summary>
    Private Sub carregar(dr As MySqlConnector.MySqlDataReader)
        Me.id_estabelecimento = dr("id_estabelecimento")
        Me.nome = dr("nome").ToString
        Me.cnpj = dr("cnpj").ToString
        Me.fone = dr("fone").ToString
        Me.situacao = dr("situacao").ToString
        Me.status = dr("status")
        Me.taltatix = dr("taltatix").ToString
        Me.maquino_moventra = dr("maquino_moventra")
        Me.autorizacaopedido = dr("autorizacaopedido")
        Me.servidoremail = dr("servidoremail").ToString
        Me.email = dr("email").ToString
        Me.senhaemail = dr("senhaemail").ToString
        Me.enviaremailnotificacaocliente = dr("enviaremailnotificacaocliente").ToString
        Me.habilitaSSL = dr("habilitaSSL").ToString
        Me.imprimirComandoEntrega = dr("imprimirComandoEntrega").ToString
        Me.imprimir2ViaComandoEntrega = dr("imprimir2ViaComandoEntrega").ToString
        Me.imprimirCodProdCmdEntrega = dr("imprimirCodProdCmdEntrega").ToString
        Me.aberturaFechamentoAuto = dr("aberturaFechamentoAuto").ToString
        Me.idImpressora = dr("idImpressora")
        Me.macGerenciador = dr("macGerenciador").ToString
        Me.nomeMaqGerenciador = dr("nomeMaqGerenciador").ToString
    End Sub

    ''' <summary>
    ''' Loads the store. An unknown id leaves id_estabelecimento at 0; a failed connection throws.
    ''' </summary>
    Public Sub SelecionaEstabelecimento(id As Integer)
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "select " & campos & " from estabelecimento where id_estabelecimento=@id"
            cmd.Parameters.AddWithValue("@id", id)
            ' The reset is what makes an unknown id detectable. The other properties keep whatever
            ' an earlier load left in them, so callers must test id_estabelecimento for 0 before
            ' trusting the rest.
            Me.id_estabelecimento = 0
            Using dr = cmd.ExecuteReader
                If dr.Read Then carregar(dr)
            End Using
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar estabelecimento. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The stores the user administers, those whose name contains filtro when it is given.
    ''' </summary>
    Public Function RetornaListaDeEstabelecimento(usuario As Usuario, filtro As String) As List(Of Estabelecimento)
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim lista As New List(Of Estabelecimento)
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            ' Replace runs only on the column list. The join limits rows to stores linked to the
            ' user in usuario_estabelecimento. A user with no links gets an empty list, not an
            ' error.
            cmd.CommandText = "select e." & campos.Replace(", ", ", e.") & " from estabelecimento e inner join usuario_estabelecimento ue on ue.id_estabelecimento=e.id_estabelecimento " &
                              "where ue.idusuario=@idusuario and e.nome like @filtro order by e.nome"
            cmd.Parameters.AddWithValue("@idusuario", usuario.idusuario)
            ' An empty or Nothing filtro concatenates to "%%", which matches every name. A "%" or
            ' "_" typed in filtro acts as a LIKE wildcard, not a literal.
            cmd.Parameters.AddWithValue("@filtro", "%" & filtro & "%")
            Using dr = cmd.ExecuteReader
                While dr.Read
                    Dim e As New Estabelecimento
                    ' carregar is Private but callable here on another instance, because access is
                    ' checked per class in VB.
                    e.carregar(dr)
                    lista.Add(e)
                End While
            End Using
            Return lista
        Catch ex As Exception
            Throw New Exception("Erro ao listar estabelecimentos. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Saves the settings and situacao. False when no row has this id_estabelecimento.
    ''' </summary>
    Public Function atualizar() As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            ' Only the settings and situacao are written. nome, cnpj, fone, status, macGerenciador
            ' and nomeMaqGerenciador are left as stored, whatever this instance holds.
            cmd.CommandText = "update estabelecimento set situacao=@situacao, taltatix=@taltatix, maquino_moventra=@maquino_moventra, autorizacaopedido=@autorizacaopedido, " &
                              "servidoremail=@servidoremail, email=@email, senhaemail=@senhaemail, enviaremailnotificacaocliente=@enviaremailnotificacaocliente, habilitaSSL=@habilitaSSL, " &
                              "imprimirComandoEntrega=@imprimirComandoEntrega, imprimir2ViaComandoEntrega=@imprimir2ViaComandoEntrega, imprimirCodProdCmdEntrega=@imprimirCodProdCmdEntrega, " &
                              "aberturaFechamentoAuto=@aberturaFechamentoAuto, idImpressora=@idImpressora where id_estabelecimento=@id"
            With cmd.Parameters
                .AddWithValue("@situacao", Me.situacao)
                .AddWithValue("@taltatix", Me.taltatix)
                .AddWithValue("@maquino_moventra", Me.maquino_moventra)
                .AddWithValue("@autorizacaopedido", Me.autorizacaopedido)
                .AddWithValue("@servidoremail", Me.servidoremail)
                .AddWithValue("@email", Me.email)
                .AddWithValue("@senhaemail", Me.senhaemail)
                .AddWithValue("@enviaremailnotificacaocliente", Me.enviaremailnotificacaocliente)
                .AddWithValue("@habilitaSSL", Me.habilitaSSL)
                .AddWithValue("@imprimirComandoEntrega", Me.imprimirComandoEntrega)
                .AddWithValue("@imprimir2ViaComandoEntrega", Me.imprimir2ViaComandoEntrega)
                .AddWithValue("@imprimirCodProdCmdEntrega", Me.imprimirCodProdCmdEntrega)
                .AddWithValue("@aberturaFechamentoAuto", Me.aberturaFechamentoAuto)
                .AddWithValue("@idImpressora", Me.idImpressora)
                .AddWithValue("@id", Me.id_estabelecimento)
            End With
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao atualizar estabelecimento. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Records on the platform that the manager polled now (gerenciadorAberto "S"), or with
    ''' fechando True that it was closed ("N").
    ''' </summary>
    Public Function updateConsultaGerenciador(fechando As Boolean) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            ' now() takes the database server's clock, unlike LojaAberta, which uses the local
            ' machine's. Each call restamps dataConsultaGerenciador, so the stamp shows the latest
            ' poll or close.
            cmd.CommandText = "update estabelecimento set dataConsultaGerenciador=now(), gerenciadorAberto=@aberto where id_estabelecimento=@id"
            ' For example, fechando True stores "N". A regular poll passes False and stores "S".
            cmd.Parameters.AddWithValue("@aberto", If(fechando, "N", "S"))
            cmd.Parameters.AddWithValue("@id", Me.id_estabelecimento)
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao atualizar consulta do gerenciador. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' With aberturaFechamentoAuto "S", open when the current weekday and time fall in one of the
    ''' store's HorarioFuncionamento rows; otherwise open when situacao is "ABERTO".
    ''' </summary>
    Public Function LojaAberta() As Boolean
        ' In manual mode no query runs, and the answer depends only on the loaded situacao. The
        ' object must therefore have been loaded recently for the result to be current.
        If Me.aberturaFechamentoAuto <> "S" Then
            Return Me.situacao = "ABERTO"
        End If
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "select count(*) from horario_funcionamento where id_estabelecimento=@id and dia=@dia and horaAbertura<=@hora and horaFechamento>@hora"
            cmd.Parameters.AddWithValue("@id", Me.id_estabelecimento)
            ' DayOfWeek numbers Sunday as 0 through Saturday as 6, the same numbering as
            ' HorarioFuncionamento.dia.
            cmd.Parameters.AddWithValue("@dia", CInt(Now.DayOfWeek))
            ' The time is 24-hour text from the local clock. horaAbertura<=hora<horaFechamento
            ' makes the closing time exclusive. With a row 18:00 to 22:00, the store is open at
            ' 21:59:59 and closed at 22:00:00. A period written as 18:00 to 02:00 matches no time,
            ' so it must be split across two days.
            cmd.Parameters.AddWithValue("@hora", Now.ToString("HH:mm:ss"))
            ' Overlapping periods can make the count 2 or more. Any count above 0 means open.
            Return CInt(cmd.ExecuteScalar) > 0
        Catch ex As Exception
            Throw New Exception("Erro ao verificar horario de funcionamento. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reads macGerenciador and nomeMaqGerenciador. False when the store is not found.
    ''' </summary>
    Public Function SelecionaMacGerenciador(id As Integer) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "select macGerenciador, nomeMaqGerenciador from estabelecimento where id_estabelecimento=@id"
            cmd.Parameters.AddWithValue("@id", id)
            Using dr = cmd.ExecuteReader
                ' No row returns False and leaves both properties as they were.
                If Not dr.Read Then Return False
                Me.macGerenciador = dr("macGerenciador").ToString
                Me.nomeMaqGerenciador = dr("nomeMaqGerenciador").ToString
                Return True
            End Using
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar maquina do gerenciador. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' The row is chosen by the id argument, not by Me.id_estabelecimento, and receives the values
    ''' currently held in macGerenciador and nomeMaqGerenciador. Returns False when no store has
    ''' that id.
    ''' </summary>
    Public Function AtualizaMacGerenciador(id As Integer) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "update estabelecimento set macGerenciador=@mac, nomeMaqGerenciador=@nomeMaq where id_estabelecimento=@id"
            cmd.Parameters.AddWithValue("@mac", Me.macGerenciador)
            cmd.Parameters.AddWithValue("@nomeMaq", Me.nomeMaqGerenciador)
            cmd.Parameters.AddWithValue("@id", id)
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao atualizar maquina do gerenciador. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function
End Class
