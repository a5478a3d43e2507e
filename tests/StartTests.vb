''' <summary>
''' The store-mode start, Form1_Load as the program runs it, from configGerenciador.txt and
''' TALTATIX.UDL beside the exe.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' The formatted CNPJ is kept in the store rows. Most configs pass its digits only; the
    ''' JalsaLia config passes this formatted form.
    ''' </summary>
    Private Const CNPJ = "12.345.678/0001-95"
    ''' <summary>Where set, answers the start's message boxes itself, with the main window at hand.</summary>
    Private Shared responder As Func(Of GerenciadorBrilatra.frmPrincipal, Form, Boolean)

    ''' <summary>Runs Form1_Load on a new main window with this config file, closing its messages.</summary>
    Private Shared Function Iniciar(config As String, ParamArray abortarEm() As String) As (frm As GerenciadorBrilatra.frmPrincipal, vistos As List(Of String))
        ' The config file goes beside the program's executable, where the start reads
        ' configGerenciador.txt.
        Dim arquivo = Path.Combine(Path.GetDirectoryName(Programa.Location), "configGerenciador.txt")
        ' No other process with this name may be running during the start.
        Assert.Single(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName))
        ' The file is written before Form1_Load reads it and removed in Finally.
        File.WriteAllText(arquivo, config)
        EscreverUdl()
        Dim frm As New GerenciadorBrilatra.frmPrincipal
        Try
            ' The responder is wrapped so it also receives this main window. It stays Nothing when
            ' no responder is set.
            Using d As New Dialogos(abortarEm) With {.Responder = If(responder Is Nothing, Nothing, Function(f) responder(frm, f))}
                Chamar(frm, "Form1_Load", frm, EventArgs.Empty)
                ' Both timers are switched off after the load, so they cannot fire during the
                ' assertions or later tests.
                CType(Membro(frm, "TimerMovimento"), Timer).Enabled = False
                CType(Membro(frm, "TimerImportarPedido"), Timer).Enabled = False
                Return (frm, d.Vistos)
            End Using
        Finally
            ' Cleanup runs even if the load throws. aplicacao is reset to "P", so a mode left by
            ' an APLICACAO line does not carry into later tests.
            File.Delete(arquivo)
            Modulo.GetField("aplicacao").SetValue(Nothing, "P")
        End Try
    End Function

    Private Shared Function NovaLoja() As Integer
        ' The taltatix config holds codloja 7, which the start test expects in the module's
        ' codloja.
        Sql("taltatix", "delete from config; insert into config (codloja) values (7)")
        ' A GUID makes the store name unique on each run. taltatix is "S".
        Return Sql("brilatra", "insert into estabelecimento (nome, cnpj, situacao, taltatix) values (@p0, @p1, 'ABERTO', 'S'); select last_insert_id()", "Loja Inicio " & Guid.NewGuid.ToString("N"), CNPJ)
    End Function

    <Fact>
    Public Sub InicioCarregaLojaVinculaMaquinaEMostraPedidosDoDia()
        Dim id = NovaLoja()
        Dim cliente = Sql("brilatra", "insert into cliente (nome) values ('Cliente Inicio'); select last_insert_id()")
        ' One imported order dated now is the one counted in "Pedidos: 1".
        Sql("brilatra", "insert into pedido (id_estabelecimento, idcliente, data, total, statusImportacao) values (@p0, @p1, now(), 30, 'S')", id, cliente)

        Dim inicio = Iniciar("id_estabelecimento=" & id & vbCrLf & "CNPJ=12345678000195" & vbCrLf & "INICIARAUTO=1" & vbCrLf)

        Assert.Equal(Sql("brilatra", "select nome from estabelecimento where id_estabelecimento=@p0", id), Membro(inicio.frm, "lblLoja").Text)
        Assert.Equal("Loja Aberta", Membro(inicio.frm, "lblStatusLoja").Text)
        Assert.Equal(7, Modulo.GetField("codloja").GetValue(Nothing))
        Assert.Equal("Pedidos: 1", Membro(inicio.frm, "lblTotalPedidos").Text)
        Assert.Contains("Máquina Padrão Gravada!", inicio.vistos)
        ' The machine is bound through RetornaMAC (WMI) to one of this machine's adapters.
        Dim macs = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces.
            Select(Function(n) String.Join(":", n.GetPhysicalAddress.GetAddressBytes.Select(Function(b) b.ToString("X2"))))
        ' The network adapters' MACs are written as uppercase hex pairs joined by colons, and the
        ' stored MAC must be one of them.
        Assert.Contains(CStr(Sql("brilatra", "select macGerenciador from estabelecimento where id_estabelecimento=@p0", id)), macs)
        Assert.Equal(Net.Dns.GetHostName, Sql("brilatra", "select nomeMaqGerenciador from estabelecimento where id_estabelecimento=@p0", id))
        inicio.frm.Dispose()

        ' Bound to another machine: the timers wait while the operator is asked, and OK makes this one the store's.
        Sql("brilatra", "update estabelecimento set macGerenciador='00:11:22:33:44:55' where id_estabelecimento=@p0", id)
        Dim timersNaPergunta As New List(Of Boolean)
        ' Only the window titled "ABERTO EM OUTRA..." is answered here, with OK. It also records
        ' whether either timer was enabled at that moment. Returning False leaves every other
        ' message to Dialogos.
        responder = Function(frm, f)
                        If Not f.Text.StartsWith("ABERTO EM OUTRA") Then Return False
                        timersNaPergunta.Add(Membro(frm, "TimerImportarPedido").Enabled Or Membro(frm, "TimerMovimento").Enabled)
                        f.DialogResult = DialogResult.OK
                        Return True
                    End Function
        Try
            Dim outra = Iniciar("id_estabelecimento=" & id & vbCrLf & "CNPJ=12345678000195" & vbCrLf & "INICIARAUTO=1" & vbCrLf)
            ' The question came exactly once, and both timers were off while it was shown.
            Assert.Equal({False}, timersNaPergunta)
            Assert.Contains("Máquina Padrão Alterada!", outra.vistos)
            ' Answering OK wrote this machine's MAC back over the other machine's.
            Assert.Contains(CStr(Sql("brilatra", "select macGerenciador from estabelecimento where id_estabelecimento=@p0", id)), macs)
            outra.frm.Dispose()
        Finally
            ' The responder is cleared, so later starts answer their messages the usual way.
            responder = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub InicioRecusaLinhaInvalidaECnpjErrado()
        ' A non-numeric id makes the file invalid. The start is expected to stop at that message.
        Dim invalida = Iniciar("id_estabelecimento=abc" & vbCrLf, "Arquivo de configuração inválido")
        Assert.StartsWith("Arquivo de configuração inválido", invalida.vistos.First)
        ' The label keeps its initial text, because no store was loaded.
        Assert.Equal("Carregando...", Membro(invalida.frm, "lblLoja").Text)
        invalida.frm.Dispose()

        Dim id = NovaLoja()
        ' This CNPJ differs from the store's, so the store must be refused.
        Dim errado = Iniciar("id_estabelecimento=" & id & vbCrLf & "CNPJ=99.999.999/0001-99" & vbCrLf & "INICIARAUTO=1" & vbCrLf, "CNPJ inconsistente")
        Assert.Contains(errado.vistos, Function(m) m.StartsWith("CNPJ inconsistente"))
        ' The refused store's name never reaches the label.
        Assert.NotEqual(Sql("brilatra", "select nome from estabelecimento where id_estabelecimento=@p0", id), Membro(errado.frm, "lblLoja").Text)
        errado.frm.Dispose()
    End Sub

    <Fact>
    Public Sub InicioCallCenterMostraLojaELigaOTimer()
        Dim id = NovaLoja()
        ' The call-center config has no CNPJ line.
        Dim inicio = Iniciar("id_estabelecimento=" & id & vbCrLf & "INICIARAUTO=1" & vbCrLf & "APLICACAO=CALLCENTER" & vbCrLf)
        Assert.Equal(Sql("brilatra", "select nome from estabelecimento where id_estabelecimento=@p0", id), Membro(inicio.frm, "lblLoja").Text)
        Assert.True(Membro(inicio.frm, "TimerCallCenter").Enabled)
        inicio.frm.Dispose()
    End Sub

    <Fact>
    Public Sub InicioJalsaLiaTrocaAConexaoDaPlataforma()
        Dim id = NovaLoja()
        ' The platform connection string is saved, because JalsaLia mode replaces it. Finally
        ' restores it for the other tests.
        Dim cnBrilatra = modelBrilatra.conexao.cnmySQL
        Try
            Dim inicio = Iniciar("id_estabelecimento=" & id & vbCrLf & "CNPJ=" & CNPJ & vbCrLf & "INICIARAUTO=1" & vbCrLf & "APLICACAO=JALSALIA" & vbCrLf)
            ' In JalsaLia mode the connection string comes from the cnmySQLJalsaLia app setting.
            Assert.Equal(Configuration.ConfigurationManager.AppSettings("cnmySQLJalsaLia"), modelBrilatra.conexao.cnmySQL)
            Assert.Equal("Gerenciador JalsaLia", inicio.frm.Name)
            Assert.Equal(Sql("brilatra", "select nome from estabelecimento where id_estabelecimento=@p0", id), Membro(inicio.frm, "lblLoja").Text)
            inicio.frm.Dispose()
        Finally
            modelBrilatra.conexao.cnmySQL = cnBrilatra
        End Try
    End Sub
End Class
