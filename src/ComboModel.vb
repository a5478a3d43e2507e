''' <summary>
''' A point-of-sale combo: its product row and its options.
''' </summary>
Public Class ComboModel
    Public Property produto As New produto
    Public Property OpcaoCombo As New List(Of OpcaoComboModel)

    ''' <summary>
    ''' The point-of-sale's combos, the produto rows whose finalidade is 'VENDA/COMBO', each with its
    ''' options, ordered by nome.
    ''' </summary>
    Public Function selecionar() As List(Of ComboModel)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim codigos As New List(Of Integer)
        Dim lista As New List(Of ComboModel)

        Try
            cmd.Connection = New SqlClient.SqlConnection(dados.GetConSQL)
            cmd.Connection.Open()
            cmd.CommandText = "select codigo from produto where finalidade = @finalidade order by nome "
            cmd.Parameters.Add("@finalidade", SqlDbType.VarChar).Value = "VENDA/COMBO"
            dr = cmd.ExecuteReader
            Do While dr.Read()
                codigos.Add(mCint(dr("codigo")))
            Loop
            dr.Close()

            For Each cod In codigos
                Dim combo As New ComboModel
                Dim opc As New OpcaoComboModel
                ' produto.selecionar reads only sellable rows; 'VENDA/COMBO' contains VENDA.
                If combo.produto.selecionar(cod) Then
                    combo.OpcaoCombo = opc.selecionaOpcoesCombo(cod)
                    lista.Add(combo)
                End If
            Next

            Return lista
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar combos. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function
End Class
