''' <summary>
''' Checks the ESC/POS ticket builder end to end. Each printing test builds a 40-column printer
''' whose caminho is a temporary file, then runs inicializaImpressao, the caller's lines and
''' finalizaImpressao in that order before inspecting the bytes written. The column helpers are
''' tested directly, with no file involved.
''' </summary>
Public Class UtilitariosTests

    ''' <summary>
    ''' Every expected width in the assertions follows from ncolunas being 40 here.
    ''' </summary>
    Private Shared Function novaImpressora(caminho As String, guilhotina As String) As utilitarios.gerenciadorImpressao.ImpressoraType
        Dim i As New utilitarios.gerenciadorImpressao.ImpressoraType
        i.nome = "Impressora Brilatra"
        i.caminho = caminho
        i.ncolunas = 40
        i.guilhotina = guilhotina
        Return i
    End Function

    Private Shared Function imprimir(guilhotina As String, linhas As Action(Of utilitarios.gerenciadorImpressao.impressor)) As Byte()
        ' GetTempFileName creates an empty file, so the append in finalizaImpressao leaves only
        ' this ticket's bytes, and the Finally deletes the file even when printing throws.
        Dim caminho As String = Path.GetTempFileName()
        Try
            Dim imp As New utilitarios.gerenciadorImpressao.impressor(novaImpressora(caminho, guilhotina))
            imp.inicializaImpressao()
            linhas(imp)
            imp.finalizaImpressao()
            Return File.ReadAllBytes(caminho)
        Finally
            File.Delete(caminho)
        End Try
    End Function

    <Fact>
    Public Sub TituloCentralizadoPreenchidoNaLargura()
        Dim bytes = imprimir("N", Sub(imp)
                                      imp.imprimirLinha(":: BRILATRA ::", 12, False, True, False, True, False, True, "-")
                                      imp.imprimirLinha("PEDIDO: 77" & vbCrLf, 14, True, False, False, False, False, True)
                                  End Sub)
        Dim texto = Text.Encoding.GetEncoding(850).GetString(bytes)
        ' The title has 14 characters in 40 columns, so the left side is (40-14)\2 = 13 and the
        ' right is 40-14-13 = 13, filled with the dash because preencher is set.
        Assert.Contains(StrDup(13, "-") & ":: BRILATRA ::" & StrDup(13, "-") & vbLf, texto)
        ' Without preencher the title is centered with spaces; the caller's vbCrLf ends the line once.
        Assert.Contains(Space(15) & "PEDIDO: 77" & Space(15) & vbLf, texto)
    End Sub

    <Fact>
    Public Sub TabulacaoCortaEPreencheDevolvendoResto()
        ' An empty caminho is enough here because neither Tabulacao nor separaLinha writes the
        ' file.
        Dim imp As New utilitarios.gerenciadorImpressao.impressor(novaImpressora("", "N"))
        Dim resto As String = "antigo"
        ' resto is ByRef and always reset, so the earlier "antigo" is cleared even when the text
        ' fits.
        Assert.Equal("QTDE    ", imp.Tabulacao("QTDE", 8, 185, 0, 0, 0, resto))
        Assert.Equal("", resto)
        ' The 29 characters are cut at 24, and the remaining "UEIJO" is trimmed and returned
        ' through resto.
        Assert.Equal("X-BURGUER ESPECIAL COM Q", imp.Tabulacao("X-BURGUER ESPECIAL COM QUEIJO", 24, 0, 0, 0, 0, resto))
        Assert.Equal("UEIJO", resto)
    End Sub

    <Fact>
    Public Sub SeparaLinhaNaLargura()
        Assert.Equal(StrDup(40, "="), New utilitarios.gerenciadorImpressao.impressor(novaImpressora("", "N")).separaLinha("="))
    End Sub

    <Fact>
    Public Sub TicketEscritoNoCaminhoComCorteSoComGuilhotina()
        Dim linhas As Action(Of utilitarios.gerenciadorImpressao.impressor) = Sub(imp)
                                                 imp.imprimirLinha("Cliente: João", 12, False, False, False, False, False, False)
                                                 imp.imprimirLinha("TOTAL >> 12,50", 15, True, False, False, False, False, False)
                                             End Sub
        Dim comCorte = imprimir("S", linhas)
        Dim texto = Text.Encoding.GetEncoding(850).GetString(comCorte)
        Assert.Contains("Cliente: João" & vbLf, texto)
        ' Code page 850: ã is 0xC6. Bold (ESC E 1) and double height (GS ! 1) precede the total.
        Assert.Contains(CByte(&HC6), comCorte)
        Assert.Contains(ChrW(27) & "E" & ChrW(1), texto)
        Assert.Contains(ChrW(29) & "!" & ChrW(1), texto)
        Assert.EndsWith(ChrW(29) & "V" & ChrW(1), texto)
        ' With guilhotina "N", the same lines produce no cut command anywhere in the output.
        Assert.DoesNotContain(ChrW(29) & "V", Text.Encoding.GetEncoding(850).GetString(imprimir("N", linhas)))
    End Sub

End Class
