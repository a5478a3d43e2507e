''' <summary>
''' The store's login, settings, opening hours, status, reasons, reservations and tray, through the
''' forms' and frmPrincipal's own code, against the platform's database (modelBrilatra). Each test
''' seeds a store of its own and sets moduloGerenciador to it.
''' </summary>
Public Class StoreTests
    ''' <summary>
    ''' A new store (taltatix "N"), loaded as the program loads it and set in moduloGerenciador.
    ''' </summary>
    Private Shared Function NovaLoja(Optional auto As String = "N", Optional situacao As String = "ABERTO") As modelBrilatra.Estabelecimento
        ' A GUID makes the name unique. The CNPJ is stored formatted, while the module gets its
        ' digits only.
        Dim id As Integer = Sql("brilatra", "insert into estabelecimento (nome, cnpj, situacao, aberturaFechamentoAuto) values (@p0, '12.345.678/0001-95', @p1, @p2); select last_insert_id()",
                     "Loja " & Guid.NewGuid.ToString("N"), situacao, auto)
        Dim loja As New modelBrilatra.Estabelecimento
        loja.SelecionaEstabelecimento(id)
        Modulo.GetProperty("estabBrilatra").SetValue(Nothing, loja)
        ' The module's id, CNPJ and aplicacao "P" are set as well, so each test starts in store
        ' mode on its own store.
        Modulo.GetField("id_estabelecimento").SetValue(Nothing, id)
        Modulo.GetField("cnpj").SetValue(Nothing, "12345678000195")
        Modulo.GetField("aplicacao").SetValue(Nothing, "P")
        Return loja
    End Function

    Private Shared Sub Clique(o As Object, metodo As String)
        ' Handlers are called with a Nothing sender and empty event args.
        Chamar(o, metodo, Nothing, EventArgs.Empty)
    End Sub

    Private Shared Function Celulas(grade As DataGridView, ParamArray colunas() As Integer) As String()
        ' Celulas joins the chosen columns' values of each row with spaces. For example, columns
        ' 1, 2 and 3 of a schedule row give "Domingo 08:00 12:30".
        Return grade.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", colunas.Select(Function(c) r.Cells(c).Value))).ToArray
    End Function

    <Fact>
    Public Sub Login_AdministradorDaLojaEntraOutroNao()
        Dim outra = NovaLoja()
        Dim loja = NovaLoja()
        ' A GUID suffix keeps the e-mails unique across runs.
        Dim sufixo = Guid.NewGuid.ToString("N") & "@teste"
        Dim adm = Sql("brilatra", "insert into usuario (email, senha, funcao) values (@p0, 's1', 'Administrador Loja'); select last_insert_id()", "adm" & sufixo)
        ' The user is linked to the store through usuario_estabelecimento. The second user is
        ' linked only to the other store.
        Sql("brilatra", "insert into usuario_estabelecimento values (@p0, @p1)", adm, loja.id_estabelecimento)
        Dim alheio = Sql("brilatra", "insert into usuario (email, senha, funcao) values (@p0, 's1', 'Administrador Loja'); select last_insert_id()", "alheio" & sufixo)
        Sql("brilatra", "insert into usuario_estabelecimento values (@p0, @p1)", alheio, outra.id_estabelecimento)

        ' Each case is an e-mail prefix, a password and the one thing expected to be seen. Success
        ' opens frmConfiguracao, and the other two cases show a message.
        For Each caso In {({"adm", "s1", "frmConfiguracao"}),
                          ({"alheio", "s1", "Seu Usuario Não tem permissão para essa ação!"}),
                          ({"adm", "errada", "Email ou Senha Invalidos! Tente Novamente!"})}
            Using d As New Dialogos(), f As New GerenciadorBrilatra.frmLogin("C")
                Membro(f, "EmailTB").Text = caso(0) & sufixo
                Membro(f, "SenhaTB").Text = caso(1)
                Chamar(f, "Login")
                Assert.Equal({caso(2)}, d.Vistos)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Configuracao_SalvaLojaEImpressoraELeDeVolta()
        Dim loja = NovaLoja()
        ' Windows always has the Run key that btnSalvar opens; under Mono it may be missing.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").Close()
        ' Saving writes the config file, so any file already there is kept and put back in
        ' Finally.
        Dim arquivo = Path.Combine(GerenciadorBrilatra.funcoes.DiretorioAplicativo, "configGerenciador.txt")
        Dim anterior = If(File.Exists(arquivo), File.ReadAllText(arquivo), Nothing)
        Dim idImpressora As Integer
        Try
            ' The first save inserts the printer, the second updates that same row.
            For Each caminho In {"/tmp/impressora-a", "/tmp/impressora-b"}
                Using d As New Dialogos("Configuração realizada com sucesso"), f As New GerenciadorBrilatra.frmConfiguracao
                    f.Show()
                    ' The settings are entered through the form's controls, as an operator would
                    ' enter them.
                    Membro(f, "cmbUsaTaltatix").Text = "S"
                    Membro(f, "txtNromaq").Text = "7"
                    Membro(f, "cmbAutorizacaoPedido").Text = "S"
                    Membro(f, "ck2viacomandoEntrega").Checked = True
                    Membro(f, "ckIniciarAuto").Checked = False
                    Membro(f, "cmbCaminho").Text = caminho
                    Membro(f, "cmbPulo").Text = "3"
                    Membro(f, "cmbNroColunas").Text = "40"
                    Membro(f, "cmbGuilhotina").Text = "S"
                    Membro(f, "cmbCtrlFluxo").Text = "N"
                    Clique(f, "btnSalvar_Click")
                    Assert.StartsWith("Configuração realizada com sucesso", d.Vistos(0))
                End Using
                ' The printer id is taken from the first save. The second save must keep it, which
                ' shows the row was updated rather than added.
                If idImpressora = 0 Then idImpressora = loja.idImpressora
                Assert.Equal(idImpressora, loja.idImpressora)
            Next
            ' The first two lines of the file are the store id and the CNPJ in digits only.
            Assert.Equal({"id_estabelecimento=" & loja.id_estabelecimento, "CNPJ=12345678000195"}, File.ReadAllLines(arquivo).Take(2))
        Finally
            If anterior Is Nothing Then File.Delete(arquivo) Else File.WriteAllText(arquivo, anterior)
        End Try

        Dim salva As New modelBrilatra.Estabelecimento
        salva.SelecionaEstabelecimento(loja.id_estabelecimento)
        ' The store is reloaded from the database, so the values come from what was saved.
        ' autorizacaopedido reads back as the boolean True.
        Assert.Equal({"S", "7", "True", "S", "S", idImpressora.ToString},
                     {salva.taltatix, salva.maquino_moventra.ToString, salva.autorizacaopedido.ToString, salva.imprimirComandoEntrega, salva.imprimir2ViaComandoEntrega, salva.idImpressora.ToString})
        ' The saved store is set in the module, so the new form loads its controls from it.
        Modulo.GetProperty("estabBrilatra").SetValue(Nothing, salva)
        Using f As New GerenciadorBrilatra.frmConfiguracao
            f.Show()
            Assert.Equal({"S", "7", "S", "/tmp/impressora-b", "3", "40", "S", "N"},
                         {"cmbUsaTaltatix", "txtNromaq", "cmbAutorizacaoPedido", "cmbCaminho", "cmbPulo", "cmbNroColunas", "cmbGuilhotina", "cmbCtrlFluxo"}.Select(Function(c) CStr(Membro(f, c).Text)))
            Assert.True(CBool(Membro(f, "ck2viacomandoEntrega").Checked))
        End Using
    End Sub

    <Fact>
    Public Sub Horarios_IncluidosListadosEExcluidos()
        Dim loja = NovaLoja()
        Using d As New Dialogos(), f As New GerenciadorBrilatra.frmConfiguracao
            f.Show()
            Dim grade As DataGridView = Membro(f, "dgvHorario")
            ' Two days are checked, and each one becomes its own schedule row.
            Membro(f, "CKDomingo").Checked = True
            Membro(f, "ckQuarta").Checked = True
            Membro(f, "txtHoraInicio").Text = "18:00"
            Membro(f, "txtHoraFim").Text = "08:00"
            Clique(f, "btnSalvarHorario_Click")
            ' An end time before the start time is refused with one message. No row is saved, as
            ' the two-row grid below shows.
            Assert.Equal({"Hora inicio/fim inválidas. A hora fim deve ser maior que hora inicio."}, d.Vistos)

            Membro(f, "txtHoraInicio").Text = "08:00"
            Membro(f, "txtHoraFim").Text = "12:30"
            Clique(f, "btnSalvarHorario_Click")
            Assert.Equal({"Domingo 08:00 12:30", "Quarta 08:00 12:30"}, Celulas(grade, 1, 2, 3))
            ' Saving a schedule also turns on the store's automatic opening.
            Assert.Equal("S", Sql("brilatra", "select aberturaFechamentoAuto from estabelecimento where id_estabelecimento=@p0", loja.id_estabelecimento))

            ' Only the first row stays selected, so one day is deleted.
            grade.ClearSelection()
            grade.Rows(0).Selected = True
            Clique(f, "btnExcluir_Click")
            Assert.Equal({"Quarta"}, Celulas(grade, 1))
            Assert.Equal("Registros excluidos com sucesso", d.Vistos.Last)
        End Using
        ' One schedule row is left in the database, matching the grid.
        Assert.Equal(1L, Sql("brilatra", "select count(*) from horario_funcionamento where id_estabelecimento=@p0", loja.id_estabelecimento))
    End Sub

    <Fact>
    Public Sub VerificaStatusLoja_SegueHorariosOuSituacao()
        ' Kept off the two minutes around midnight, so now plus or minus a minute is still today.
        Do While Now.TimeOfDay > New TimeSpan(23, 58, 30) OrElse Now.TimeOfDay < New TimeSpan(0, 1, 30)
            Threading.Thread.Sleep(1000)
        Loop
        ' Automatic opening is on and situacao is "FECHADO", so an open status can only come from
        ' the schedule.
        Dim loja = NovaLoja("S", "FECHADO")
        Dim id = loja.id_estabelecimento
        ' Today's row runs from 00:00 to one minute from now. DayOfWeek counts Sunday as 0.
        Dim horario = Sql("brilatra", "insert into horario_funcionamento (id_estabelecimento, dia, horaAbertura, horaFechamento) values (@p0, @p1, '00:00', @p2); select last_insert_id()",
                          id, CInt(Now.DayOfWeek), Now.AddMinutes(1).ToString("HH:mm:ss"))
        Using d As New Dialogos(), f As New GerenciadorBrilatra.frmPrincipal
            Dim status = Membro(f, "lblStatusLoja")
            Chamar(f, "verificaStatusLoja")
            Assert.Equal("Loja Aberta", CStr(status.Text))
            ' The check records gerenciadorAberto "S" and fills in dataConsultaGerenciador.
            Assert.Equal("S", Sql("brilatra", "select gerenciadorAberto from estabelecimento where id_estabelecimento=@p0 and dataConsultaGerenciador is not null", id))

            ' Moving the closing time to one minute ago closes the store on the next check.
            Sql("brilatra", "update horario_funcionamento set horaFechamento=@p0 where idHorarioFuncionamento=@p1", Now.AddMinutes(-1).ToString("HH:mm:ss"), horario)
            Chamar(f, "verificaStatusLoja")
            Assert.Equal("Loja Fechada", CStr(status.Text))

            ' Without automatic opening, situacao decides.
            Sql("brilatra", "update estabelecimento set aberturaFechamentoAuto='N', situacao='ABERTO' where id_estabelecimento=@p0", id)
            Chamar(f, "verificaStatusLoja")
            Assert.Equal("Loja Aberta", CStr(status.Text))
            ' None of the three checks showed a message.
            Assert.Empty(d.Vistos)
        End Using

        ' Started with the platform out of reach, the store stays unknown: two rounds of attempts,
        ' then the message that comes before End.
        Dim cnBrilatra = modelBrilatra.conexao.cnmySQL
        ' An empty store object is set, so the check has to reach the database.
        Modulo.GetProperty("estabBrilatra").SetValue(Nothing, New modelBrilatra.Estabelecimento)
        ' Nothing listens on port 1, so every connection attempt is refused.
        modelBrilatra.conexao.cnmySQL = "server=127.0.0.1;port=1;user id=brilatra;password=brilatra;database=brilatra"
        Try
            Using d As New Dialogos("Não foi possível obter dados do estabelecimento"), f As New GerenciadorBrilatra.frmPrincipal
                Chamar(f, "verificaStatusLoja")
                Assert.Equal({"Não foi possível obter dados do estabelecimento. Favor reabrir o Gerenciador."}, d.Vistos)
                Membro(f, "TimerMovimento").Enabled = False
            End Using
        Finally
            modelBrilatra.conexao.cnmySQL = cnBrilatra
        End Try
    End Sub

    <Fact>
    Public Sub Motivos_IncluidoAlteradoExcluidoPeloFrmMotivo()
        Dim outra = NovaLoja()
        ' The other store's reason must not appear in the grid, and it must survive the deletion.
        Sql("brilatra", "insert into motivo (id_estabelecimento, descricao) values (@p0, 'De outra loja')", outra.id_estabelecimento)
        Dim loja = NovaLoja()
        Using d As New Dialogos(), f As New GerenciadorBrilatra.frmMotivo
            f.Show()
            Dim grade As DataGridView = Membro(f, "dgvMotivo")
            Assert.Empty(Celulas(grade, 1))
            Membro(f, "txtMotivo").Text = "Sem entregador"
            Clique(f, "btnSalvar_Click")
            Assert.Equal({"Sem entregador"}, Celulas(grade, 1))

            ' A cell is selected and the click handler is called, which loads that row into the
            ' form. The next save then updates the row instead of adding one.
            grade.CurrentCell = grade.Rows(0).Cells(1)
            Chamar(f, "dgvMotivo_CellClick", grade, New DataGridViewCellEventArgs(1, 0))
            Membro(f, "txtMotivo").Text = "Chuva forte"
            Clique(f, "btnSalvar_Click")
            Assert.Equal({"Chuva forte"}, Celulas(grade, 1))

            grade.CurrentCell = grade.Rows(0).Cells(1)
            Chamar(f, "dgvMotivo_CellClick", grade, New DataGridViewCellEventArgs(1, 0))
            Clique(f, "btnExcluir_Click")
            Assert.Empty(Celulas(grade, 1))
            ' The three saves showed their messages in this order.
            Assert.Equal({"Motivo inserido com sucesso", "Motivo atualizado com sucesso", "Motivo excluido com sucesso"}, d.Vistos)
        End Using
        Assert.Equal(0L, Sql("brilatra", "select count(*) from motivo where id_estabelecimento=@p0", loja.id_estabelecimento))
        Assert.Equal(1L, Sql("brilatra", "select count(*) from motivo where id_estabelecimento=@p0", outra.id_estabelecimento))
    End Sub

    <Fact>
    Public Sub Reservas_AtrasadasViramPEALista()
        Dim loja = NovaLoja()
        ' An hour-old reservation with status "X" is the one expected to become "P".
        Dim atrasada = Sql("brilatra", "insert into reservamesa (id_estabelecimento, nomeCliente, dataReserva, qtdPessoas, status) values (@p0, 'Ana', @p1, 4, 'X'); select last_insert_id()", loja.id_estabelecimento, Now.AddHours(-1))
        ' A reservation two hours ahead keeps its status "A".
        Dim futura = Sql("brilatra", "insert into reservamesa (id_estabelecimento, nomeCliente, dataReserva, qtdPessoas, status) values (@p0, 'Bia', @p1, 2, 'A'); select last_insert_id()", loja.id_estabelecimento, Now.AddHours(2))
        Using d As New Dialogos(), f As New GerenciadorBrilatra.frmPrincipal
            ' The click opens frmReservaMesa, which is found among the open forms.
            Clique(f, "PictureBox2_Click")
            Using lista = Application.OpenForms.OfType(Of GerenciadorBrilatra.frmReservaMesa).Single
                ' Columns 0, 1, 4 and 5 give code, name, party size and status, so the list
                ' already shows the new status.
                Assert.Equal({$"{atrasada} Ana 4 P", $"{futura} Bia 2 A"}, Celulas(Membro(lista, "dgvReservas"), 0, 1, 4, 5))
            End Using
            Assert.Empty(d.Vistos)
        End Using
        ' The status change is also saved in the database.
        Assert.Equal("P", Sql("brilatra", "select status from reservamesa where codigo=@p0", atrasada))
    End Sub

    <Fact>
    Public Sub Bandeja_AbreMotivosNaoFechaAJanelaEFechaALoja()
        Dim loja = NovaLoja("N", "ABERTO")
        Using d As New Dialogos(), f As New GerenciadorBrilatra.frmPrincipal
            f.Show()
            ' The menu item opens frmMotivo, which Dialogos records by name.
            CType(Membro(f, "MotivosToolStripMenuItem"), ToolStripMenuItem).PerformClick()
            f.Close()
            ' Closing the main window leaves the form undisposed.
            Assert.False(f.IsDisposed)
            ' finalizarMovimento shows one message and sets the label. In the database it writes
            ' situacao "FECHADO" and gerenciadorAberto "N".
            Chamar(f, "finalizarMovimento")
            Assert.Equal({"frmMotivo", "A Loja foi fechada."}, d.Vistos)
            Assert.Equal("Loja Fechada", CStr(Membro(f, "lblStatusLoja").Text))
        End Using
        Assert.Equal("FECHADO N", Sql("brilatra", "select concat(situacao, ' ', gerenciadorAberto) from estabelecimento where id_estabelecimento=@p0", loja.id_estabelecimento))
    End Sub
End Class
