Namespace BLL
    ''' <summary>
    ''' Call-center mode (APLICACAO=CALLCENTER): codloja is the store's id_estabelecimento, as
    ''' Form1_Load's first pass reads it.
    ''' </summary>
    Public Class CallCenterBLL

        ''' <summary>
        ''' The store loaded from the platform by codloja, as a CallCenter with its name; an empty
        ''' list when the platform knows no such store.
        ''' </summary>
        Public Function selecionarLojasCallCenter(codloja As Integer) As List(Of CallCenter)
            Try
                Dim lista As New List(Of CallCenter)
                Dim estab As New modelBrilatra.Estabelecimento
                estab.SelecionaEstabelecimento(codloja)
                If estab.id_estabelecimento > 0 Then
                    lista.Add(New CallCenter With {.codloja = estab.id_estabelecimento, .nomeFantasia = estab.nome})
                End If
                Return lista
            Catch ex As Exception
                Throw New Exception("Erro ao selecionar lojas call center. Detalhes: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Loads the store into estabBrilatra, which the import reads, and brings its pending
        ''' platform orders into the point-of-sale database.
        ''' </summary>
        Public Function selecionaEntregasCallCenterCloud(codloja As Integer) As Boolean
            Try
                estabBrilatra.SelecionaEstabelecimento(codloja)
                Dim listPedido = New modelBrilatra.pedido(estabBrilatra).consultaImportaPedidosImportacao(estabBrilatra)
                Return New entrega().importarListaPedidosPDK(listPedido)
            Catch ex As Exception
                Throw New Exception("Erro ao importar entregas call center. Detalhes: " & ex.Message)
            End Try
        End Function

    End Class
End Namespace
