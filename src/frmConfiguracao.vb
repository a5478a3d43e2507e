' Edits the shared establishment settings in moduloGerenciador.estabBrilatra, its optional printer
' record and its weekly opening hours through one dialog. On load, the controls are filled from
' the shared object. On save, the input is checked and copied back. The printer is inserted or
' updated first so its id is known before the establishment is updated. After that,
' configGerenciador.txt and the per-user Windows Run registry value are rewritten and the process
' ends. A second tab adds one HorarioFuncionamento record per checked weekday, and its grid is
' reloaded whenever the tab is shown.
Imports System.IO

Public Class frmConfiguracao

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Try

            ' Printing the delivery slip needs a printer path, and a path made only of spaces
            ' counts as empty.
            If ckImprimirComando.Checked And cmbCaminho.Text.Trim.Length = 0 Then
                MsgBox("Caminho da impressora não informado.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' The email fields are checked for length without trimming, so a value of one space
            ' passes this test.
            If (ckEnviarEmail.Checked) And (txtSMTP.Text.Length = 0 Or txtEmail.Text.Length = 0 Or txtSenha.Text.Length = 0) Then
                MsgBox("Configuração de email inválida. Verifique os campos Servidor SMTP, email e senha.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' An empty machine number becomes "0", so the numeric test below and the later
            ' assignment always get a number-like value.
            If txtNromaq.Text.Trim.Length = 0 Then
                txtNromaq.Text = 0
            End If

            If cmbUsaTaltatix.Text = "S" Then
                ' OrElse keeps a non-numeric text from being compared with 0. Example: with
                ' taltatix "S", a machine number of "0" (or one left blank) fails here, while "3"
                ' passes.
                If Not IsNumeric(txtNromaq.Text) OrElse txtNromaq.Text <= 0 Then
                    MsgBox("Numero de Máquina obrigatório quando utiliza o sistema taltatix.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If

            If cmbAutorizacaoPedido.Text.Trim.Length = 0 Then
                MsgBox("Campo exibir tela de autorização de pedido não informado.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' From here the shared object is changed in memory. If a later step exits early, these
            ' changes stay in memory even though nothing was saved.
            moduloGerenciador.estabBrilatra.taltatix = cmbUsaTaltatix.Text
            moduloGerenciador.estabBrilatra.maquino_moventra = txtNromaq.Text
            moduloGerenciador.estabBrilatra.autorizacaopedido = cmbAutorizacaoPedido.Text.Equals("S")
            moduloGerenciador.estabBrilatra.servidoremail = txtSMTP.Text
            moduloGerenciador.estabBrilatra.email = txtEmail.Text
            moduloGerenciador.estabBrilatra.senhaemail = txtSenha.Text
            moduloGerenciador.estabBrilatra.enviaremailnotificacaocliente = IIf(ckEnviarEmail.Checked, "S", "N")
            moduloGerenciador.estabBrilatra.habilitaSSL = If(ckSSL.Checked = True, "S", "N")
            moduloGerenciador.estabBrilatra.imprimirComandoEntrega = IIf(ckImprimirComando.Checked, "S", "N")
            moduloGerenciador.estabBrilatra.imprimir2ViaComandoEntrega = IIf(ck2viacomandoEntrega.Checked, "S", "N")
            moduloGerenciador.estabBrilatra.imprimirCodProdCmdEntrega = IIf(ckImprimirCodigo.Checked, "S", "N")
            ' Automatic opening and closing is switched on by every save, whatever the form shows.
            moduloGerenciador.estabBrilatra.aberturaFechamentoAuto = "S"
            If ckImprimirComando.Checked = True Then
                ' A new printer object replaces any loaded one and reuses the establishment's
                ' printer id, so the next step chooses between update and insert.
                moduloGerenciador.estabBrilatra.impressora = New modelBrilatra.Impressora
                With moduloGerenciador.estabBrilatra.impressora
                    .idImpressora = moduloGerenciador.estabBrilatra.idImpressora
                    .caminho = cmbCaminho.Text
                    ' A non-numeric feed value falls back to 8 and a non-numeric column count to
                    ' 48. For example, "abc" in the feed box gives a feed of 8.
                    .pulo = If(IsNumeric(cmbPulo.Text.Trim()), cmbPulo.Text.Trim(), 8)
                    .nroColunas = If(IsNumeric(cmbNroColunas.Text), cmbNroColunas.Text, 48)
                    .guilhotina = cmbGuilhotina.Text
                    .controleDeFluxo = cmbCtrlFluxo.Text
                End With
                ' An id above zero means a linked printer already exists and is updated. Otherwise
                ' the printer is inserted and its new id is copied to the establishment, so the
                ' update below stores the link.
                If moduloGerenciador.estabBrilatra.idImpressora > 0 Then
                    If Not moduloGerenciador.estabBrilatra.impressora.atualizar Then
                        MsgBox("Nao foi possivel atualizar as informações de impressora.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                Else
                    If moduloGerenciador.estabBrilatra.impressora.inserir Then
                        moduloGerenciador.estabBrilatra.idImpressora = moduloGerenciador.estabBrilatra.impressora.idImpressora
                    Else
                        MsgBox("Não foi possivel inserir a impressora.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If
            End If

            ' The establishment is written only after the printer step has succeeded. If it fails,
            ' the file and the registry are left as they were.
            If moduloGerenciador.estabBrilatra.atualizar Then
                ' The path is built from the application directory, and StreamWriter replaces the
                ' earlier contents of the file.
                Dim sw As StreamWriter = New StreamWriter(funcoes.DiretorioAplicativo & "\configGerenciador.txt")

                If ckIniciarAuto.Checked Then
                    moduloGerenciador.iniciarAuto = 1
                Else
                    moduloGerenciador.iniciarAuto = 0
                End If

                Try
                    sw.WriteLine("id_estabelecimento=" & moduloGerenciador.estabBrilatra.id_estabelecimento)
                    ' Punctuation and spaces are removed from the CNPJ, so "12.345/6-7" is written
                    ' as "1234567".
                    sw.WriteLine("CNPJ=" & moduloGerenciador.estabBrilatra.cnpj.Replace(".", "").Replace("/", "").Replace("-", "").Replace(" ", ""))
                    sw.WriteLine("INICIARAUTO=" & moduloGerenciador.iniciarAuto)
                Catch x As Exception
                    ' A write error is only reported. The registry update and the shutdown still
                    ' run.
                    MsgBox("Erro ao escrever no arquivo de configuração. Detalhes: " & x.Message)
                Finally
                    sw.Close()
                End Try

                ' The registry value is named after the process, with ".vshost" and ".exe" removed
                ' so the name matches with or without the debug host.
                Dim key As String = Process.GetCurrentProcess().ProcessName.Replace(".vshost", "").Replace(".exe", "")
                Dim reg As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run\", True)
                ' Any old value is deleted first and added back only when auto-start is checked,
                ' so unchecking it removes the start-up entry.
                If Not IsNothing(reg.GetValue(key)) Then
                    reg.DeleteValue(key)
                End If

                If ckIniciarAuto.Checked Then
                    reg.SetValue(key, System.Reflection.Assembly.GetExecutingAssembly.Location)
                End If

                ' The End statement that follows stops the whole application at once, so the new
                ' settings take effect only after a restart.
                MsgBox("Configuração realizada com sucesso." & vbCrLf & "Será necessário encerrar o Gerenciador para carregar as novas configurações.", MsgBoxStyle.Information)
                End
            Else
                MsgBox("Não foi possivel realizar a atualização", MsgBoxStyle.Critical)
            End If
        Catch x As Exception
            MsgBox("Erro ao salvar configuração. Detalhes: " & x.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub frmConfiguracao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblNomeEstabelecimento.Text = moduloGerenciador.estabBrilatra.nome
        lblIDestabelecimento.Text = moduloGerenciador.estabBrilatra.id_estabelecimento
        cmbUsaTaltatix.Text = moduloGerenciador.estabBrilatra.taltatix
        txtNromaq.Text = moduloGerenciador.estabBrilatra.maquino_moventra
        cmbAutorizacaoPedido.Text = IIf(moduloGerenciador.estabBrilatra.autorizacaopedido, "S", "N")
        ckEnviarEmail.Checked = moduloGerenciador.estabBrilatra.enviaremailnotificacaocliente.Equals("S")
        txtSMTP.Text = moduloGerenciador.estabBrilatra.servidoremail
        txtEmail.Text = moduloGerenciador.estabBrilatra.email
        txtSenha.Text = moduloGerenciador.estabBrilatra.senhaemail
        ckImprimirComando.Checked = moduloGerenciador.estabBrilatra.imprimirComandoEntrega.Equals("S")
        ck2viacomandoEntrega.Checked = moduloGerenciador.estabBrilatra.imprimir2ViaComandoEntrega.Equals("S")
        ' The auto-start box is checked only when iniciarAuto equals the text "1".
        ckIniciarAuto.Checked = moduloGerenciador.iniciarAuto.Equals("1")
        ckImprimirCodigo.Checked = moduloGerenciador.estabBrilatra.imprimirCodProdCmdEntrega.Equals("S")
        ckSSL.Checked = moduloGerenciador.estabBrilatra.habilitaSSL.Equals("S")

        ' Printer fields are filled only when a printer id is linked. A printer object is created
        ' first if none is loaded, so selecting it has an instance to fill.
        If moduloGerenciador.estabBrilatra.idImpressora > 0 Then
            If IsNothing(moduloGerenciador.estabBrilatra.impressora) Then moduloGerenciador.estabBrilatra.impressora = New modelBrilatra.Impressora
            If moduloGerenciador.estabBrilatra.impressora.selecionar(moduloGerenciador.estabBrilatra.idImpressora) Then
                cmbCaminho.Text = moduloGerenciador.estabBrilatra.impressora.caminho
                cmbPulo.Text = moduloGerenciador.estabBrilatra.impressora.pulo
                cmbNroColunas.Text = moduloGerenciador.estabBrilatra.impressora.nroColunas
                cmbGuilhotina.Text = moduloGerenciador.estabBrilatra.impressora.guilhotina
                cmbCtrlFluxo.Text = moduloGerenciador.estabBrilatra.impressora.controleDeFluxo
            End If
        End If

    End Sub

    ''' <summary>
    ''' The checked days are built into a comma list in order from Sunday (0) to Saturday (6).
    ''' Checking Monday and Wednesday gives "1,3".
    ''' </summary>
    Private Sub btnSalvarHorario_Click(sender As Object, e As EventArgs) Handles btnSalvarHorario.Click
        Try
            Dim dia As String = ""
            If CKDomingo.Checked Then
                dia = "0"
            End If
            If ckSegunda.Checked Then
                If dia.Trim.Length > 0 Then
                    dia &= ",1"
                Else
                    dia = "1"
                End If
            End If
            If ckTerca.Checked Then
                If dia.Trim.Length > 0 Then
                    dia &= ",2"
                Else
                    dia = "2"
                End If

            End If
            If ckQuarta.Checked Then
                If dia.Trim.Length > 0 Then
                    dia &= ",3"
                Else
                    dia = "3"
                End If
            End If
            If ckQuinta.Checked Then
                If dia.Trim.Length > 0 Then
                    dia &= ",4"
                Else
                    dia = "4"
                End If

            End If
            If ckSexta.Checked Then
                If dia.Trim.Length > 0 Then
                    dia &= ",5"
                Else
                    dia = "5"
                End If

            End If
            If CkSabado.Checked Then
                If dia.Trim.Length > 0 Then
                    dia &= ",6"
                Else
                    dia = "6"
                End If

            End If
            ' A save needs at least one day and an end time later than the start time. The times
            ' are compared as dates, so "08:00" to "18:00" passes and "18:00" to "08:00" fails.
            If dia.Trim.Length > 0 AndAlso IsDate(txtHoraInicio.Text) AndAlso IsDate(txtHoraFim.Text) AndAlso CDate(txtHoraFim.Text) > CDate(txtHoraInicio.Text) Then
                Dim dias() As String = Split(dia, ",")
                For Each d As String In dias
                    ' One record is inserted for each selected day with the same hours. The result
                    ' of each insert is not checked.
                    Dim hf As New modelBrilatra.HorarioFuncionamento(moduloGerenciador.estabBrilatra.id_estabelecimento) With {.dia = d, .horaAbertura = txtHoraInicio.Text, .horaFechamento = txtHoraFim.Text}
                    hf.inserir()
                Next
            Else
                If dia.Trim.Length = 0 Then
                    MsgBox("Nenhum dia selecionado.", MsgBoxStyle.Exclamation)
                    Exit Sub
                Else
                    MsgBox("Hora inicio/fim inválidas. A hora fim deve ser maior que hora inicio.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If
            ' Saving hours also switches automatic opening and closing on and writes the
            ' establishment again.
            moduloGerenciador.estabBrilatra.aberturaFechamentoAuto = "S"
            moduloGerenciador.estabBrilatra.atualizar()
            ' The inputs are cleared and the grid is reloaded from storage, so it shows the rows
            ' just inserted.
            limparTela()
            carregarHorarios()
            MsgBox("Configuração realizada com sucesso", MsgBoxStyle.Information)

        Catch x As Exception
            MsgBox("Erro ao salvar Horario Funcionamento. Detalhes: " & x.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub limparTela()
        CKDomingo.Checked = False
        ckSegunda.Checked = False
        ckTerca.Checked = False
        ckQuarta.Checked = False
        ckQuinta.Checked = False
        ckSexta.Checked = False
        CkSabado.Checked = False
        txtHoraInicio.Text = ""
        txtHoraFim.Text = ""
    End Sub

    Private Sub carregarHorarios()
        Try

            ' Each grid row starts with the record id, which the delete handler reads from cell 0.
            Dim lista As List(Of modelBrilatra.HorarioFuncionamento) = (New modelBrilatra.HorarioFuncionamento(moduloGerenciador.estabBrilatra.id_estabelecimento)).selecionar
            dgvHorario.Rows.Clear()
            For Each item As modelBrilatra.HorarioFuncionamento In lista
                dgvHorario.Rows.Add(item.idHorarioFuncionamento, item.diaStr, item.horaAbertura, item.horaFechamento)
            Next

        Catch x As Exception
            MsgBox("Erro ao carregar horarios. Detalhes: " & x.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Tab index 1 is the hours tab, so its grid is refreshed each time that tab is selected.
        If TabControl1.SelectedIndex = 1 Then
            carregarHorarios()
        End If
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Try
            If dgvHorario.SelectedRows.Count > 0 Then
                Dim hf As New modelBrilatra.HorarioFuncionamento(moduloGerenciador.estabBrilatra.id_estabelecimento)
                ' One HorarioFuncionamento instance deletes every selected row by the id taken
                ' from the row's first cell.
                For Each row As DataGridViewRow In dgvHorario.SelectedRows
                    hf.excluir(row.Cells(0).Value)
                Next
                carregarHorarios()
                MsgBox("Registros excluidos com sucesso", MsgBoxStyle.Information)
            Else
                MsgBox("Nehnum registro selecionado", MsgBoxStyle.Exclamation)
            End If

        Catch x As Exception
            MsgBox("Erro ao excluir configuração de horario funcionamento. Detalhes: " & x.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ckImprimirComando_CheckedChanged(sender As Object, e As EventArgs) Handles ckImprimirComando.CheckedChanged
        ' Unchecking delivery-slip printing also clears the second-copy option, because a second
        ' copy needs the first.
        If Not ckImprimirComando.Checked Then
            ck2viacomandoEntrega.Checked = False
        End If
    End Sub

    Private Sub ck2viacomandoEntrega_CheckedChanged(sender As Object, e As EventArgs) Handles ck2viacomandoEntrega.CheckedChanged
        ' Checking the second copy also checks delivery-slip printing. The two handlers trigger
        ' each other but settle after one change each.
        If ck2viacomandoEntrega.Checked Then
            ckImprimirComando.Checked = True
        End If
    End Sub

End Class
