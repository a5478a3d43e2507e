''' <summary>
''' Holds one option of a combo, with its quantity and price fields and the products attached to it,
''' and loads these options from the opcaoCombo table. selecionaOpcoesCombo reads all options of a
''' combo and selecionaOpcaoCombo reads one. Both fill each option's produtos by the same rule: they
''' call selecionaProdutosOpcaoCombo when the option has a department code, and otherwise load the
''' single product in codProd. Each method opens its own connection, so the product queries can run
''' while the option reader keeps its own connection open.
''' </summary>
Public Class OpcaoComboModel
    Public Property idOpcaoCombo As Integer
    Public Property descricao As String = ""
    Public Property codDepto As String = ""
    Public Property nomeDepto As String = ""
    Public Property codProd As Integer
    Public Property quantidade As Decimal
    Public Property quantidadeMinima As Decimal
    Public Property valorUni As Decimal
    Public Property valorTotal As Decimal
    Public Property sequencia As Integer

    Public Property produtos As New List(Of produto)

    Public Property cobrarprecoproduto As String = ""

    ''' <summary>
    ''' Builds and returns a new instance rather than filling the one it is called on. When no row
    ''' matches, the returned object keeps its defaults: id 0 and an empty produtos list.
    ''' </summary>
    Public Function selecionaOpcaoCombo(idOpcaoCombo As Integer) As OpcaoComboModel
        Dim cmdconSQL As New SqlClient.SqlCommand
        cmdconSQL.Connection = New SqlClient.SqlConnection(dados.GetConSQL.Trim())
        Dim reg As SqlClient.SqlDataReader
        Dim opcaoCombo As New OpcaoComboModel

        cmdconSQL.CommandText = "select * from opcaoCombo where idOpcaoCombo=@idOpcaoCombo "
        cmdconSQL.Parameters.Add("@idOpcaoCombo", SqlDbType.Int).Value = idOpcaoCombo

        Try
            cmdconSQL.Connection.Open()
            reg = cmdconSQL.ExecuteReader()
            If reg.Read() Then
                opcaoCombo.idOpcaoCombo = mCint(reg("idOpcaoCombo"))
                opcaoCombo.codProd = mCint(reg("codproduto"))
                opcaoCombo.codDepto = mCstr(reg("codDepto"))
                opcaoCombo.descricao = mCstr(reg("descricao"))
                opcaoCombo.quantidade = mCdec(reg("quantidade"))
                opcaoCombo.quantidadeMinima = mCdec(reg("qtdeMinima"))
                opcaoCombo.valorUni = mCdec(reg("valorUni"))
                opcaoCombo.sequencia = mCint(reg("sequencia"))
                opcaoCombo.cobrarprecoproduto = mCstr(reg("cobrarprecoproduto"))

                ' The department code takes precedence over codProd. With codDepto set, the
                ' products come from the link table and codProd is ignored. With codDepto empty
                ' and codProd 15, produtos holds just product 15 if it loads, and with codProd 0
                ' it stays empty.
                If Not IsNothing(opcaoCombo.codDepto) AndAlso opcaoCombo.codDepto <> "" Then
                    opcaoCombo.produtos = selecionaProdutosOpcaoCombo(opcaoCombo.idOpcaoCombo)
                Else
                    If opcaoCombo.codProd > 0 Then
                        Dim prod As New produto
                        If prod.selecionar(opcaoCombo.codProd) Then
                            opcaoCombo.produtos.Add(prod)
                        End If
                    End If
                End If

            End If
            Return opcaoCombo

        Catch ex As Exception
            ' Any failure, whether from the open, the query or a product load, is rethrown as a
            ' plain Exception whose message puts this text before the original message.
            Throw New Exception("Erro ao selecionar opcao combo. Detalhes: " + ex.Message)
        Finally
            ' Runs after the Return or the rethrow, so the connection is closed on every path.
            cmdconSQL.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the options of one combo in sequencia order, one model per row, each already
    ''' carrying its product list. A combo with no rows gives an empty list, not Nothing.
    ''' </summary>
    Public Function selecionaOpcoesCombo(codCombo As Integer) As List(Of OpcaoComboModel)
        Dim cmdconSQL As New SqlClient.SqlCommand
        cmdconSQL.Connection = New SqlClient.SqlConnection(dados.GetConSQL.Trim())
        Dim reg As SqlClient.SqlDataReader
        Dim opcoesCombo As New List(Of OpcaoComboModel)
        ' Created once outside the loop and reused for each row's department lookup.
        Dim depto As New depto

        cmdconSQL.CommandText = "select * from opcaoCombo where codCombo=@codCombo order by sequencia "
        cmdconSQL.Parameters.Add("@codCombo", SqlDbType.Int).Value = codCombo

        Try
            cmdconSQL.Connection.Open()
            reg = cmdconSQL.ExecuteReader()
            If reg.HasRows Then
                Do While reg.Read()
                    Dim opcaoCombo As New OpcaoComboModel

                    opcaoCombo.idOpcaoCombo = mCint(reg("idOpcaoCombo"))
                    opcaoCombo.codProd = mCint(reg("codproduto"))
                    opcaoCombo.codDepto = mCstr(reg("codDepto"))
                    If opcaoCombo.codDepto <> "" Then
                        ' One depto serves every option, so a code that is not found keeps the name loaded
                        ' before, or stays empty when none was.
                        If depto.selecionar(opcaoCombo.codDepto) Then
                            opcaoCombo.nomeDepto = depto.nome
                        End If
                    End If
                    opcaoCombo.descricao = mCstr(reg("descricao"))
                    opcaoCombo.quantidade = mCdec(reg("quantidade"))
                    opcaoCombo.quantidadeMinima = mCdec(reg("qtdeMinima"))
                    opcaoCombo.valorUni = mCdec(reg("valorUni"))
                    opcaoCombo.valorTotal = mCdec(reg("valorTotal"))
                    opcaoCombo.sequencia = mCint(reg("sequencia"))
                    opcaoCombo.cobrarprecoproduto = mCstr(reg("cobrarprecoproduto"))

                    ' Same product rule as in selecionaOpcaoCombo. The product query opens a
                    ' second connection, because this reader still holds the first one open.
                    If Not IsNothing(opcaoCombo.codDepto) AndAlso opcaoCombo.codDepto <> "" Then
                        opcaoCombo.produtos = selecionaProdutosOpcaoCombo(opcaoCombo.idOpcaoCombo)
                    Else
                        If opcaoCombo.codProd > 0 Then
                            Dim prod As New produto
                            If prod.selecionar(opcaoCombo.codProd) Then
                                opcaoCombo.produtos.Add(prod)
                            End If
                        End If
                    End If

                    opcoesCombo.Add(opcaoCombo)

                Loop
            End If
            reg.Close()
            Return opcoesCombo

        Catch ex As Exception
            Throw New Exception("Erro ao selecionar opcoes combo. Detalhes: " + ex.Message)
        Finally
            cmdconSQL.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists the products linked to an option through opcaoComboProduto. The inner join drops links
    ''' whose product code has no produto row, and each remaining code is then loaded in full
    ''' through produto.selecionar. A code that fails to load is skipped, so three links with one
    ''' failed load give a list of two.
    ''' </summary>
    Public Function selecionaProdutosOpcaoCombo(idOpcaoCombo As Integer) As List(Of produto)
        Dim cmdconSQL As New SqlClient.SqlCommand
        cmdconSQL.Connection = New SqlClient.SqlConnection(dados.GetConSQL.Trim())
        Dim reg As SqlClient.SqlDataReader
        Dim produtos As New List(Of produto)

        ' The parameter can be added before CommandText is set, because the name only has to match
        ' when the command runs.
        cmdconSQL.Parameters.Add("@idOpcaoCombo", SqlDbType.Int).Value = idOpcaoCombo
        cmdconSQL.CommandText = "select a.codigo from produto a inner join opcaoComboProduto b on(a.CODIGO=b.codProduto) where b.idOpcaoCombo = @idOpcaoCombo "

        Try
            cmdconSQL.Connection.Open()
            reg = cmdconSQL.ExecuteReader()
            Do While reg.Read()
                Dim prod As New produto
                If prod.selecionar(mCint(reg("codigo"))) Then
                    produtos.Add(prod)
                End If
            Loop
            reg.Close()
            Return produtos

        Catch ex As Exception
            Throw New Exception("Erro ao selecionar produtos opcao combo. Detalhes: " + ex.Message)
        Finally
            cmdconSQL.Connection.Close()
        End Try
    End Function

End Class
