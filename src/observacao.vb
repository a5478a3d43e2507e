' Data object for an observation with database reads against the observac table and its link
' tables. selecionar(codObs) fills the current instance. After that, getDeptosVinculados and
' getObsProduto use its codigo, so codigo must be set before either is called. The parameterless
' selecionar returns new instances for every row. Each method opens its own connection and closes
' it in Finally, and wraps any error in a new Exception with a prefixed message.
Imports System.Data.SqlClient
Public Class observacao
    Public Property codigo As Integer
    Public Property descricao As String = ""
    Public Property valor As Decimal
    Public Property tipo As String = ""
    Public Property QtdeVinculoAoProduto As Decimal
    Public Property produtoEstoque As Integer
    Public Property nivel As Integer
    Public Property codGrupoObservac As Integer
    Public Property deptos As List(Of depto)

    ''' <summary>
    ''' Loads one observation into this instance and returns True, or returns False and leaves the
    ''' properties unchanged when no row has that code.
    ''' </summary>
    Public Function selecionar(codObs As Integer) As Boolean
        Dim sql As String = ""
        Dim comm As New SqlCommand
        Dim dr As SqlDataReader
        Dim con As New SqlConnection(dados.GetConSQL)

        ' A NULL nivel is read as 2 and a NULL group code as 0.
        sql = "Select codigo, descricao, valor, qtdeVinculoAoProduto, ProdutoEstoque, isnull(nivel,2) as nivel, isnull(codGrupoobservac,0) as codGrupoobservac  from observac where codigo=@codigo"
        Try
            con.Open()
            comm = New SqlCommand(sql, con)
            comm.Parameters.Add("@codigo", SqlDbType.Int).Value = codObs
            dr = comm.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ' codigo passes through mCstr and is then converted back to Integer by implicit
                ' conversion.
                Me.codigo = funcoes.mCstr(dr("codigo"))
                Me.descricao = dr("descricao").ToString
                Me.valor = funcoes.mCdec(dr("valor"))
                Me.QtdeVinculoAoProduto = funcoes.mCdec(dr("QtdeVinculoAoProduto"))
                Me.produtoEstoque = funcoes.mCint(dr("produtoEstoque"))
                Me.nivel = funcoes.mCint(dr("nivel"))
                Me.codGrupoObservac = funcoes.mCint(dr("codGrupoobservac"))

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New Exception("Erro ao selecionar observacao. Detalhes do erro: " & ex.Message)
        Finally
            ' This runs on every path, including the Return statements inside Try.
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Fills deptos with the departments linked through OBSDEPTO and returns True. When there are
    ''' no links, deptos keeps its previous value, which is Nothing if it was never set.
    ''' </summary>
    Public Function getDeptosVinculados() As Boolean
        Dim comm As New SqlCommand

        Try
            comm.Connection = New SqlConnection(dados.GetConSQL)
            comm.Connection.Open()

            ' A codigo of 0 or less throws here, and the Catch below wraps that exception again,
            ' so the message carries both texts.
            If (codigo > 0) Then
                comm.CommandText = "select a.codigo, a.nome, a.finalidade, a.situacao, a.completa1und from depto a inner join OBSDEPTO b on(a.CODIGO=b.CODDEPTO) where b.CODOBS = @codobs "
                comm.Parameters.Add("@codobs", SqlDbType.Int).Value = codigo

                Dim dr = comm.ExecuteReader

                If dr.HasRows Then
                    deptos = New List(Of depto)

                    While dr.Read
                        Dim depto As New depto
                        depto.codigo = CInt(dr("codigo"))
                        depto.nome = funcoes.mCstr(dr("nome"))
                        depto.finalidade = funcoes.mCstr(dr("finalidade"))
                        depto.situacao = funcoes.mCstr(dr("situacao"))
                        depto.completa1und = funcoes.mCstr(dr("completa1und"))

                        deptos.Add(depto)
                    End While
                End If

                Return True
            Else
                Throw New Exception("Codigo Observãção não informado")
            End If


        Catch ex As Exception
            Throw New Exception("Erro ao executar getDeptosVinculados. Detalhes: " & ex.Message)
        Finally
            comm.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns one produto per obsproduto row for this codigo, with only CODIGO filled; the result
    ''' is an empty list when there are no links.
    ''' </summary>
    Public Function getObsProduto() As List(Of modelBrilatra.produto)
        Dim comm As New SqlCommand
        Dim dr As SqlDataReader
        Dim lista = New List(Of modelBrilatra.produto)

        Try
            comm.Connection = New SqlConnection(dados.GetConSQL)
            comm.Connection.Open()

            If (codigo > 0) Then
                comm.CommandText = "select * from obsproduto where codobs=@codobs"
                comm.Parameters.Add("@codobs", SqlDbType.Int).Value = codigo

                dr = comm.ExecuteReader

                If dr.HasRows Then

                    While dr.Read
                        Dim item = New modelBrilatra.produto
                        item.CODIGO = CInt(dr("codproduto"))

                        lista.Add(item)
                    End While
                End If

                Return lista
            Else
                Throw New Exception("Codigo Observãção não informado")
            End If


        Catch ex As Exception
            Throw New Exception("Erro ao executar getObservacaoProduto. Detalhes: " & ex.Message)
        Finally
            comm.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns every observation as a new object; this instance is not changed, and deptos and tipo
    ''' are left unset on each item.
    ''' </summary>
    Public Function selecionar() As List(Of observacao)
        Dim sql As String = ""
        Dim comm As New SqlCommand
        Dim dr As SqlDataReader
        Dim con As New SqlConnection(dados.GetConSQL)
        Dim lista = New List(Of observacao)

        ' The NULL defaults here differ from selecionar(codObs): a NULL nivel is not replaced by
        ' 2.
        sql = "Select codigo, descricao, valor, qtdeVinculoAoProduto, isnull(nivel,'') as nivel, isnull(codGrupoobservac,'') as codGrupoobservac , ProdutoEstoque from observac "
        Try
            con.Open()
            comm = New SqlCommand(sql, con)
            dr = comm.ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    Dim item As New observacao
                    item.codigo = funcoes.mCstr(dr("codigo"))
                    item.descricao = funcoes.mCstr(dr("descricao"))
                    item.valor = funcoes.mCdec(dr("valor"))
                    item.QtdeVinculoAoProduto = funcoes.mCdec(dr("QtdeVinculoAoProduto"))
                    item.produtoEstoque = funcoes.mCint(dr("produtoEstoque"))
                    ' nivel and codGrupoObservac are read as strings and then implicitly converted
                    ' to Integer on assignment.
                    item.nivel = funcoes.mCstr(dr("nivel"))
                    item.codGrupoObservac = funcoes.mCstr(dr("codGrupoobservac"))

                    lista.Add(item)
                End While
            End If

            Return lista
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar observações. Detalhes: " & ex.Message)
        Finally
            con.Close()
        End Try
    End Function

End Class
